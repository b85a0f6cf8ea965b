<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnnotate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AnnotationText = New System.Windows.Forms.TextBox()
        Me.image10 = New System.Windows.Forms.PictureBox()
        Me.Image11 = New System.Windows.Forms.PictureBox()
        CType(Me.image10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AnnotationText
        '
        Me.AnnotationText.Location = New System.Drawing.Point(21, 38)
        Me.AnnotationText.Name = "AnnotationText"
        Me.AnnotationText.Size = New System.Drawing.Size(187, 20)
        Me.AnnotationText.TabIndex = 0
        '
        'image10
        '
        Me.image10.Location = New System.Drawing.Point(19, 82)
        Me.image10.Name = "image10"
        Me.image10.Size = New System.Drawing.Size(39, 32)
        Me.image10.TabIndex = 1
        Me.image10.TabStop = False
        '
        'Image11
        '
        Me.Image11.Location = New System.Drawing.Point(123, 115)
        Me.Image11.Name = "Image11"
        Me.Image11.Size = New System.Drawing.Size(39, 32)
        Me.Image11.TabIndex = 2
        Me.Image11.TabStop = False
        '
        'frmAnnotate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.Image11)
        Me.Controls.Add(Me.image10)
        Me.Controls.Add(Me.AnnotationText)
        Me.Name = "frmAnnotate"
        Me.Text = "frmAnnotate"
        CType(Me.image10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AnnotationText As System.Windows.Forms.TextBox
    Friend WithEvents image10 As System.Windows.Forms.PictureBox
    Friend WithEvents Image11 As System.Windows.Forms.PictureBox
End Class
