' A rounded-corner toolbox form whose buttons only re-raise their clicks as public events, so the
' host form decides what each tool does. On load it applies the color given through BoxBackColor
' and clips the window to the path from SetInitialFormShape. SizeChanged rebuilds that clip for
' the new size, and Paint strokes a border along the same corner arcs so outline and shape line
' up. BoxBackColor has to be set before Load, since only Load reads it.
Imports System.Drawing.Drawing2D
Namespace CaptureScreen
Public Class SelectToolBox
    ''' <summary>
    ''' Diameter in pixels of each corner arc, shared by the clip path and the border; with 15 the
    ''' top-right arc spans x from Width-15 to Width.
    ''' </summary>
    Dim Arc As Integer = 15
    Dim _BoxBackColor As Color = Color.DodgerBlue
    ''' <summary>
    ''' Write-only and read only in Load, so setting it after the form has loaded leaves the shown
    ''' color unchanged.
    ''' </summary>
    Public WriteOnly Property BoxBackColor() As Color
        Set(ByVal value As Color)
            _BoxBackColor = value
        End Set
    End Property
    Private Sub SelectToolBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = _BoxBackColor
        Dim FormShape As System.Drawing.Drawing2D.GraphicsPath = SetInitialFormShape()
        ' Nothing comes back when building the path throws; the form then keeps its plain
        ' rectangular shape.
        If Not FormShape Is Nothing Then
            ' The path is disposed once the region is built from it, and Invalidate repaints the
            ' border inside the new clip.
            Me.Region = New Region(FormShape)
            FormShape.Dispose()
            Me.Invalidate()
        End If

    End Sub

    Private Sub SelectToolBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            With e.Graphics
                'Make Border of Form
                Using borderPen As New Pen(Color.FromArgb(255, 5, 5, 255), 2)
                    .DrawArc(borderPen, 0, 0, Arc, Arc, 180, 90)
                    ' Lines at x = Width or y = Height lie on the outer edge, so only the inner
                    ' half of the 2-pixel stroke falls inside the window.
                    .DrawLine(borderPen, 0, 0, Me.Width, 0)
                    .DrawArc(borderPen, Me.Width - Arc, 0, Arc, Arc, 270, 90)
                    .DrawLine(borderPen, Me.Width, 0, Me.Width, Me.Height)
                    .DrawArc(borderPen, Me.Width - Arc, Me.Height - Arc, Arc, Arc, 0, 90)
                    .DrawLine(borderPen, Me.Width, Me.Height, 0, Me.Height)
                    .DrawArc(borderPen, 0, Me.Height - Arc, Arc, Arc, 90, 90)
                    .DrawLine(borderPen, 0, Me.Height, 0, 0)
                End Using
            End With
        Catch ex As Exception

        End Try
    End Sub
    'To Make All Four Corners Of Form Circular
    Public Overridable Function SetInitialFormShape() As GraphicsPath
        Try

            Dim TitleBarHeight, AdditionalSpace, AdditionalLRSpace As Integer

            TitleBarHeight = SystemInformation.BorderSize.Height + SystemInformation.CaptionHeight + 2
            AdditionalLRSpace = SystemInformation.BorderSize.Width + 2
            AdditionalSpace = Me.Height - TitleBarHeight - SystemInformation.BorderSize.Height - 3
            Const DEC_AdditionalLRSpace As Integer = 3
            Dim FormWidth_AdditionalLRSpace As Integer = Me.Width - AdditionalLRSpace - SystemInformation.BorderSize.Width - DEC_AdditionalLRSpace
            Dim TBox As GraphicsPath
            TBox = New GraphicsPath
            ' Arcs go clockwise from the top-left corner, each sweeping 90 degrees; GraphicsPath
            ' joins consecutive arcs with straight segments, so closing the figure gives a rounded
            ' rectangle.
            TBox.AddArc(0, 0, Arc, Arc, 180, 90)
            TBox.AddArc(Me.Width - Arc, 0, Arc, Arc, 270, 90)

            TBox.AddArc(Me.Width - Arc, Me.Height - Arc, Arc, Arc, 0, 90)

            TBox.AddArc(0, Me.Height - Arc, Arc, Arc, 90, 90)
            TBox.CloseFigure()
            Return TBox
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Private Sub SelectToolBox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' The old region is kept so it can be disposed after the new one replaces it.
        Dim OldRegion As Region = Me.Region
        ' Using disposes the path once the region has been created from it.
        Using FormShape As GraphicsPath = SetInitialFormShape()
            Me.Region = New Region(FormShape)
        End Using
        If OldRegion IsNot Nothing Then OldRegion.Dispose()
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Each public event mirrors one button and passes the button's own sender and args through
    ''' unchanged, so a subscriber can tell which control fired.
    ''' </summary>
    Public Event e_btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent e_btnCancel_Click(sender, e)
    End Sub

    Public Event e_btnDrawLine_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnDrawLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawLine.Click
        RaiseEvent e_btnDrawLine_Click(sender, e)
    End Sub
    Public Event e_btnDrawRectangular_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnDrawRectangular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawRectangular.Click
        RaiseEvent e_btnDrawRectangular_Click(sender, e)
    End Sub
    Public Event e_btnDrawEllipse_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnDrawEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawEllipse.Click
        RaiseEvent e_btnDrawEllipse_Click(sender, e)
    End Sub
    Public Event e_btnDrawArrow_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnDrawArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawArrow.Click
        RaiseEvent e_btnDrawArrow_Click(sender, e)
    End Sub
    Public Event e_btnDrawText_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnDrawText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawText.Click
        RaiseEvent e_btnDrawText_Click(sender, e)
    End Sub
    Public Event e_btnDrawRedo_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnDrawRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrawRedo.Click
        RaiseEvent e_btnDrawRedo_Click(sender, e)
    End Sub
    Public Event e_btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        RaiseEvent e_btnSave_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Raised alongside the other tool events; the host decides what confirming means.
    ''' </summary>
    Public Event e_btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RaiseEvent e_btnOK_Click(sender, e)
    End Sub
End Class
End Namespace
