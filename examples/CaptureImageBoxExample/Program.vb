''' <summary>
''' Shows the Visual Basic forms as a caller would:
'''   CaptureImageBoxExample IMAGE OUT      select a region of IMAGE (and draw on it), OK writes it to OUT
'''                                        (PNG, or JPEG / BMP by the extension)
'''   CaptureImageBoxExample -inherits      the rounded frmInhertirs window
'''   CaptureImageBoxExample -message TEXT  frmMessageBox shaped as TEXT (click it to close)
''' </summary>
Module Program
    Function Main(ByVal args As String()) As Integer
        If args.Length = 1 AndAlso args(0) = "-inherits" Then
            Dim form As New frmInhertirs()
            form.FormTitleText = "frmInhertirs"
            Application.Run(form)
            Return 0
        End If
        If args.Length = 2 AndAlso args(0) = "-message" Then
            Dim box As New frmMessageBox()
            box.TextSize = 40
            box.Message = args(1)
            AddHandler box.Click, Sub() box.Close()
            Application.Run(box)
            Return 0
        End If
        If args.Length <> 2 OrElse args(0).StartsWith("-") Then
            Console.Error.WriteLine("usage: CaptureImageBoxExample IMAGE OUT | -inherits | -message TEXT")
            Return 2
        End If
        ' A 32-bit copy: CaptureImageBox draws into the image it is given, and disposes it.
        Dim source As Image = Image.FromFile(args(0))
        Dim capture As New CaptureImageBox()
        capture.BoxImage = New Bitmap(source)
        source.Dispose()
        If capture.ShowDialog() <> DialogResult.OK OrElse capture.Image Is Nothing Then
            Console.WriteLine("cancelled")
            Return 1
        End If
        Select Case IO.Path.GetExtension(args(1)).ToLowerInvariant()
            Case ".jpg", ".jpeg"
                capture.Image.Save(args(1), Imaging.ImageFormat.Jpeg)
            Case ".bmp"
                capture.Image.Save(args(1), Imaging.ImageFormat.Bmp)
            Case Else
                capture.Image.Save(args(1), Imaging.ImageFormat.Png)
        End Select
        Console.WriteLine("{0}x{1} written to {2}", capture.Image.Width, capture.Image.Height, args(1))
        Return 0
    End Function
End Module
