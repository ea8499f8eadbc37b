''' <summary>
''' Opens each form and checks the frmInhertirs region, painted body, slide-open height and close
''' prompt, and that frmMessageBox's region follows its message. Pump lets timers and paint messages
''' run before each check. Answer replies to the MsgBox from a timer.
''' </summary>
Public Class FormsTests
    <Theory>
    <InlineData(GetType(CaptureImageBox))>
    <InlineData(GetType(frmInhertirs))>
    <InlineData(GetType(frmMessageBox))>
    Sub EachFormOpens(ByVal kind As Type)
        Dim form As Form
        If kind Is GetType(CaptureImageBox) Then
            form = NewCapture()
            ' NewCapture waits for Capture_G, so a non-null value shows the form's first tick ran.
            Assert.NotNull(Member(form, "Capture_G"))
        Else
            form = CType(Activator.CreateInstance(kind), Form)
            form.Show()
            Pump()
        End If
        Assert.True(form.Visible)
        form.Dispose()
    End Sub

    <Fact>
    Sub InhertirsHasRoundedCorners()
        Dim form As New frmInhertirs()
        form.FormTitleText = "Title"
        form.Show()
        Pump()
        Using g As Graphics = form.CreateGraphics()
            Assert.True(form.Region.IsVisible(form.Width \ 2, form.Height \ 2, g))
            ' The bottom-left pixel falls in the rounded corner that the region cuts away.
            Assert.False(form.Region.IsVisible(0, form.Height - 1, g))
        End Using
        form.Dispose()
    End Sub

    <Fact>
    Sub InhertirsPaintsItsBody()
        Dim form As New frmInhertirs()
        form.FormTitleText = "Title"
        form.Show()
        Pump()
        Dim shot As New Bitmap(1, 1)
        Using g As Graphics = Graphics.FromImage(shot)
            ' CopyFromScreen reads the real screen, so this needs the form uncovered at its
            ' centre.
            g.CopyFromScreen(form.PointToScreen(New Point(form.Width \ 2, form.Height \ 2)), Point.Empty, shot.Size)
        End Using
        Assert.Equal(form.BackColor.ToArgb(), shot.GetPixel(0, 0).ToArgb())
        form.Dispose()
    End Sub

    <Fact>
    Sub InhertirsSlidesOpenToItsHeightThenKeepsRefreshing()
        Dim form As New frmInhertirs()
        form.FormTitleText = "T"
        form.FormMovie = True
        form.FormHeight = 285
        form.Show()
        Pump(1000)
        ' Read after one second, once the slide-open should have reached FormHeight (285).
        Dim height As Integer = form.Height
        form.MoodTextSize = 20
        form.MoodText1Location = New Point(200, 0)
        form.MoodText1OpeFlag = True
        form.MoodText1 = "MMM"
        Pump(1500)
        Using g As Graphics = form.CreateGraphics()
            ' The region covering the text set after opening shows the form still refreshes after
            ' the slide ends.
            Assert.True(form.Region.IsVisible(New Rectangle(200, 0, 60, 20), g))
        End Using
        Assert.Equal(285, height)
        form.Dispose()
    End Sub

    <Theory>
    <InlineData(DialogResult.No, False)>
    <InlineData(DialogResult.Yes, True)>
    Sub InhertirsCloseAsksFirst(ByVal answer As DialogResult, ByVal closed As Boolean)
        Dim form As New frmInhertirs()
        form.Show()
        Pump()
        Dim asked As Timer = Ui.Answer(answer)
        Click(form, "btnFormClose")
        ' The timer stops only on finding a modal form, so False proves the close button asked
        ' first.
        Assert.False(asked.Enabled)
        ' Only a Yes answer closes the form.
        Assert.Equal(closed, form.IsDisposed)
        form.Dispose()
    End Sub

    <Fact>
    Sub MessageBoxIsShapedAsItsMessage()
        Dim box As New frmMessageBox()
        box.Show()
        Pump()
        Using g As Graphics = box.CreateGraphics()
            box.Message = "I"
            Dim one As RectangleF = box.Region.GetBounds(g)
            box.Message = "IIIIIIIIII"
            Dim ten As RectangleF = box.Region.GetBounds(g)
            Assert.True(ten.Width > 5 * one.Width)
            ' A new size shows at the next Message set.
            box.TextSize = 45
            ' Setting TextSize alone leaves the region as it was.
            Assert.Equal(ten, box.Region.GetBounds(g))
            box.Message = "IIIIIIIIII"
            ' Re-setting the same message at size 45 rebuilds the region more than twice as tall.
            Assert.True(box.Region.GetBounds(g).Height > 2 * ten.Height)
        End Using
        box.Dispose()
    End Sub
End Class
