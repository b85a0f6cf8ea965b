<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myOMlabRegForm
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.option10 = New System.Windows.Forms.RadioButton()
        Me.option11 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.option11)
        Me.GroupBox1.Controls.Add(Me.option10)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(245, 123)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dependent Variable Selection"
        '
        'option10
        '
        Me.option10.AutoSize = True
        Me.option10.Location = New System.Drawing.Point(17, 34)
        Me.option10.Name = "option10"
        Me.option10.Size = New System.Drawing.Size(90, 17)
        Me.option10.TabIndex = 0
        Me.option10.TabStop = True
        Me.option10.Text = "RadioButton1"
        Me.option10.UseVisualStyleBackColor = True
        '
        'option11
        '
        Me.option11.AutoSize = True
        Me.option11.Location = New System.Drawing.Point(17, 86)
        Me.option11.Name = "option11"
        Me.option11.Size = New System.Drawing.Size(90, 17)
        Me.option11.TabIndex = 1
        Me.option11.TabStop = True
        Me.option11.Text = "RadioButton1"
        Me.option11.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(163, 198)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 36)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Okay"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'myOMlabRegForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "myOMlabRegForm"
        Me.Text = "myOMlabRegForm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents option11 As System.Windows.Forms.RadioButton
    Friend WithEvents option10 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
