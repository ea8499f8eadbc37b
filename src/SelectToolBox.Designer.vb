Namespace CaptureScreen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectToolBox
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnDrawLine = New System.Windows.Forms.Button
        Me.btnDrawRectangular = New System.Windows.Forms.Button
        Me.btnDrawEllipse = New System.Windows.Forms.Button
        Me.btnDrawArrow = New System.Windows.Forms.Button
        Me.btnDrawText = New System.Windows.Forms.Button
        Me.btnDrawRedo = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnDrawLine
        '
        Me.btnDrawLine.BackgroundImage = My.Resources.Resources.Line
        Me.btnDrawLine.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnDrawLine.Location = New System.Drawing.Point(3, 3)
        Me.btnDrawLine.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDrawLine.Name = "btnDrawLine"
        Me.btnDrawLine.Size = New System.Drawing.Size(25, 25)
        Me.btnDrawLine.TabIndex = 0
        Me.btnDrawLine.UseVisualStyleBackColor = True
        '
        'btnDrawRectangular
        '
        Me.btnDrawRectangular.BackgroundImage = My.Resources.Resources.Rectangular
        Me.btnDrawRectangular.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnDrawRectangular.Location = New System.Drawing.Point(27, 3)
        Me.btnDrawRectangular.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDrawRectangular.Name = "btnDrawRectangular"
        Me.btnDrawRectangular.Size = New System.Drawing.Size(25, 25)
        Me.btnDrawRectangular.TabIndex = 0
        Me.btnDrawRectangular.UseVisualStyleBackColor = True
        '
        'btnDrawEllipse
        '
        Me.btnDrawEllipse.BackgroundImage = My.Resources.Resources.Ellipse
        Me.btnDrawEllipse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnDrawEllipse.Location = New System.Drawing.Point(51, 3)
        Me.btnDrawEllipse.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDrawEllipse.Name = "btnDrawEllipse"
        Me.btnDrawEllipse.Size = New System.Drawing.Size(25, 25)
        Me.btnDrawEllipse.TabIndex = 0
        Me.btnDrawEllipse.UseVisualStyleBackColor = True
        '
        'btnDrawArrow
        '
        Me.btnDrawArrow.BackgroundImage = My.Resources.Resources.Arrow
        Me.btnDrawArrow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnDrawArrow.Location = New System.Drawing.Point(75, 3)
        Me.btnDrawArrow.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDrawArrow.Name = "btnDrawArrow"
        Me.btnDrawArrow.Size = New System.Drawing.Size(25, 25)
        Me.btnDrawArrow.TabIndex = 0
        Me.btnDrawArrow.UseVisualStyleBackColor = True
        '
        'btnDrawText
        '
        Me.btnDrawText.BackgroundImage = My.Resources.Resources.Text
        Me.btnDrawText.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnDrawText.Location = New System.Drawing.Point(99, 3)
        Me.btnDrawText.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDrawText.Name = "btnDrawText"
        Me.btnDrawText.Size = New System.Drawing.Size(25, 25)
        Me.btnDrawText.TabIndex = 0
        Me.btnDrawText.UseVisualStyleBackColor = True
        '
        'btnDrawRedo
        '
        Me.btnDrawRedo.BackgroundImage = My.Resources.Resources.Redo
        Me.btnDrawRedo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnDrawRedo.Location = New System.Drawing.Point(123, 3)
        Me.btnDrawRedo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDrawRedo.Name = "btnDrawRedo"
        Me.btnDrawRedo.Size = New System.Drawing.Size(25, 25)
        Me.btnDrawRedo.TabIndex = 0
        Me.btnDrawRedo.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.BackgroundImage = My.Resources.Resources.Save
        Me.btnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnSave.Location = New System.Drawing.Point(147, 3)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(25, 25)
        Me.btnSave.TabIndex = 0
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackgroundImage = My.Resources.Resources._Exit
        Me.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnCancel.Location = New System.Drawing.Point(171, 3)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(25, 25)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackgroundImage = My.Resources.Resources.Accept
        Me.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnOK.Location = New System.Drawing.Point(195, 3)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(25, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'SelectToolBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnDrawRedo)
        Me.Controls.Add(Me.btnDrawText)
        Me.Controls.Add(Me.btnDrawArrow)
        Me.Controls.Add(Me.btnDrawEllipse)
        Me.Controls.Add(Me.btnDrawRectangular)
        Me.Controls.Add(Me.btnDrawLine)
        Me.MinimumSize = New System.Drawing.Size(224, 31)
        Me.Name = "SelectToolBox"
        Me.Size = New System.Drawing.Size(224, 31)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDrawLine As System.Windows.Forms.Button
    Friend WithEvents btnDrawRectangular As System.Windows.Forms.Button
    Friend WithEvents btnDrawEllipse As System.Windows.Forms.Button
    Friend WithEvents btnDrawArrow As System.Windows.Forms.Button
    Friend WithEvents btnDrawText As System.Windows.Forms.Button
    Friend WithEvents btnDrawRedo As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button

End Class
End Namespace
