<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class hSplash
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(hSplash))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMyLab = New System.Windows.Forms.Label()
        Me.lblversion = New System.Windows.Forms.Label()
        Me.lblProgname = New System.Windows.Forms.Label()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblHJW = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblDSsoftware = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.LabelTutorial = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.BackgroundImage = My.Resources.Resources.splash_blank
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.lblMyLab)
        Me.Panel1.Controls.Add(Me.lblversion)
        Me.Panel1.Controls.Add(Me.lblProgname)
        Me.Panel1.Controls.Add(Me.lblLicense)
        Me.Panel1.Controls.Add(Me.lblCopyRight)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblHJW)
        Me.Panel1.Controls.Add(Me.lblText)
        Me.Panel1.Controls.Add(Me.lblDSsoftware)
        Me.Panel1.Location = New System.Drawing.Point(29, 23)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(639, 323)
        Me.Panel1.TabIndex = 0
        '
        'lblMyLab
        '
        Me.lblMyLab.AutoSize = True
        Me.lblMyLab.BackColor = System.Drawing.Color.Transparent
        Me.lblMyLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMyLab.Location = New System.Drawing.Point(282, 157)
        Me.lblMyLab.Name = "lblMyLab"
        Me.lblMyLab.Size = New System.Drawing.Size(71, 24)
        Me.lblMyLab.TabIndex = 8
        Me.lblMyLab.Text = "MyLab"
        '
        'lblversion
        '
        Me.lblversion.BackColor = System.Drawing.Color.Transparent
        Me.lblversion.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblversion.Location = New System.Drawing.Point(150, 151)
        Me.lblversion.Name = "lblversion"
        Me.lblversion.Size = New System.Drawing.Size(332, 38)
        Me.lblversion.TabIndex = 7
        Me.lblversion.Text = "Version 5,                                        Build 6.100"
        Me.lblversion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProgname
        '
        Me.lblProgname.BackColor = System.Drawing.Color.Transparent
        Me.lblProgname.Font = New System.Drawing.Font("Georgia", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgname.Location = New System.Drawing.Point(141, 120)
        Me.lblProgname.Name = "lblProgname"
        Me.lblProgname.Size = New System.Drawing.Size(354, 33)
        Me.lblProgname.TabIndex = 6
        Me.lblProgname.Text = "POM-QM for Windows, V5"
        Me.lblProgname.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLicense
        '
        Me.lblLicense.BackColor = System.Drawing.Color.Transparent
        Me.lblLicense.Font = New System.Drawing.Font("Georgia", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.Location = New System.Drawing.Point(332, 203)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(261, 84)
        Me.lblLicense.TabIndex = 5
        Me.lblLicense.Text = "Copyright C2019 Evsanor Education Inc., Anytown, ST. All rights reserv" & _
    "ed"
        Me.lblLicense.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCopyRight
        '
        Me.lblCopyRight.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyRight.Font = New System.Drawing.Font("Georgia", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.Location = New System.Drawing.Point(52, 189)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.Size = New System.Drawing.Size(252, 98)
        Me.lblCopyRight.TabIndex = 4
        Me.lblCopyRight.Text = "Copyright C2019 Evsanor Education Inc., Anytown, ST. All rights reserv" & _
    "ed"
        Me.lblCopyRight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(322, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(285, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHJW
        '
        Me.lblHJW.BackColor = System.Drawing.Color.Transparent
        Me.lblHJW.Font = New System.Drawing.Font("Georgia", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHJW.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.lblHJW.Location = New System.Drawing.Point(331, 28)
        Me.lblHJW.Name = "lblHJW"
        Me.lblHJW.Size = New System.Drawing.Size(252, 31)
        Me.lblHJW.TabIndex = 1
        Me.lblHJW.Text = "Jalmetec J. Welrano"
        Me.lblHJW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Font = New System.Drawing.Font("Georgia", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(36, 28)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(287, 93)
        Me.lblText.TabIndex = 0
        Me.lblText.Text = "For use with any Operations Management, Quantitative Methods or Management Science" & _
    " textbook"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDSsoftware
        '
        Me.lblDSsoftware.BackColor = System.Drawing.Color.Transparent
        Me.lblDSsoftware.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDSsoftware.ForeColor = System.Drawing.Color.Black
        Me.lblDSsoftware.Location = New System.Drawing.Point(322, 28)
        Me.lblDSsoftware.Name = "lblDSsoftware"
        Me.lblDSsoftware.Size = New System.Drawing.Size(271, 102)
        Me.lblDSsoftware.TabIndex = 2
        Me.lblDSsoftware.Text = "support@pomqm.example"
        Me.lblDSsoftware.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.ForeColor = System.Drawing.Color.White
        Me.CheckBox1.Location = New System.Drawing.Point(29, 392)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(133, 17)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "Do not show at startup"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(537, 385)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(131, 24)
        Me.ButtonClose.TabIndex = 2
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        Me.ButtonClose.Visible = False
        '
        'LabelTutorial
        '
        Me.LabelTutorial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTutorial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelTutorial.Location = New System.Drawing.Point(29, 347)
        Me.LabelTutorial.Name = "LabelTutorial"
        Me.LabelTutorial.Size = New System.Drawing.Size(639, 35)
        Me.LabelTutorial.TabIndex = 3
        Me.LabelTutorial.Text = "Please note that there are video tutorials available under the HELP menu."
        Me.LabelTutorial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTutorial.Visible = False
        '
        'hSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(696, 353)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelTutorial)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "hSplash"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents lblCopyRight As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDSsoftware As System.Windows.Forms.Label
    Friend WithEvents lblHJW As System.Windows.Forms.Label
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents lblversion As System.Windows.Forms.Label
    Friend WithEvents lblProgname As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents LabelTutorial As System.Windows.Forms.Label
    Friend WithEvents lblMyLab As System.Windows.Forms.Label
End Class
