<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mrpKRM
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
        Me.option11 = New System.Windows.Forms.RadioButton
        Me.option12 = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'option11
        '
        Me.option11.AutoSize = True
        Me.option11.Location = New System.Drawing.Point(48, 40)
        Me.option11.Name = "option11"
        Me.option11.Size = New System.Drawing.Size(90, 17)
        Me.option11.TabIndex = 0
        Me.option11.TabStop = True
        Me.option11.Text = "RadioButton1"
        Me.option11.UseVisualStyleBackColor = True
        '
        'option12
        '
        Me.option12.AutoSize = True
        Me.option12.Location = New System.Drawing.Point(48, 87)
        Me.option12.Name = "option12"
        Me.option12.Size = New System.Drawing.Size(90, 17)
        Me.option12.TabIndex = 1
        Me.option12.TabStop = True
        Me.option12.Text = "RadioButton2"
        Me.option12.UseVisualStyleBackColor = True
        '
        'mrpKRM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.option12)
        Me.Controls.Add(Me.option11)
        Me.Name = "mrpKRM"
        Me.Text = "mrpKRM"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents option11 As System.Windows.Forms.RadioButton
    Friend WithEvents option12 As System.Windows.Forms.RadioButton
End Class
