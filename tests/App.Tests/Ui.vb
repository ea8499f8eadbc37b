''' <summary>Drives the forms as a person would: shows them, raises their mouse events and button
''' clicks, pumps messages, and reads their private state by reflection.</summary>
Module Ui
    Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Sub Pump(Optional ByVal ms As Integer = 150)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Date.Now < until
    End Sub

    ''' <summary>A field, or the property a WithEvents control is compiled to.</summary>
    Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(o, Nothing)
        Return o.GetType().GetField(name, Flags).GetValue(o)
    End Function

    Sub Mouse(ByVal c As Control, ByVal what As String, ByVal x As Integer, ByVal y As Integer,
              Optional ByVal button As MouseButtons = MouseButtons.Left)
        GetType(Control).GetMethod("OnMouse" & what, Flags).Invoke(c, {New MouseEventArgs(button, 1, x, y, 0)})
        Pump(20)
    End Sub

    Sub Click(ByVal box As Object, ByVal button As String)
        CType(Member(box, button), Button).PerformClick()
        Pump(20)
    End Sub

    Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Declare Function XFlush Lib "libX11.so.6" (ByVal display As IntPtr) As Integer
    Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal screen As Integer, ByVal x As Integer, ByVal y As Integer, ByVal delay As UInteger) As Integer
    Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal button As UInteger, ByVal press As Boolean, ByVal delay As UInteger) As Integer
    Dim XDisplay As IntPtr = XOpenDisplay(IntPtr.Zero)

    ''' <summary>A left click in the middle of c as the mouse gives it: press and release queued at
    ''' once through the X server (XTest), then messages pumped.</summary>
    Sub RealClick(ByVal c As Control)
        Dim p As Point = c.PointToScreen(New Point(c.Width \ 2, c.Height \ 2))
        XTestFakeMotionEvent(XDisplay, -1, p.X, p.Y, 0)
        XTestFakeButtonEvent(XDisplay, 1, True, 0)
        XTestFakeButtonEvent(XDisplay, 1, False, 0)
        XFlush(XDisplay)
        Pump()
    End Sub

    ''' <summary>A picture whose every pixel differs from its neighbours.</summary>
    Function Pattern(ByVal w As Integer, ByVal h As Integer) As Bitmap
        Dim b As New Bitmap(w, h)
        For x As Integer = 0 To w - 1
            For y As Integer = 0 To h - 1
                b.SetPixel(x, y, Color.FromArgb(255, x Mod 256, y Mod 256, (x * 7 + y * 3) Mod 256))
            Next
        Next
        Return b
    End Function

    ''' <summary>A shown CaptureImageBox over a 400x300 pattern, once its first tick has run.</summary>
    Function NewCapture() As CaptureImageBox
        Dim form As New CaptureImageBox()
        form.BoxImage = Pattern(400, 300)
        form.Show()
        Dim until As Date = Date.Now.AddSeconds(5)
        Do While Member(form, "Capture_G") Is Nothing And Date.Now < until
            Pump(20)
        Loop
        Return form
    End Function

    Function Picture(ByVal form As CaptureImageBox) As PictureBox
        Return CType(Member(form, "PictureBoxImage"), PictureBox)
    End Function

    ''' <summary>Drags the selection from (x1, y1) to (x2, y2).</summary>
    Sub Drag(ByVal form As CaptureImageBox, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Dim pic As PictureBox = Picture(form)
        Mouse(pic, "Down", x1, y1)
        Mouse(pic, "Move", (x1 + x2) \ 2, (y1 + y2) \ 2)
        Mouse(pic, "Move", x2, y2)
        Mouse(pic, "Up", x2, y2)
    End Sub

    ''' <summary>Types path into the next file dialog (Mono's own form) and presses its OK button,
    ''' from a timer. The dialog opens in path's folder.</summary>
    Sub AnswerFile(ByVal path As String)
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue") _
            .Invoke(Nothing, New Object() {"FileDialog", "LastFolder", IO.Path.GetDirectoryName(path)})
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name = "DialogForm" And f.Visible Then
                                       t.Stop()
                                       For Each c As Control In f.Controls
                                           If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList Then c.Text = path
                                       Next
                                       CType(f.AcceptButton, IButtonControl).PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Answers the next modal dialog (a MsgBox) with result, from a timer.</summary>
    Function Answer(ByVal result As DialogResult) As Timer
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal And f.Visible Then
                                       t.Stop()
                                       f.DialogResult = result
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function
End Module
