<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivation))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblexpired = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txttrialfirm = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txttrialname = New System.Windows.Forms.TextBox()
        Me.lbldaysleft = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btncontinuetrial = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtemailaddress = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtauthorizationcode = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtserialnumber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtactivationcode = New System.Windows.Forms.TextBox()
        Me.txtregisteredtoname = New System.Windows.Forms.TextBox()
        Me.btnactivatenow = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(155, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Synergy Tools"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(431, 64)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label5.Location = New System.Drawing.Point(139, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(164, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Example Vendor Inc."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(84, 233)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(297, 15)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "To purchase your activation serial number please visit"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(159, 251)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(153, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "www.examplevendor.example"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.btnexit)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtauthorizationcode)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtserialnumber)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtactivationcode)
        Me.Panel1.Controls.Add(Me.txtregisteredtoname)
        Me.Panel1.Controls.Add(Me.btnactivatenow)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(437, 486)
        Me.Panel1.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(107, 274)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(263, 31)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "If you already have a Registration Name and Serial Number enter them in the boxes " & _
    "below."
        Me.Label14.UseCompatibleTextRendering = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(38, 409)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 13)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "(Auto Generated)"
        '
        'btnexit
        '
        Me.btnexit.Location = New System.Drawing.Point(339, 455)
        Me.btnexit.Name = "btnexit"
        Me.btnexit.Size = New System.Drawing.Size(95, 23)
        Me.btnexit.TabIndex = 20
        Me.btnexit.Text = "Exit"
        Me.btnexit.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblexpired)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txttrialfirm)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txttrialname)
        Me.GroupBox2.Controls.Add(Me.lbldaysleft)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.btncontinuetrial)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtemailaddress)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(431, 139)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "7 Day Trial Mode"
        '
        'lblexpired
        '
        Me.lblexpired.AutoSize = True
        Me.lblexpired.ForeColor = System.Drawing.Color.Orange
        Me.lblexpired.Location = New System.Drawing.Point(177, 106)
        Me.lblexpired.Name = "lblexpired"
        Me.lblexpired.Size = New System.Drawing.Size(42, 13)
        Me.lblexpired.TabIndex = 26
        Me.lblexpired.Text = "Expired"
        Me.lblexpired.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(37, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Firm"
        '
        'txttrialfirm
        '
        Me.txttrialfirm.BackColor = System.Drawing.SystemColors.Window
        Me.txttrialfirm.Location = New System.Drawing.Point(146, 49)
        Me.txttrialfirm.Name = "txttrialfirm"
        Me.txttrialfirm.Size = New System.Drawing.Size(241, 20)
        Me.txttrialfirm.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(37, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Name"
        '
        'txttrialname
        '
        Me.txttrialname.BackColor = System.Drawing.SystemColors.Window
        Me.txttrialname.Location = New System.Drawing.Point(146, 24)
        Me.txttrialname.Name = "txttrialname"
        Me.txttrialname.Size = New System.Drawing.Size(241, 20)
        Me.txttrialname.TabIndex = 0
        '
        'lbldaysleft
        '
        Me.lbldaysleft.AutoSize = True
        Me.lbldaysleft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbldaysleft.Location = New System.Drawing.Point(146, 105)
        Me.lbldaysleft.Name = "lbldaysleft"
        Me.lbldaysleft.Size = New System.Drawing.Size(15, 15)
        Me.lbldaysleft.TabIndex = 21
        Me.lbldaysleft.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(37, 105)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Days Left"
        '
        'btncontinuetrial
        '
        Me.btncontinuetrial.Enabled = False
        Me.btncontinuetrial.Location = New System.Drawing.Point(293, 101)
        Me.btncontinuetrial.Name = "btncontinuetrial"
        Me.btncontinuetrial.Size = New System.Drawing.Size(95, 23)
        Me.btncontinuetrial.TabIndex = 3
        Me.btncontinuetrial.Text = "Continue Trial"
        Me.btncontinuetrial.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(37, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Email Address"
        '
        'txtemailaddress
        '
        Me.txtemailaddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtemailaddress.Location = New System.Drawing.Point(146, 75)
        Me.txtemailaddress.Name = "txtemailaddress"
        Me.txtemailaddress.Size = New System.Drawing.Size(241, 20)
        Me.txtemailaddress.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(38, 372)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Authorization Code"
        '
        'txtauthorizationcode
        '
        Me.txtauthorizationcode.Enabled = False
        Me.txtauthorizationcode.Location = New System.Drawing.Point(149, 368)
        Me.txtauthorizationcode.Name = "txtauthorizationcode"
        Me.txtauthorizationcode.ReadOnly = True
        Me.txtauthorizationcode.Size = New System.Drawing.Size(241, 20)
        Me.txtauthorizationcode.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(38, 349)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Serial Number"
        '
        'txtserialnumber
        '
        Me.txtserialnumber.Location = New System.Drawing.Point(149, 345)
        Me.txtserialnumber.Name = "txtserialnumber"
        Me.txtserialnumber.Size = New System.Drawing.Size(241, 20)
        Me.txtserialnumber.TabIndex = 1
        Me.txtserialnumber.Text = "{Enter your purhased Serial Number Here!}"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(38, 396)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Activation Code"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 325)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Registered To Name"
        '
        'txtactivationcode
        '
        Me.txtactivationcode.BackColor = System.Drawing.Color.Lavender
        Me.txtactivationcode.Location = New System.Drawing.Point(149, 393)
        Me.txtactivationcode.Name = "txtactivationcode"
        Me.txtactivationcode.Size = New System.Drawing.Size(241, 20)
        Me.txtactivationcode.TabIndex = 3
        '
        'txtregisteredtoname
        '
        Me.txtregisteredtoname.Location = New System.Drawing.Point(149, 322)
        Me.txtregisteredtoname.Name = "txtregisteredtoname"
        Me.txtregisteredtoname.Size = New System.Drawing.Size(241, 20)
        Me.txtregisteredtoname.TabIndex = 0
        Me.txtregisteredtoname.Text = "{Enter Your Registered To Name Here!}"
        '
        'btnactivatenow
        '
        Me.btnactivatenow.Location = New System.Drawing.Point(296, 419)
        Me.btnactivatenow.Name = "btnactivatenow"
        Me.btnactivatenow.Size = New System.Drawing.Size(95, 23)
        Me.btnactivatenow.TabIndex = 4
        Me.btnactivatenow.Text = "Activate Now"
        Me.btnactivatenow.UseVisualStyleBackColor = True
        '
        'frmActivation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(461, 510)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmActivation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Synergy Tools"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtactivationcode As System.Windows.Forms.TextBox
    Friend WithEvents txtregisteredtoname As System.Windows.Forms.TextBox
    Friend WithEvents btnactivatenow As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtserialnumber As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtauthorizationcode As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtemailaddress As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbldaysleft As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btncontinuetrial As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txttrialfirm As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txttrialname As System.Windows.Forms.TextBox
    Friend WithEvents lblexpired As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
