Namespace CaptureScreen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CaptureImageBox
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Private WithEvents PictureBoxImage As System.Windows.Forms.PictureBox
    Friend WithEvents SelectColorBox As SelectColorBox
    Friend WithEvents SelectToolBox As SelectToolBox
    Friend WithEvents lblStartCaptureRemind As System.Windows.Forms.Label
    Friend WithEvents TimerFormLoaded As System.Windows.Forms.Timer
    Friend WithEvents picZoomView As System.Windows.Forms.PictureBox
    Friend WithEvents lblZoomView As System.Windows.Forms.Label
    Friend WithEvents txtDrawText As System.Windows.Forms.TextBox
    Friend WithEvents btnDrawTextOk As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CaptureImageBox))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblStartCaptureRemind = New System.Windows.Forms.Label
        Me.PictureBoxImage = New System.Windows.Forms.PictureBox
        Me.TimerFormLoaded = New System.Windows.Forms.Timer(Me.components)
        Me.picZoomView = New System.Windows.Forms.PictureBox
        Me.lblZoomView = New System.Windows.Forms.Label
        Me.txtDrawText = New System.Windows.Forms.TextBox
        Me.btnDrawTextOk = New System.Windows.Forms.Button
        Me.SelectToolBox = New SelectToolBox
        Me.SelectColorBox = New SelectColorBox
        CType(Me.PictureBoxImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picZoomView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStartCaptureRemind
        '
        Me.lblStartCaptureRemind.AutoSize = True
        Me.lblStartCaptureRemind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStartCaptureRemind.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartCaptureRemind.Location = New System.Drawing.Point(12, 119)
        Me.lblStartCaptureRemind.Name = "lblStartCaptureRemind"
        Me.lblStartCaptureRemind.Size = New System.Drawing.Size(18, 20)
        Me.lblStartCaptureRemind.TabIndex = 4
        Me.lblStartCaptureRemind.Text = "  "
        Me.lblStartCaptureRemind.Visible = False
        '
        'PictureBoxImage
        '
        Me.PictureBoxImage.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureBoxImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxImage.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxImage.Name = "PictureBoxImage"
        Me.PictureBoxImage.Size = New System.Drawing.Size(366, 279)
        Me.PictureBoxImage.TabIndex = 0
        Me.PictureBoxImage.TabStop = False
        '
        'picZoomView
        '
        Me.picZoomView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picZoomView.Location = New System.Drawing.Point(189, 12)
        Me.picZoomView.Name = "picZoomView"
        Me.picZoomView.Size = New System.Drawing.Size(91, 72)
        Me.picZoomView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picZoomView.TabIndex = 5
        Me.picZoomView.TabStop = False
        Me.picZoomView.Visible = False
        '
        'lblZoomView
        '
        Me.lblZoomView.AutoSize = True
        Me.lblZoomView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZoomView.Location = New System.Drawing.Point(191, 14)
        Me.lblZoomView.Name = "lblZoomView"
        Me.lblZoomView.Size = New System.Drawing.Size(15, 15)
        Me.lblZoomView.TabIndex = 6
        Me.lblZoomView.Text = "  "
        Me.lblZoomView.Visible = False
        '
        'txtDrawText
        '
        Me.txtDrawText.BackColor = System.Drawing.Color.LavenderBlush
        Me.txtDrawText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDrawText.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtDrawText.Location = New System.Drawing.Point(12, 13)
        Me.txtDrawText.Multiline = True
        Me.txtDrawText.Name = "txtDrawText"
        Me.txtDrawText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDrawText.Size = New System.Drawing.Size(147, 71)
        Me.txtDrawText.TabIndex = 7
        Me.txtDrawText.Visible = False
        Me.txtDrawText.WordWrap = False
        '
        'btnDrawTextOk
        '
        Me.btnDrawTextOk.Location = New System.Drawing.Point(12, 86)
        Me.btnDrawTextOk.Name = "btnDrawTextOk"
        Me.btnDrawTextOk.Size = New System.Drawing.Size(65, 23)
        Me.btnDrawTextOk.TabIndex = 8
        Me.btnDrawTextOk.TabStop = False
        Me.btnDrawTextOk.Text = "确定输入"
        Me.btnDrawTextOk.UseVisualStyleBackColor = True
        Me.btnDrawTextOk.Visible = False
        '
        'SelectToolBox
        '
        Me.SelectToolBox.BackColor = System.Drawing.Color.DodgerBlue
        Me.SelectToolBox.Location = New System.Drawing.Point(12, 142)
        Me.SelectToolBox.MinimumSize = New System.Drawing.Size(224, 31)
        Me.SelectToolBox.Name = "SelectToolBox"
        Me.SelectToolBox.Size = New System.Drawing.Size(224, 31)
        Me.SelectToolBox.TabIndex = 2
        Me.SelectToolBox.Visible = False
        '
        'SelectColorBox
        '
        Me.SelectColorBox.BackColor = System.Drawing.Color.DodgerBlue
        Me.SelectColorBox.Location = New System.Drawing.Point(12, 179)
        Me.SelectColorBox.MaximumSize = New System.Drawing.Size(292, 88)
        Me.SelectColorBox.MinimumSize = New System.Drawing.Size(207, 88)
        Me.SelectColorBox.Name = "SelectColorBox"
        Me.SelectColorBox.Size = New System.Drawing.Size(292, 88)
        Me.SelectColorBox.TabIndex = 1
        Me.SelectColorBox.Visible = False
        '
        'CaptureImageBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.ClientSize = New System.Drawing.Size(366, 279)
        Me.Controls.Add(Me.btnDrawTextOk)
        Me.Controls.Add(Me.txtDrawText)
        Me.Controls.Add(Me.lblZoomView)
        Me.Controls.Add(Me.picZoomView)
        Me.Controls.Add(Me.lblStartCaptureRemind)
        Me.Controls.Add(Me.SelectToolBox)
        Me.Controls.Add(Me.SelectColorBox)
        Me.Controls.Add(Me.PictureBoxImage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CaptureImageBox"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "ImageCapturing"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBoxImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picZoomView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
