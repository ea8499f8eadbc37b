Namespace CaptureScreen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectColorBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picTextFont = New System.Windows.Forms.PictureBox
        CType(Me.picTextFont, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picTextFont
        '
        Me.picTextFont.Image = My.Resources.Resources.TextFont
        Me.picTextFont.Location = New System.Drawing.Point(210, 3)
        Me.picTextFont.Name = "picTextFont"
        Me.picTextFont.Size = New System.Drawing.Size(79, 82)
        Me.picTextFont.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTextFont.TabIndex = 0
        Me.picTextFont.TabStop = False
        Me.picTextFont.Visible = False
        '
        'SelectColorBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Controls.Add(Me.picTextFont)
        Me.MaximumSize = New System.Drawing.Size(292, 88)
        Me.MinimumSize = New System.Drawing.Size(207, 88)
        Me.Name = "SelectColorBox"
        Me.Size = New System.Drawing.Size(207, 88)
        CType(Me.picTextFont, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picTextFont As System.Windows.Forms.PictureBox

End Class
End Namespace
