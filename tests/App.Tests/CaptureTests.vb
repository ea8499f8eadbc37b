''' <summary>
''' Tests CaptureImageBox over the 400x300 pattern that NewCapture loads. Each test drags a
''' selection by calling the picture box's mouse handlers, then presses toolbar buttons that it
''' finds by reflection. It then checks the DialogResult, the returned Image, the pixels on screen
''' or the file written. Every test makes its selection before touching the toolbar, and the drawing
''' tests pick a tool before pressing on the picture.
''' </summary>
Public Class CaptureTests
    ''' <summary>
    ''' Both rows cover the same 100x60 rectangle, dragged down-right once and up-left once. The
    ''' selection's top-left is therefore (40, 30) either way, so image pixel (x, y) must equal
    ''' source pixel (40 + x, 30 + y).
    ''' </summary>
    <Theory>
    <InlineData(40, 30, 140, 90)>
    <InlineData(140, 90, 40, 30)>
    Sub DragAndOkGiveTheSelection(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Dim form As CaptureImageBox = NewCapture()
        Drag(form, x1, y1, x2, y2)
        Click(Member(form, "SelectToolBox"), "btnOK")
        Assert.Equal(DialogResult.OK, form.DialogResult)
        Assert.Equal(New Size(100, 60), form.Image.Size)
        ' Pattern depends only on w, h and each pixel's coordinates, so a fresh call gives the
        ' same pixels the form was loaded with.
        Dim source As Bitmap = Pattern(400, 300)
        For x As Integer = 0 To 99
            For y As Integer = 0 To 59
                Assert.Equal(source.GetPixel(40 + x, 30 + y), form.Image.GetPixel(x, y))
            Next
        Next
        form.Dispose()
    End Sub

    <Fact>
    Sub SaveWritesTheSelectionInTheChosenFileType()
        Dim form As CaptureImageBox = NewCapture()
        Drag(form, 40, 30, 140, 90)
        ' A GUID-named folder keeps runs apart, and AnswerFile opens the file dialog in this
        ' folder.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim file As String = IO.Path.Combine(folder, "selection.bmp")
        AnswerFile(file)
        Click(Member(form, "SelectToolBox"), "btnSave")
        Assert.Equal(DialogResult.OK, form.DialogResult)
        Using saved As Image = Image.FromFile(file)
            ' Checking RawFormat shows that the .bmp extension chose the encoder, whatever the
            ' file is called.
            Assert.Equal(Imaging.ImageFormat.Bmp.Guid, saved.RawFormat.Guid)
            Assert.Equal(New Size(100, 60), saved.Size)
        End Using
        ' Deleting recursively also removes the saved file.
        IO.Directory.Delete(folder, True)
    End Sub

    <Fact>
    Sub EveryToolbarButtonLiesOnTheToolbar()
        Dim form As CaptureImageBox = NewCapture()
        Drag(form, 40, 30, 140, 90)
        Dim tools As Control = CType(Member(form, "SelectToolBox"), Control)
        For Each button As Control In tools.Controls
            ' The message names the button that falls outside the toolbar's client area, along
            ' with its bounds.
            Assert.True(tools.ClientRectangle.Contains(button.Bounds), button.Name & " " & button.Bounds.ToString())
        Next
        form.Dispose()
    End Sub

    <Fact>
    Sub OkOnAnEmptySelectionRaisesNothing()
        Dim form As CaptureImageBox = NewCapture()
        ' Pressing and releasing at the same point gives a selection of zero size.
        Mouse(Picture(form), "Down", 40, 30)
        Mouse(Picture(form), "Up", 40, 30)
        Click(Member(form, "SelectToolBox"), "btnOK")
        Assert.Null(form.Image)
        ' Unlike Cancel, OK on an empty selection leaves the form open.
        Assert.False(form.IsDisposed)
        form.Dispose()
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Sub RightClickOrCancelGiveNoImage(ByVal rightClick As Boolean)
        Dim form As CaptureImageBox = NewCapture()
        Drag(form, 40, 30, 140, 90)
        If rightClick Then
            Mouse(Picture(form), "Click", 80, 50, MouseButtons.Right)
        Else
            Click(Member(form, "SelectToolBox"), "btnCancel")
        End If
        Assert.Equal(DialogResult.Cancel, form.DialogResult)
        Assert.Null(form.Image)
        ' Both paths dispose the form, so this test has no Dispose call.
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Sub RightClickWithTheTextBoxOpenClosesQuietly()
        Dim form As CaptureImageBox = NewCapture()
        Drag(form, 30, 20, 230, 170)
        Click(Member(form, "SelectToolBox"), "btnDrawText")
        Mouse(Picture(form), "Down", 60, 50)
        Dim thrown As Exception = Nothing
        ' Records any exception that reaches Application.ThreadException during the right click.
        ' The handler is removed straight after so that later tests are unaffected.
        Dim caught As Threading.ThreadExceptionEventHandler = Sub(sender, e) thrown = e.Exception
        AddHandler Application.ThreadException, caught
        Mouse(Picture(form), "Click", 80, 50, MouseButtons.Right)
        RemoveHandler Application.ThreadException, caught
        Assert.Null(thrown)
        Assert.Null(form.Image)
    End Sub

    ''' <summary>The whole picture box as it paints itself.</summary>
    Function Shown(ByVal form As CaptureImageBox) As Bitmap
        Dim pic As PictureBox = Picture(form)
        Dim shot As New Bitmap(pic.Width, pic.Height)
        ' DrawToBitmap renders the picture box's own painting, including the shapes drawn over the
        ' picture.
        pic.DrawToBitmap(shot, New Rectangle(New Point, shot.Size))
        Return shot
    End Function

    <Fact>
    Sub LineShowsOnTheSelectionAndRedoTakesItBack()
        Dim form As CaptureImageBox = NewCapture()
        Dim source As Bitmap = Pattern(400, 300)
        Drag(form, 30, 20, 230, 170)
        Dim tools As Object = Member(form, "SelectToolBox")
        Click(tools, "btnDrawLine")
        Dim pic As PictureBox = Picture(form)
        ' Draws a line from (50, 100) to (200, 100); the point (120, 100) lies on it.
        Mouse(pic, "Down", 50, 100)
        Mouse(pic, "Move", 120, 100)
        Mouse(pic, "Move", 200, 100)
        Mouse(pic, "Up", 200, 100)
        ' The pen's colour (180, 0, 0, 200) over the picture.
        Dim drawn As Color = Shown(form).GetPixel(120, 100)
        ' A loose colour check, because the translucent pen blends with the pattern beneath it.
        Assert.True(drawn.B > 150 And drawn.R < 60, drawn.ToString())
        ' The pixel 10 below the line must be untouched.
        Assert.Equal(source.GetPixel(120, 110), Shown(form).GetPixel(120, 110))
        Click(tools, "btnDrawRedo")
        ' After Redo, the point on the line shows the pattern again.
        Assert.Equal(source.GetPixel(120, 100), Shown(form).GetPixel(120, 100))
        form.Dispose()
    End Sub

    <Fact>
    Sub TextThenLineThenOkGiveBoth()
        Dim form As CaptureImageBox = NewCapture()
        Drag(form, 30, 20, 230, 170)
        Dim tools As Object = Member(form, "SelectToolBox")
        Click(tools, "btnDrawText")
        Dim pic As PictureBox = Picture(form)
        Mouse(pic, "Down", 60, 50)
        CType(Member(form, "txtDrawText"), TextBox).Text = "WWW"
        ' The click that takes the focus from the text box commits the text and picks the tool.
        RealClick(CType(Member(tools, "btnDrawLine"), Control))
        Mouse(pic, "Down", 50, 150)
        Mouse(pic, "Move", 200, 150)
        Mouse(pic, "Up", 200, 150)
        Click(tools, "btnOK")
        ' Image pixel (x, y) maps to picture pixel (x + 30, y + 20), because the selection starts
        ' at (30, 20). So x 30..70 and y 30..50 cover the text placed at (60, 50).
        Dim source As Bitmap = Pattern(400, 300), changed As Integer = 0
        For x As Integer = 30 To 70
            For y As Integer = 30 To 50
                If source.GetPixel(x + 30, y + 20) <> form.Image.GetPixel(x, y) Then changed += 1
            Next
        Next
        ' Picture point (130, 150), which lies on the line drawn at y 150.
        Dim line As Color = form.Image.GetPixel(100, 130)
        Assert.True(changed > 20 And line.B > 150 And line.R < 60, changed & " " & line.ToString())
        form.Dispose()
    End Sub

    <Fact>
    Sub TextToolPlacesTheTextBoxAtThePressAndDrawsTheText()
        Dim form As CaptureImageBox = NewCapture()
        Drag(form, 30, 20, 230, 170)
        Dim tools As Object = Member(form, "SelectToolBox")
        Dim colors As Control = CType(Member(form, "SelectColorBox"), Control)
        Click(tools, "btnDrawLine")
        ' With the line tool chosen, the colour box is narrow.
        Dim narrow As Integer = colors.Width
        Click(tools, "btnDrawText")
        ' The text tool shows the font part, which widens the box.
        Assert.True(colors.Visible And colors.Width > narrow)
        Mouse(Picture(form), "Down", 60, 50)
        Dim text As TextBox = CType(Member(form, "txtDrawText"), TextBox)
        Assert.True(text.Visible)
        Assert.Equal(New Point(60, 50), text.Location)
        text.Text = "WWW"
        CType(Member(form, "btnDrawTextOk"), Button).PerformClick()
        Pump()
        ' PrimitiveImage is compared in picture coordinates, unlike form.Image, which is cropped
        ' to the selection.
        Dim before As Bitmap = Pattern(400, 300), after As Bitmap = CType(Member(form, "PrimitiveImage"), Bitmap)
        Dim changed As Integer = 0
        For x As Integer = 60 To 100
            For y As Integer = 50 To 70
                If before.GetPixel(x, y) <> after.GetPixel(x, y) Then changed += 1
            Next
        Next
        Assert.True(changed > 20, changed.ToString())
        Assert.False(text.Visible)
        form.Dispose()
    End Sub
End Class
