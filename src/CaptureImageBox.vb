Namespace CaptureScreen
Partial Public Class CaptureImageBox
    Inherits System.Windows.Forms.Form
    Private CaptureStartFlag As Boolean = False '是否开始选定截图区域
    Private CaptureDoneFlag As Boolean = False
    Private CaptureStartPosition As Point '选定截图区域的起始定位
    Private CaptureDonePosition As Point '选定截图区域的结束定位
    Private PrimitiveImage As Image '原始的截图
    Private _ColorStyle As Color = Color.FromArgb(180, 0, 0, 200)

    Private CaptureImageTemp As Bitmap '截图的临时副本
    Private Capture_G As Graphics '截图的Graphics
    Private Capture_Pen As Pen = New Pen(_ColorStyle, 2)
    Private Capture_GFirstCreate As Boolean = False '截图的Graphics是否已经创建
    Private CaptureDestRect As Rectangle '选择截图区域的矩形
    Private CaptureLastDestRect As Rectangle = New Rectangle
    Private _Image As Bitmap = Nothing '输出的截图
    Private CaptureRegion1InFlag, CaptureRegion2InFlag, CaptureRegion3InFlag, CaptureRegion4InFlag As Boolean
    Private DrawLastPosition As Point
    Private Draw_G As Graphics
    Private DrawImageTemp As Bitmap = Nothing
    Private DrawLineFlag, DrawTextFlag, DrawEllipseFlag, DrawRectangularFlag, DrawArrowFlag As Boolean
    Private DrawStartFlag As Boolean = False
    Private DrawStartPosition As Point
    Private DrawDestRect As Rectangle
    Private DrawLastDestRect As Rectangle

    Public Sub New()
        InitializeComponent()
        AddHandler PictureBoxImage.MouseDown, AddressOf PictureBoxImage_MouseDown
        AddHandler PictureBoxImage.MouseMove, AddressOf PictureBoxImage_MouseMove
    End Sub

#Region "属性及方法"
    ''' <summary>
    ''' Stays Nothing unless OK or Save created it.
    ''' </summary>
    Public ReadOnly Property Image() As Bitmap
        Get
            Return _Image
        End Get
    End Property
    ''' <summary>
    ''' The form keeps the passed image as the original and disposes it on close. Tinting happens on
    ''' a separate Bitmap copy.
    ''' </summary>
    Public WriteOnly Property BoxImage() As Image
        Set(ByVal value As Image)
            PrimitiveImage = value
            CaptureImageTemp = New Bitmap(value)
            PictureBoxImage.Image = value
        End Set
    End Property
    ''' <summary>
    ''' Read when the first timer tick builds the tint and the pen, and each time the toolbar or
    ''' color box is shown.
    ''' </summary>
    Public Property ColorStyle() As Color
        Get
            Return _ColorStyle
        End Get
        Set(ByVal value As Color)
            _ColorStyle = value
        End Set
    End Property
#End Region

    Private Sub CaptureImageBox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The disposals run in order inside one Try. The first one that throws, for example on a
        ' field still Nothing, ends the sequence silently. _Image is not disposed because the
        ' caller reads it through Image after closing.
        ' A text box still open loses the focus as the form goes, and must then draw nothing.
        DrawTextFlag = False
        Try
            PrimitiveImage.Dispose()
            PictureBoxImage.Image.Dispose()
            CaptureImageTemp.Dispose()
            Capture_G.Dispose()
            Capture_Pen.Dispose()
            DrawImageTemp.Dispose()
            Draw_G.Dispose()
        Catch ex As Exception
        End Try

    End Sub
    Private Sub CaptureImageBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TopMost = True
        ShowInTaskbar = False
        WindowState = FormWindowState.Maximized
        SelectColorBox.Visible = False
        SelectToolBox.Visible = False
        CaptureStartFlag = False
        CaptureDoneFlag = False
        PictureBoxImage.Image = PrimitiveImage
        CaptureStartPosition = New Point
        CaptureDonePosition = New Point
        TimerFormLoaded.Interval = 50
        TimerFormLoaded.Enabled = True

    End Sub

    Private Sub TimerFormLoaded_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerFormLoaded.Tick
        ' Disabled first so the tick runs once; the timer is disposed at the end.
        TimerFormLoaded.Enabled = False
        Capture_G = PictureBoxImage.CreateGraphics
        Try
            ' A pen with alpha 100 and a width equal to the image height, drawn across the middle
            ' row, tints the whole working copy in one stroke. For a 1920x1080 image, a 1080-pixel
            ' pen runs along y = 540 from x = 0 to 1920. PrimitiveImage keeps the untinted pixels.
            Capture_Pen.Dispose()
            Capture_Pen = New Pen(Color.FromArgb(100, _ColorStyle.R, _ColorStyle.G, _ColorStyle.B), CaptureImageTemp.Height)
            Dim _graphics As Graphics = Graphics.FromImage(CaptureImageTemp)
            _graphics.DrawLine(Capture_Pen, 0, CInt(CaptureImageTemp.Height / 2), CaptureImageTemp.Width, CInt(CaptureImageTemp.Height / 2))
            PictureBoxImage.Image = CaptureImageTemp
            ' Restores the 2-pixel outline pen after the tint. Its width sets the outline in Paint
            ' and the inset of the text area.
            Capture_Pen.Dispose()
            Capture_Pen = New Pen(_ColorStyle, 2)
            _graphics.Dispose()
        Catch ex As Exception
        End Try
        lblStartCaptureRemind.BackColor = BackColor
        lblStartCaptureRemind.Text = "点击鼠标左键开始截图,在你需要的" & vbLf & "部分拖出矩形区域截取;如果取消截" & vbLf & "图,点击鼠标右键退出"

        lblStartCaptureRemind.Location = New Point(MousePosition.X + 8, MousePosition.Y + 15)
        lblStartCaptureRemind.Visible = True
        TimerFormLoaded.Dispose()
    End Sub


    ''' <summary>
    ''' Whenever another window is activated, the form takes back top-most status and focus, so it
    ''' stays in front until it closes.
    ''' </summary>
    Private Sub CaptureImageBox_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        TopMost = True
        Activate()
    End Sub

    ''' <summary>
    ''' When MinimumSize changes, puts the form back to maximized and on top.
    ''' </summary>
    Private Sub CaptureImageBox_MinimumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MinimumSizeChanged
        WindowState = FormWindowState.Maximized
        TopMost = True
    End Sub


    Private Sub PictureBoxImage_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxImage.MouseClick
        ' A right click takes the same path as the Cancel button: DialogResult Cancel, then Close.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SelectToolBox_e_btnCancel_Click(Nothing, Nothing)
        End If
    End Sub


    Private Sub PictureBoxImage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBoxImage.Paint
        If CaptureDoneFlag Then
            e.Graphics.DrawImage(CaptureImageTemp, CaptureDestRect, CaptureDestRect, GraphicsUnit.Pixel)
            e.Graphics.DrawImage(CaptureImageTemp, CaptureDestRect, CaptureDestRect, GraphicsUnit.Pixel)
            e.Graphics.DrawImage(CaptureImageTemp, CaptureDestRect, CaptureDestRect, GraphicsUnit.Pixel)
            ' The untinted original drawn into the selection makes the chosen area stand out
            ' against the dimmed rest.
            e.Graphics.DrawImage(PrimitiveImage, CaptureDestRect, CaptureDestRect, GraphicsUnit.Pixel)

            e.Graphics.DrawRectangle(Capture_Pen, CaptureDestRect)
        End If
    End Sub

    Private Sub txtDrawText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDrawText.LostFocus
        ' Focus moving to the OK button is skipped here because that button's Click commits the
        ' text itself. This keeps the text from being drawn twice.
        ' Mono reports Focused False while the focus moves to it, but has made it the ActiveControl.
        If btnDrawTextOk.Focused Or ActiveControl Is btnDrawTextOk Then
            Exit Sub
        End If
        btnDrawTextOk_Click(Nothing, Nothing)
    End Sub

    Private Sub btnDrawTextOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDrawTextOk.Click
        txtDrawText.Visible = False
        btnDrawTextOk.Visible = False
        If DrawTextFlag Then
            Dim _RectTemp As Rectangle
            ' Shrinks the selection by half the pen width on each side, so restoring from
            ' DrawImageTemp leaves the outline intact. With pen 2, (100,50,300,200) becomes
            ' (101,51,298,198).
            _RectTemp = New Rectangle(CaptureDestRect.X + CInt(Capture_Pen.Width / 2), _
                           CaptureDestRect.Y + CInt(Capture_Pen.Width / 2), _
                           CInt(CaptureDestRect.Width - Capture_Pen.Width), _
                           CInt(CaptureDestRect.Height - Capture_Pen.Width))
            Capture_G.DrawImage(DrawImageTemp, _RectTemp, _RectTemp, GraphicsUnit.Pixel)
            Draw_G.DrawImage(DrawImageTemp, _RectTemp, _RectTemp, GraphicsUnit.Pixel)
            If txtDrawText.Text <> "" Then
                Dim j As Byte
                Using TextBrush As New SolidBrush(txtDrawText.ForeColor)
                    For j = 0 To txtDrawText.Lines.Length - 1
                        Capture_G.DrawString(txtDrawText.Lines(j), txtDrawText.Font, TextBrush, _
                                       txtDrawText.Location.X, _
                                       txtDrawText.Location.Y + j * txtDrawText.Font.Height + 2)
                        Draw_G.DrawString(txtDrawText.Lines(j), txtDrawText.Font, TextBrush, _
                                       txtDrawText.Location.X, _
                                       txtDrawText.Location.Y + j * txtDrawText.Font.Height + 2)
                    Next
                End Using
            End If
        End If

    End Sub

    ''' <summary>
    ''' Presses count once the first timer tick has tinted the picture and created Capture_G. A left
    ''' press before the selection is done starts it at the press point. Once it is done and a tool
    ''' is chosen, a press inside the selection starts a stroke: DrawImageTemp keeps the picture as
    ''' it is before the press, for MouseMove to draw over and for Redo to take back. The text tool
    ''' instead places the text box, in the pen's colour, and its OK button at the press point.
    ''' </summary>
    Private Sub PictureBoxImage_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> Windows.Forms.MouseButtons.Left Or Capture_G Is Nothing Then
            Exit Sub
        End If
        If Not CaptureDoneFlag Then
            CaptureStartFlag = True
            CaptureStartPosition = e.Location
            CaptureDestRect = New Rectangle(e.Location, New Size)
            lblStartCaptureRemind.Visible = False
            Exit Sub
        End If
        If Not (DrawLineFlag Or DrawRectangularFlag Or DrawEllipseFlag Or DrawArrowFlag Or DrawTextFlag) _
           Or Not CaptureDestRect.Contains(e.Location) Then
            Exit Sub
        End If
        If Draw_G Is Nothing Then
            ' Strokes go into PrimitiveImage, which Paint shows in the selection and OK and Save copy
            ' out. Both Graphics are clipped to the selection inside its outline.
            Draw_G = Graphics.FromImage(PrimitiveImage)
            Draw_G.SetClip(DrawArea())
            Capture_G.SetClip(DrawArea())
        Else
            DrawImageTemp.Dispose()
        End If
        DrawImageTemp = New Bitmap(PrimitiveImage)
        If DrawTextFlag Then
            If Not txtDrawText.Visible Then
                txtDrawText.Text = ""
            End If
            txtDrawText.Location = e.Location
            btnDrawTextOk.Location = New Point(e.X, e.Y + txtDrawText.Height)
            txtDrawText.ForeColor = Capture_Pen.Color
            txtDrawText.Visible = True
            btnDrawTextOk.Visible = True
            txtDrawText.Focus()
        Else
            DrawStartFlag = True
            DrawStartPosition = e.Location
            DrawLastPosition = e.Location
            DrawLastDestRect = New Rectangle(e.Location, New Size)
        End If
    End Sub

    ''' <summary>
    ''' While the selection is dragged it runs from the press point to the pointer: the last one is
    ''' put back to the tinted picture, the new one shows the untinted original and its outline. The
    ''' zoom view beside the pointer, on the side away from the selection, shows the pixels around
    ''' the pointer four times larger and its label the selection's size. While a stroke is drawn,
    ''' the last shape's area is put back from DrawImageTemp and the shape drawn again to the pointer.
    ''' </summary>
    Private Sub PictureBoxImage_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If CaptureStartFlag Then
            CaptureDestRect = New Rectangle(Math.Min(CaptureStartPosition.X, e.X), Math.Min(CaptureStartPosition.Y, e.Y), _
                                            Math.Abs(e.X - CaptureStartPosition.X), Math.Abs(e.Y - CaptureStartPosition.Y))
            Dim _Zoom As New Bitmap(picZoomView.Width \ 4, picZoomView.Height \ 4)
            Dim _graphics As Graphics = Graphics.FromImage(_Zoom)
            _graphics.DrawImage(PrimitiveImage, New Rectangle(New Point, _Zoom.Size), _
                                New Rectangle(e.X - _Zoom.Width \ 2, e.Y - _Zoom.Height \ 2, _Zoom.Width, _Zoom.Height), GraphicsUnit.Pixel)
            _graphics.Dispose()
            If picZoomView.Image IsNot Nothing Then
                picZoomView.Image.Dispose()
            End If
            picZoomView.Image = _Zoom
            picZoomView.Location = New Point(If(e.X < CaptureStartPosition.X, e.X - 16 - picZoomView.Width, e.X + 16), _
                                             If(e.Y < CaptureStartPosition.Y, e.Y - 16 - picZoomView.Height, e.Y + 16))
            lblZoomView.Location = New Point(picZoomView.Location.X + 2, picZoomView.Location.Y + 2)
            lblZoomView.Text = CaptureDestRect.Width & "x" & CaptureDestRect.Height
            picZoomView.Visible = True
            lblZoomView.Visible = True
            Dim _RectTemp As Rectangle = Rectangle.Inflate(CaptureLastDestRect, CInt(Capture_Pen.Width), CInt(Capture_Pen.Width))
            _RectTemp.Intersect(New Rectangle(New Point, CaptureImageTemp.Size))
            Capture_G.DrawImage(CaptureImageTemp, _RectTemp, _RectTemp, GraphicsUnit.Pixel)
            Capture_G.DrawImage(PrimitiveImage, CaptureDestRect, CaptureDestRect, GraphicsUnit.Pixel)
            Capture_G.DrawRectangle(Capture_Pen, CaptureDestRect)
            CaptureLastDestRect = CaptureDestRect
        ElseIf DrawStartFlag Then
            ' The margin covers the pen and the arrow head around the last shape's bounds.
            Dim _RectTemp As Rectangle = Rectangle.Inflate(DrawLastDestRect, CInt(Capture_Pen.Width * 5), CInt(Capture_Pen.Width * 5))
            _RectTemp.Intersect(DrawArea())
            Capture_G.DrawImage(DrawImageTemp, _RectTemp, _RectTemp, GraphicsUnit.Pixel)
            Draw_G.DrawImage(DrawImageTemp, _RectTemp, _RectTemp, GraphicsUnit.Pixel)
            DrawLastPosition = e.Location
            DrawDestRect = New Rectangle(Math.Min(DrawStartPosition.X, e.X), Math.Min(DrawStartPosition.Y, e.Y), _
                                         Math.Abs(e.X - DrawStartPosition.X), Math.Abs(e.Y - DrawStartPosition.Y))
            Dim _Pen As Pen = CType(Capture_Pen.Clone(), Pen)
            _Pen.CustomEndCap = New Drawing2D.AdjustableArrowCap(4, 4)
            For Each _G As Graphics In New Graphics() {Capture_G, Draw_G}
                If DrawLineFlag Then
                    _G.DrawLine(Capture_Pen, DrawStartPosition, DrawLastPosition)
                ElseIf DrawRectangularFlag Then
                    _G.DrawRectangle(Capture_Pen, DrawDestRect)
                ElseIf DrawEllipseFlag Then
                    _G.DrawEllipse(Capture_Pen, DrawDestRect)
                ElseIf DrawArrowFlag Then
                    _G.DrawLine(_Pen, DrawStartPosition, DrawLastPosition)
                End If
            Next
            _Pen.Dispose()
            DrawLastDestRect = DrawDestRect
        End If
    End Sub

    ''' <summary>
    ''' The selection less half the pen width on each side, as btnDrawTextOk_Click computes it, so
    ''' that drawing and restoring inside it leave the outline intact.
    ''' </summary>
    Private Function DrawArea() As Rectangle
        Return New Rectangle(CaptureDestRect.X + CInt(Capture_Pen.Width / 2), CaptureDestRect.Y + CInt(Capture_Pen.Width / 2), _
                             CInt(CaptureDestRect.Width - Capture_Pen.Width), CInt(CaptureDestRect.Height - Capture_Pen.Width))
    End Function

    Private Sub PictureBoxImage_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxImage.MouseUp
        If CaptureDoneFlag Then
            ' Releasing the button ends a drawing stroke.
            If DrawStartFlag Then
                DrawStartFlag = False
            End If
        End If
        ' The first release after a selection starts completes it, hides the zoom view and shows
        ' the toolbar; an empty selection (a click, or a drag straight across) is not completed,
        ' and the next press starts a new one.
        If CaptureStartFlag Then
            CaptureDoneFlag = CaptureDestRect.Width > 0 And CaptureDestRect.Height > 0
            CaptureStartPosition = e.Location
            CaptureStartFlag = False
            picZoomView.Visible = False
            lblZoomView.Visible = False
            ' The zoom view moving away during the drag may have repainted parts of the selection
            ' tinted; Paint now redraws the whole selection and its outline.
            PictureBoxImage.Invalidate(Rectangle.Inflate(CaptureDestRect, CInt(Capture_Pen.Width), CInt(Capture_Pen.Width)))
            ' The toolbar goes below the release point if it and the color box fit above the
            ' bottom of the primary working area; otherwise it goes above both. Its right edge is
            ' aligned with the pointer. For a working height of 1040, a toolbar of 31 and a color
            ' box of 88, the switch happens at y = 921.
            If e.Location.Y < (Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - SelectToolBox.Height - SelectColorBox.Height) Then
                SelectToolBox.Location = New Point(e.Location.X - SelectToolBox.Width, e.Location.Y + 2)
            Else
                SelectToolBox.Location = New Point(e.Location.X - SelectToolBox.Width, e.Location.Y - SelectToolBox.Height - SelectColorBox.Height)
            End If
            SelectToolBox.BoxBackColor = _ColorStyle
            SelectToolBox.Visible = CaptureDoneFlag
            lblStartCaptureRemind.AutoSize = True
        End If
    End Sub

#Region "截图窗体的选择标头的操作"
    Private Sub SelectToolBox_e_btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnCancel_Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each tool button shows the color box under the toolbar and leaves exactly one Draw flag set.
    ''' FontVisie is true only for text.
    ''' </summary>
    Private Sub SelectToolBox_e_btnDrawArrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnDrawArrow_Click
        SelectColorBox.Location = New Point(SelectToolBox.Location.X, SelectToolBox.Location.Y + SelectToolBox.Height)
        SelectColorBox.BoxBackColor = _ColorStyle
        SelectColorBox.FontVisie = False
        SelectColorBox.Visible = True
        DrawLineFlag = False
        DrawTextFlag = False
        DrawEllipseFlag = False
        DrawRectangularFlag = False
        DrawArrowFlag = True
    End Sub

    Private Sub SelectToolBox_e_btnDrawEllipse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnDrawEllipse_Click
        SelectColorBox.Location = New Point(SelectToolBox.Location.X, SelectToolBox.Location.Y + SelectToolBox.Height)
        SelectColorBox.BoxBackColor = _ColorStyle
        SelectColorBox.FontVisie = False
        SelectColorBox.Visible = True
        DrawLineFlag = False
        DrawTextFlag = False
        DrawEllipseFlag = True
        DrawRectangularFlag = False
        DrawArrowFlag = False
    End Sub

    Private Sub SelectToolBox_e_btnDrawLine_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnDrawLine_Click
        SelectColorBox.Location = New Point(SelectToolBox.Location.X, SelectToolBox.Location.Y + SelectToolBox.Height)
        SelectColorBox.BoxBackColor = _ColorStyle
        SelectColorBox.FontVisie = False
        SelectColorBox.Visible = True
        DrawLineFlag = True
        DrawTextFlag = False
        DrawEllipseFlag = False
        DrawRectangularFlag = False
        DrawArrowFlag = False
    End Sub

    Private Sub SelectToolBox_e_btnDrawRectangular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnDrawRectangular_Click
        SelectColorBox.Location = New Point(SelectToolBox.Location.X, SelectToolBox.Location.Y + SelectToolBox.Height)
        SelectColorBox.BoxBackColor = _ColorStyle
        SelectColorBox.FontVisie = False
        SelectColorBox.Visible = True
        DrawLineFlag = False
        DrawTextFlag = False
        DrawEllipseFlag = False
        DrawRectangularFlag = True
        DrawArrowFlag = False
    End Sub

    Private Sub SelectToolBox_e_btnDrawText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnDrawText_Click
        SelectColorBox.Location = New Point(SelectToolBox.Location.X, SelectToolBox.Location.Y + SelectToolBox.Height)
        SelectColorBox.BoxBackColor = _ColorStyle
        SelectColorBox.FontVisie = True
        SelectColorBox.Visible = True
        DrawLineFlag = False
        DrawTextFlag = True
        DrawEllipseFlag = False
        DrawRectangularFlag = False
        DrawArrowFlag = False
    End Sub

    ''' <summary>
    ''' Takes back the last stroke or text: the selection is put back from DrawImageTemp, the picture
    ''' as it was before the last drawing press, on screen and in PrimitiveImage. Before any drawing
    ''' press there is nothing to take back.
    ''' </summary>
    Private Sub SelectToolBox_e_btnDrawRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnDrawRedo_Click
        If DrawImageTemp Is Nothing Then
            Exit Sub
        End If
        Capture_G.DrawImage(DrawImageTemp, DrawArea(), DrawArea(), GraphicsUnit.Pixel)
        Draw_G.DrawImage(DrawImageTemp, DrawArea(), DrawArea(), GraphicsUnit.Pixel)
    End Sub

    Private Sub SelectToolBox_e_btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnOK_Click
        ' The output has the selection's size and is copied from PrimitiveImage, not from the
        ' tinted copy. MouseUp completes no selection of zero width or height.
        _Image = New Bitmap(CaptureDestRect.Width, CaptureDestRect.Height)
        Dim _graphics As Graphics = Graphics.FromImage(_Image)
        _graphics.DrawImage(PrimitiveImage, New Rectangle(0, 0, _Image.Width, _Image.Height), CaptureDestRect, GraphicsUnit.Pixel)
        _graphics.Dispose()
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub SelectToolBox_e_btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolBox.e_btnSave_Click
        _Image = New Bitmap(CaptureDestRect.Width, CaptureDestRect.Height)
        Dim _graphics As Graphics = Graphics.FromImage(_Image)
        _graphics.DrawImage(PrimitiveImage, New Rectangle(0, 0, _Image.Width, _Image.Height), CaptureDestRect, GraphicsUnit.Pixel)
        _graphics.Dispose()
        Dim _SaveFileDialog As New SaveFileDialog()
        _SaveFileDialog.AddExtension = True
        _SaveFileDialog.DefaultExt = ".jpg"
        _SaveFileDialog.Title = "保存截图到..."
        _SaveFileDialog.ValidateNames = True
        _SaveFileDialog.Filter = "Jpeg 格式 (*.jpg)|*.jpg|BMP 格式 (*.bmp)|*.bmp|All Files (*.*) |*.* "
        _SaveFileDialog.RestoreDirectory = False

        ' Cancelling the dialog, declining the overwrite, or a failed delete or save leaves the
        ' form open with _Image already set.
        If _SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim _FileName As String = _SaveFileDialog.FileName
            If System.IO.File.Exists(_FileName) Then
                If MsgBox("文件已存在,是覆盖已有文件?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
                Try
                    System.IO.File.Delete(_FileName)
                Catch ex As Exception
                    MsgBox("保存失败,请确认你是否有当前目录的读写权限")
                    Exit Sub
                End Try
            End If
            Try
                ' A Bitmap made in memory has no file format of its own, so the extension picks it.
                Select Case IO.Path.GetExtension(_FileName).ToLower()
                    Case ".jpg", ".jpeg"
                        _Image.Save(_FileName, Imaging.ImageFormat.Jpeg)
                    Case ".bmp"
                        _Image.Save(_FileName, Imaging.ImageFormat.Bmp)
                    Case Else
                        _Image.Save(_FileName, Imaging.ImageFormat.Png)
                End Select
            Catch ex As Exception
                MsgBox("保存失败,请确认你是否有当前目录的读写权限")
                Exit Sub
            End Try
            DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
#End Region

End Class
End Namespace
