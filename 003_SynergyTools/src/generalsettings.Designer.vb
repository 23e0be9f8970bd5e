<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class generalsettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(generalsettings))
        Me.lbldefaultpath = New System.Windows.Forms.Label()
        Me.txtdefaultpath = New System.Windows.Forms.TextBox()
        Me.btndefaultpath = New System.Windows.Forms.Button()
        Me.lblscanspath = New System.Windows.Forms.Label()
        Me.txtscanspath = New System.Windows.Forms.TextBox()
        Me.btnscanspath = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbldefaultpath
        '
        Me.lbldefaultpath.AutoSize = True
        Me.lbldefaultpath.Location = New System.Drawing.Point(10, 15)
        Me.lbldefaultpath.Name = "lbldefaultpath"
        Me.lbldefaultpath.Size = New System.Drawing.Size(66, 13)
        Me.lbldefaultpath.TabIndex = 0
        Me.lbldefaultpath.Text = "Default Path"
        '
        'txtdefaultpath
        '
        Me.txtdefaultpath.Location = New System.Drawing.Point(84, 12)
        Me.txtdefaultpath.Name = "txtdefaultpath"
        Me.txtdefaultpath.Size = New System.Drawing.Size(581, 20)
        Me.txtdefaultpath.TabIndex = 1
        '
        'btndefaultpath
        '
        Me.btndefaultpath.Location = New System.Drawing.Point(671, 10)
        Me.btndefaultpath.Name = "btndefaultpath"
        Me.btndefaultpath.Size = New System.Drawing.Size(31, 23)
        Me.btndefaultpath.TabIndex = 2
        Me.btndefaultpath.Text = "..."
        Me.btndefaultpath.UseVisualStyleBackColor = True
        '
        'lblscanspath
        '
        Me.lblscanspath.AutoSize = True
        Me.lblscanspath.Location = New System.Drawing.Point(10, 45)
        Me.lblscanspath.Name = "lblscanspath"
        Me.lblscanspath.Size = New System.Drawing.Size(62, 13)
        Me.lblscanspath.TabIndex = 3
        Me.lblscanspath.Text = "Scans Path"
        '
        'txtscanspath
        '
        Me.txtscanspath.Location = New System.Drawing.Point(84, 42)
        Me.txtscanspath.Name = "txtscanspath"
        Me.txtscanspath.Size = New System.Drawing.Size(581, 20)
        Me.txtscanspath.TabIndex = 4
        '
        'btnscanspath
        '
        Me.btnscanspath.Location = New System.Drawing.Point(671, 40)
        Me.btnscanspath.Name = "btnscanspath"
        Me.btnscanspath.Size = New System.Drawing.Size(31, 23)
        Me.btnscanspath.TabIndex = 5
        Me.btnscanspath.Text = "..."
        Me.btnscanspath.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.Location = New System.Drawing.Point(627, 81)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 7
        Me.btncancel.Text = "Cancel"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(546, 81)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 6
        Me.btnok.Text = "Ok"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'generalsettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(718, 115)
        Me.Controls.Add(Me.lbldefaultpath)
        Me.Controls.Add(Me.txtdefaultpath)
        Me.Controls.Add(Me.btndefaultpath)
        Me.Controls.Add(Me.lblscanspath)
        Me.Controls.Add(Me.txtscanspath)
        Me.Controls.Add(Me.btnscanspath)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "generalsettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "General Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbldefaultpath As System.Windows.Forms.Label
    Friend WithEvents txtdefaultpath As System.Windows.Forms.TextBox
    Friend WithEvents btndefaultpath As System.Windows.Forms.Button
    Friend WithEvents lblscanspath As System.Windows.Forms.Label
    Friend WithEvents txtscanspath As System.Windows.Forms.TextBox
    Friend WithEvents btnscanspath As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
End Class
