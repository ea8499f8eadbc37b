Namespace CaptureScreen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInhertirs
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInhertirs))
        Me.picTitleImage = New System.Windows.Forms.PictureBox()
        Me.TimerFormRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.btnFormMin = New System.Windows.Forms.Button()
        Me.btnFormNormal = New System.Windows.Forms.Button()
        Me.btnFormClose = New System.Windows.Forms.Button()
        CType(Me.picTitleImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picTitleImage
        '
        Me.picTitleImage.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.picTitleImage.Image = My.Resources.Resources.Ice_ico
        Me.picTitleImage.Location = New System.Drawing.Point(1, 1)
        Me.picTitleImage.Name = "picTitleImage"
        Me.picTitleImage.Size = New System.Drawing.Size(25, 25)
        Me.picTitleImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTitleImage.TabIndex = 0
        Me.picTitleImage.TabStop = False
        '
        'TimerFormRefresh
        '
        Me.TimerFormRefresh.Interval = 1000
        '
        'btnFormMin
        '
        Me.btnFormMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFormMin.BackgroundImage = CType(resources.GetObject("btnFormMin.BackgroundImage"), System.Drawing.Image)
        Me.btnFormMin.Location = New System.Drawing.Point(375, 0)
        Me.btnFormMin.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFormMin.Name = "btnFormMin"
        Me.btnFormMin.Size = New System.Drawing.Size(25, 25)
        Me.btnFormMin.TabIndex = 1
        Me.btnFormMin.TabStop = False
        Me.btnFormMin.Text = "-"
        Me.btnFormMin.UseVisualStyleBackColor = True
        '
        'btnFormNormal
        '
        Me.btnFormNormal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFormNormal.BackgroundImage = CType(resources.GetObject("btnFormNormal.BackgroundImage"), System.Drawing.Image)
        Me.btnFormNormal.Location = New System.Drawing.Point(351, 0)
        Me.btnFormNormal.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFormNormal.Name = "btnFormNormal"
        Me.btnFormNormal.Size = New System.Drawing.Size(25, 25)
        Me.btnFormNormal.TabIndex = 1
        Me.btnFormNormal.TabStop = False
        Me.btnFormNormal.Text = "口"
        Me.btnFormNormal.UseVisualStyleBackColor = True
        '
        'btnFormClose
        '
        Me.btnFormClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFormClose.BackgroundImage = My.Resources.Resources.Ice_ico
        Me.btnFormClose.Location = New System.Drawing.Point(327, 0)
        Me.btnFormClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnFormClose.Name = "btnFormClose"
        Me.btnFormClose.Size = New System.Drawing.Size(25, 25)
        Me.btnFormClose.TabIndex = 1
        Me.btnFormClose.TabStop = False
        Me.btnFormClose.Text = "X"
        Me.btnFormClose.UseVisualStyleBackColor = True
        '
        'frmInhertirs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.ClientSize = New System.Drawing.Size(400, 280)
        Me.Controls.Add(Me.btnFormClose)
        Me.Controls.Add(Me.btnFormNormal)
        Me.Controls.Add(Me.btnFormMin)
        Me.Controls.Add(Me.picTitleImage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimumSize = New System.Drawing.Size(260, 30)
        Me.Name = "frmInhertirs"
        Me.Text = "frmInhertirs"
        CType(Me.picTitleImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picTitleImage As System.Windows.Forms.PictureBox
    Friend WithEvents TimerFormRefresh As System.Windows.Forms.Timer
    Friend WithEvents btnFormMin As System.Windows.Forms.Button
    Friend WithEvents btnFormNormal As System.Windows.Forms.Button
    Friend WithEvents btnFormClose As System.Windows.Forms.Button
End Class
End Namespace
