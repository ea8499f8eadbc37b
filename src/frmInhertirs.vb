' Shapes a window through its Region, built from a GraphicsPath that holds the title text glyphs,
' optional mood texts, a rounded icon box, three button rectangles and a rounded body below the
' title strip. SetInitialFormShape builds that path. The same build-then-assign-Region step runs
' on load, on resize, when FormTitleText is set and on timer ticks. Load lays out the buttons,
' takes the title height from picTitleImage and starts TimerFormRefresh. When FormMovie is set,
' that timer first grows the window from 30 px toward FormHeight, and after that it rebuilds the
' region each second. Paint draws a three-line border and a fading title band, and dragging
' picTitleImage moves the window.
Imports System.Drawing.Drawing2D
Namespace CaptureScreen
Public Class frmInhertirs
    ''' <summary>
    ''' Diameter of the rounded body corners, shared by SetInitialFormShape and the Paint border so
    ''' the outline and the drawn corners line up.
    ''' </summary>
    Private Arc As Integer = 15

    ''' <summary>
    ''' Copied from picTitleImage.Height in Load; it sets the title font size, the title text x
    ''' offset and the body top at TitleHeight + 1. It stays 0 until Load runs.
    ''' </summary>
    Private TitleHeight As Byte
    Public ReadOnly Property FormTitleHeight() As Byte
        Get
            Return TitleHeight
        End Get
    End Property
    ''' <summary>
    ''' Write-only switches that enable or disable the title-bar buttons; the button rectangles stay
    ''' part of the region either way.
    ''' </summary>
    Public WriteOnly Property buttonFormNormal() As Boolean
        Set(ByVal value As Boolean)
            btnFormNormal.Enabled = value
        End Set
    End Property
    Public WriteOnly Property buttonFormMin() As Boolean
        Set(ByVal value As Boolean)
            btnFormMin.Enabled = value
        End Set
    End Property
    Public WriteOnly Property buttonFormClose() As Boolean
        Set(ByVal value As Boolean)
            btnFormClose.Enabled = value
        End Set
    End Property
    Private _FormTitleText As String
    ''' <summary>
    ''' Cursor position inside picTitleImage at mouse-down, and the window location being moved; the
    ''' MouseMove handler works from both.
    ''' </summary>
    Private FormMovePoint As Point
    Private FormMoveLocation As Point

    Private FormMoveFlag As Boolean

    Private _FormWidth, _FormHeight As UInt16
    Private _FormMovie As Boolean
    ''' <summary>
    ''' _TitleTimeStartup is the caller's setting and _TitleTimeStartupFlag its effective copy,
    ''' forced False by SizeChanged while the window is narrower than 366 px.
    ''' </summary>
    Private _TitleTimeStartupFlag, _TitleTimeStartup As Boolean

    Private _MoodText1, _MoodText2 As String
    ''' <summary>
    ''' A mood text joins the region only when its OpeFlag is True and its text is non-empty;
    ''' MoodTextSize is the em size of both, and the locations use the same coordinates as the rest
    ''' of the path.
    ''' </summary>
    Private _MoodText1OpeFlag, _MoodText2OpeFlag As Boolean
    Private _MoodText1Location, _MoodText2Location As Point
    Private _MoodTextSize As Byte
    Public Property MoodTextSize() As Byte
        Get
            Return _MoodTextSize
        End Get
        Set(ByVal value As Byte)
            _MoodTextSize = value
        End Set
    End Property
    Public Property MoodText2Location() As Point
        Get
            Return _MoodText2Location
        End Get
        Set(ByVal value As Point)
            _MoodText2Location = value
        End Set
    End Property
    Public Property MoodText1Location() As Point
        Get
            Return _MoodText1Location
        End Get
        Set(ByVal value As Point)
            _MoodText1Location = value
        End Set
    End Property
    Public Property MoodText1OpeFlag() As Boolean
        Get
            Return _MoodText1OpeFlag
        End Get
        Set(ByVal value As Boolean)
            _MoodText1OpeFlag = value
        End Set
    End Property
    Public Property MoodText2OpeFlag() As Boolean
        Get
            Return _MoodText2OpeFlag
        End Get
        Set(ByVal value As Boolean)
            _MoodText2OpeFlag = value
        End Set
    End Property
    Public Property MoodText1() As String
        Get
            Return _MoodText1
        End Get
        Set(ByVal value As String)
            _MoodText1 = value
        End Set
    End Property
    Public Property MoodText2() As String
        Get
            Return _MoodText2
        End Get
        Set(ByVal value As String)
            _MoodText2 = value
        End Set
    End Property
    ''' <summary>
    ''' Read only by SizeChanged, so a new value takes effect at the next resize.
    ''' </summary>
    Public WriteOnly Property TitleTimeStartup() As Boolean
        Set(ByVal value As Boolean)
            _TitleTimeStartup = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before Load to get the slide-open: Load then starts the window at 30 px height
    ''' with a 10 ms timer.
    ''' </summary>
    Public WriteOnly Property FormMovie() As Boolean
        Set(ByVal value As Boolean)
            _FormMovie = value
        End Set
    End Property
    Public Property FormWidth() As UInt16
        Get
            Return CUShort(Me.Width)
        End Get
        Set(ByVal value As UInt16)
            _FormWidth = value
        End Set
    End Property
    ''' <summary>
    ''' The setter gives the target height that the slide-open grows to, while the getter reports
    ''' the current Height, so during the slide it returns the intermediate value.
    ''' </summary>
    Public Property FormHeight() As UInt16
        Get
            Return CUShort(Me.Height)
        End Get
        Set(ByVal value As UInt16)
            _FormHeight = value
        End Set
    End Property
    Public Property FormTitleText() As String
        Get
            Return _FormTitleText
        End Get
        Set(ByVal value As String)
            _FormTitleText = value
            ' Setting the title reshapes the window at once, since the glyphs are part of the
            ' region.
            Dim FormRegion As GraphicsPath = SetInitialFormShape()
            If FormRegion IsNot Nothing Then
                Me.Region = New Region(FormRegion)
                FormRegion.Dispose()
                Me.Invalidate()
            End If
        End Set
    End Property
    Private FormLoadFirstFlag As Boolean
    Private Sub frmInhertirs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormLoadFirstFlag = True
        ' Buttons are laid out right to left from the right edge. With Width 400 and 25 px
        ' buttons, Min sits at x 375, Normal at 350 and Close at 325, all at y 0. Each offset uses
        ' the width of the button to its right.
        btnFormMin.Location = New Point(Me.Width - btnFormMin.Width, 0)
        btnFormNormal.Location = New Point(btnFormMin.Location.X - btnFormMin.Width, 0)
        btnFormClose.Location = New Point(btnFormNormal.Location.X - btnFormNormal.Width, 0)

        ' Must come before the region build below, because SetInitialFormShape sizes the font and
        ' places the body from TitleHeight.
        TitleHeight = picTitleImage.Height
        ' For the slide-open the window starts 30 px tall and the timer ticks every 10 ms;
        ' otherwise the timer only refreshes the region once a second.
        If _FormMovie Then
            TimerFormRefresh.Interval = 10
            Me.Height = 30
        Else
            TimerFormRefresh.Interval = 1000
        End If
        TimerFormRefresh.Enabled = True

        Dim FormRegion As GraphicsPath = SetInitialFormShape()
        If FormRegion IsNot Nothing Then
            Me.Region = New Region(FormRegion)
            FormRegion.Dispose()
            Me.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Builds the window outline from the title text glyphs, the optional mood texts, the rounded
    ''' icon box, the three button rectangles and the rounded body below the title. The text takes
    ''' 宋体, or the default family where it is not installed. Any exception returns Nothing, and
    ''' callers then keep the old Region.
    ''' </summary>
    Public Overridable Function SetInitialFormShape() As GraphicsPath
        Try
            Dim Margins_Height As Integer = SystemInformation.BorderSize.Height + SystemInformation.CaptionHeight + 2
            Dim Margins_Width As Integer = SystemInformation.BorderSize.Width + 2
            Dim Margins_Height0 As Integer = Me.Height - Margins_Height - SystemInformation.BorderSize.Height - 3
            Dim Margins_Width0 As Integer = Me.Width - Margins_Width - SystemInformation.BorderSize.Width - 3
            Dim FormShape As GraphicsPath = New GraphicsPath
            Dim TitleText As String

            If _TitleTimeStartupFlag Then
                TitleText = _FormTitleText
            Else
                TitleText = _FormTitleText
            End If
            ' The font object only supplies the family. The path glyphs use em size TitleHeight in
            ' Bold and start at x TitleHeight, y 0.
            Dim Title_Font As Font = New Font("宋体", TitleHeight)
            Dim Font_Family As FontFamily = Title_Font.FontFamily
            Dim Font_Style As Int32 = CInt(System.Drawing.FontStyle.Bold)
            Dim Font_Size As Single = TitleHeight
            Dim Font_Location As Point = New Point(TitleHeight, 0)
            Dim Font_StringFormat As StringFormat = StringFormat.GenericDefault
            ' Top of the body figure, one pixel below the title height: with a 20 px title the
            ' body starts at y 21, matching LineIndex in Paint.
            Dim Font_Line As Byte = TitleHeight + 1
            FormShape.AddString(TitleText, Font_Family, Font_Style, Font_Size, Font_Location, Font_StringFormat)
            If _MoodText1OpeFlag And (_MoodText1 <> "") Then
                FormShape.AddString(_MoodText1, Font_Family, Font_Style, _MoodTextSize, _MoodText1Location, Font_StringFormat)
            End If
            If _MoodText2OpeFlag And (_MoodText2 <> "") Then
                FormShape.AddString(_MoodText2, Font_Family, Font_Style, _MoodTextSize, _MoodText2Location, Font_StringFormat)
            End If

            ' Rounded icon box around picTitleImage with corner diameter 8 (7 at top-left),
            ' matching the outline that picTitleImage_Paint draws.
            Dim ArcTop As Byte = 8
            FormShape.AddArc(picTitleImage.Location.X, picTitleImage.Location.Y, ArcTop - 1, ArcTop - 1, 180, 90)
            FormShape.AddArc(picTitleImage.Width + 1 - ArcTop, picTitleImage.Location.Y, ArcTop, ArcTop, 270, 90)
            FormShape.AddArc(picTitleImage.Width + 1 - ArcTop, picTitleImage.Height + 1 - ArcTop, ArcTop, ArcTop, 0, 90)
            FormShape.AddArc(picTitleImage.Location.X, picTitleImage.Height + 1 - ArcTop, ArcTop, ArcTop, 90, 90)
            FormShape.CloseFigure()

            ' Each button adds its own rectangle inset 2 px on every side, so a 25 x 25 button
            ' shows a 21 x 21 area starting at (x + 2, y + 2).
            Dim ButtonCloseRect As Rectangle = New Rectangle(btnFormClose.Location.X + 2, btnFormClose.Location.Y + 2, btnFormClose.Width - 4, btnFormClose.Height - 4)
            FormShape.AddRectangle(ButtonCloseRect)
            Dim ButtonNormalRect As Rectangle = New Rectangle(btnFormNormal.Location.X + 2, btnFormNormal.Location.Y + 2, btnFormNormal.Width - 4, btnFormNormal.Height - 4)
            FormShape.AddRectangle(ButtonNormalRect)

            Dim ButtonMinRect As Rectangle = New Rectangle(btnFormMin.Location.X + 2, btnFormMin.Location.Y + 2, btnFormMin.Width - 4, btnFormMin.Height - 4)
            FormShape.AddRectangle(ButtonMinRect)


            ' The body figure has Arc-diameter corners, its top edge at Font_Line and its sides at
            ' 0 and Me.Width. Above Font_Line, only the figures added earlier remain part of the
            ' window.
            FormShape.AddArc(0, Font_Line, Arc, Arc, 180, 90)
            FormShape.AddArc(Me.Width - Arc, Font_Line, Arc, Arc, 270, 90)
            FormShape.AddArc(Me.Width - Arc, Me.Height - Arc, Arc, Arc, 0, 90)
            FormShape.AddArc(0, Me.Height - Arc, Arc, Arc, 90, 90)
            FormShape.CloseFigure()
            Title_Font.Dispose()
            Return FormShape
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
   
    Private Sub frmInhertirs_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Dim g As Graphics = e.Graphics
            Dim LineColor As Pen
            ' Same y as Font_Line in SetInitialFormShape, so the border follows the top of the
            ' region's body.
            Dim LineIndex As Byte = TitleHeight + 1
            ' Three passes draw nested 1 px lines stepped inward by j. The alpha is 0 for j 0 and
            ' 60 for j 1 (both blue), then 220 red for j 2, giving a red inner edge that fades
            ' outward. The corner arcs are not offset, so all three passes stroke the same arcs.
            For j As Byte = 0 To 2
                If j < 2 Then
                    LineColor = New Pen(Color.FromArgb(0 + j * 60, 5, 5, 255), 1)
                Else
                    LineColor = New Pen(Color.FromArgb(220, 255, 5, 5), 1)
                End If
                g.DrawArc(LineColor, 0, LineIndex, Arc, Arc, 180, 90)
                g.DrawLine(LineColor, 0, LineIndex + j, Me.Width, LineIndex + j)
                g.DrawArc(LineColor, Me.Width - Arc, LineIndex, Arc, Arc, 270, 90)
                g.DrawLine(LineColor, Me.Width - j, 0, Me.Width - j, Me.Height)
                g.DrawArc(LineColor, Me.Width - Arc, Me.Height - Arc, Arc, Arc, 0, 90)
                g.DrawLine(LineColor, Me.Width, Me.Height - j, 0, Me.Height - j)
                g.DrawArc(LineColor, 0, Me.Height - Arc, Arc, Arc, 90, 90)
                g.DrawLine(LineColor, j, Me.Height, j, LineIndex)
                LineColor.Dispose()
            Next
            ' Title band between the icon box and btnFormClose: 2 px red lines every 2 px from y
            ' 0, with alpha falling by 16 per line (200, 184, ...). The alpha stays in range only
            ' while j is at most 12, that is TitleHeight up to 25; past that FromArgb throws and
            ' the Catch ends the paint.
            For j As Byte = 0 To TitleHeight \ 2
                LineColor = New Pen(Color.FromArgb(200 - (j * 16), 255, 5, 5), 2)
                g.DrawLine(LineColor, picTitleImage.Width + 2, j * 2, btnFormClose.Location.X - 2, j * 2)
                LineColor.Dispose()
            Next
            Return
        Catch ex As Exception
        End Try
    End Sub
    Private Sub picTitleImage_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picTitleImage.Paint
        Dim g As Graphics = e.Graphics
        Dim LineColor As Pen = New Pen(Color.FromArgb(255, 255, 5, 5), 2)
        ' This local 8 shadows the form's Arc field, so these corners match the icon box in
        ' SetInitialFormShape rather than the body's 15.
        Dim Arc As Byte = 8
        g.DrawArc(LineColor, picTitleImage.Location.X - 1, picTitleImage.Location.Y - 1, Arc - 1, Arc - 1, 180, 90)
        g.DrawArc(LineColor, picTitleImage.Width + 1 - Arc, picTitleImage.Location.Y - 1, Arc, Arc, 270, 90)
        g.DrawArc(LineColor, picTitleImage.Width + 1 - Arc, picTitleImage.Height + 1 - Arc, Arc, Arc, 0, 90)
        g.DrawArc(LineColor, picTitleImage.Location.X, picTitleImage.Height + 1 - Arc, Arc, Arc, 90, 90)
        g.DrawRectangle(LineColor, New Rectangle(picTitleImage.Location.X - 1, picTitleImage.Location.Y - 1, picTitleImage.Width, picTitleImage.Height))
        LineColor.Dispose()
    End Sub
    Private Sub frmInhertirs_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Below 366 px the effective flag is forced off. The region is rebuilt on every resize
        ' because the body corners and sides follow Me.Width and Me.Height.
        If Me.Width < 366 Then
            _TitleTimeStartupFlag = False
        Else
            _TitleTimeStartupFlag = _TitleTimeStartup
        End If
        Dim FormRegion As GraphicsPath = SetInitialFormShape()
        If FormRegion IsNot Nothing Then
            Me.Region = New Region(FormRegion)
            FormRegion.Dispose()
            Me.Invalidate()
        End If
    End Sub
 
    Private Sub TimerFormRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerFormRefresh.Tick
        ' The timer is disabled first so a slow tick is not re-entered, and turned back on at the
        ' end: after the slide-open it refreshes the region every second.
        TimerFormRefresh.Enabled = False
        If (FormLoadFirstFlag And _FormMovie) = True Then
            ' The window grows 10 px per tick, so going from 30 to a target of 280 takes 25 ticks.
            ' The last step is cut short at the target: 285 ends at 285, not 290. If _FormHeight is
            ' left at 0, the slide stops on the first tick.
            If Me.Height < _FormHeight Then
                Me.Height = Math.Min(Me.Height + 10, _FormHeight)
            Else
                TimerFormRefresh.Interval = 1000
                FormLoadFirstFlag = False
                _FormMovie = False
            End If
        Else
            ' After the slide, and on every tick when FormMovie is off, the region is rebuilt so
            ' changes to the title, the mood texts or the size are picked up.
            Dim FormRegion As GraphicsPath = SetInitialFormShape()
            If FormRegion IsNot Nothing Then
                Me.Region = New Region(FormRegion)
                FormRegion.Dispose()
                Me.Invalidate()
            End If
        End If
        TimerFormRefresh.Enabled = True
    End Sub
    Private Sub picTitleImage_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleImage.MouseDown
        ' e is relative to picTitleImage, which moves with the window; the grab point is kept so
        ' each move can be measured against it.
        FormMovePoint.X = e.X
        FormMovePoint.Y = e.Y
        FormMoveLocation.X = Location.X
        FormMoveLocation.Y = Location.Y
        FormMoveFlag = True
    End Sub
    Private Sub picTitleImage_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleImage.MouseMove
        Try
            ' Both branches add e - FormMovePoint, so pressing at (10, 5) and moving to (14, 3)
            ' shifts the window by (4, -2). After the move the cursor is back at the grab point
            ' relative to the picture, so deltas do not pile up. Dragging is ignored while the
            ' window is maximized or minimized.
            If FormMoveFlag And (WindowState = FormWindowState.Normal) Then
                If e.X > FormMovePoint.X Then
                    FormMoveLocation.X += e.X - FormMovePoint.X
                Else
                    FormMoveLocation.X -= FormMovePoint.X - e.X
                End If
                If e.Y > FormMovePoint.Y Then
                    FormMoveLocation.Y += e.Y - FormMovePoint.Y
                Else
                    FormMoveLocation.Y -= FormMovePoint.Y - e.Y
                End If
                Me.Location = FormMoveLocation
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub picTitleImage_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTitleImage.MouseUp
        ' Ends the drag; without it, any later mouse move over the picture would still move the
        ' window.
        FormMoveFlag = False
    End Sub

    Private Sub btnFormClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormClose.Click
        ' Asks a yes/no question and closes only on Yes; No leaves the window open.
        Dim i As MsgBoxResult = MsgBox("确定要退出?", MsgBoxStyle.YesNo)
        If i = MsgBoxResult.Yes Then

            Me.Close()
        End If
    End Sub

    Public Event e_btnFormMin_click(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Sub btnFormMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormMin.Click
        ' Subscribers are told before the window minimizes, and DoEvents lets messages queued by
        ' their handlers run while the window keeps its current state.
        RaiseEvent e_btnFormMin_click(sender, e)
        Application.DoEvents()
        Me.WindowState = FormWindowState.Minimized
    End Sub
   
    Private Sub btnFormNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormNormal.Click
        ' Toggles between Normal and Maximized; when the window is minimized the click changes
        ' nothing.
        If Me.WindowState = FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Maximized
        ElseIf Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

   
End Class
End Namespace
