Namespace CaptureScreen
''' <summary>
''' The box under the toolbar that shows the drawing colour. CaptureImageBox passes its
''' _ColorStyle, the colour of Capture_Pen that every shape and the text are drawn with, each time
''' a tool is chosen. The text tool also shows the font part on the right.
''' </summary>
Public Class SelectColorBox
    ''' <summary>
    ''' Width and height of each corner arc's bounding square, shared by the border and the clip
    ''' region so the two match, as in SelectToolBox.
    ''' </summary>
    Dim Arc As Integer = 15
    ''' <summary>
    ''' Shown at once as the background. A UserControl accepts the colour's alpha, so the default
    ''' FromArgb(180, 0, 0, 200) lets the picture show through.
    ''' </summary>
    Public WriteOnly Property BoxBackColor() As Color
        Set(ByVal value As Color)
            Me.BackColor = value
        End Set
    End Property
    ''' <summary>
    ''' True shows the font part and widens the box to its maximum width (292); False hides it and
    ''' narrows the box to its minimum width (207).
    ''' </summary>
    Public WriteOnly Property FontVisie() As Boolean
        Set(ByVal value As Boolean)
            picTextFont.Visible = value
            If value Then
                Me.Width = Me.MaximumSize.Width
            Else
                Me.Width = Me.MinimumSize.Width
            End If
        End Set
    End Property

    Private Sub SelectColorBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Any exception while painting the border is ignored.
        Try
            With e.Graphics
                'Make Border of Form
                Using borderPen As New Pen(Color.FromArgb(255, 5, 5, 255), 2)
                    .DrawArc(borderPen, 0, 0, Arc, Arc, 180, 90)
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
    'To Make All Four Corners Of the box Circular
    Public Overridable Function SetInitialFormShape() As Drawing2D.GraphicsPath
        Dim TBox As New Drawing2D.GraphicsPath
        TBox.AddArc(0, 0, Arc, Arc, 180, 90)
        TBox.AddArc(Me.Width - Arc, 0, Arc, Arc, 270, 90)
        TBox.AddArc(Me.Width - Arc, Me.Height - Arc, Arc, Arc, 0, 90)
        TBox.AddArc(0, Me.Height - Arc, Arc, Arc, 90, 90)
        TBox.CloseFigure()
        Return TBox
    End Function
    ''' <summary>
    ''' Rebuild the clip region so the round corners follow the new size.
    ''' </summary>
    Private Sub SelectColorBox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Dim OldRegion As Region = Me.Region
        Using FormShape As Drawing2D.GraphicsPath = SetInitialFormShape()
            Me.Region = New Region(FormShape)
        End Using
        If OldRegion IsNot Nothing Then OldRegion.Dispose()
        Me.Invalidate()
    End Sub
End Class
End Namespace
