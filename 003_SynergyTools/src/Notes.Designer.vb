<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class notes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(notes))
        Me.txtnewnote = New System.Windows.Forms.TextBox()
        Me.txtpreviousnotes = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btneditpreviousnotes = New System.Windows.Forms.Button()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.btnpostnewnote = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtnewnote
        '
        Me.txtnewnote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtnewnote.Location = New System.Drawing.Point(13, 24)
        Me.txtnewnote.Multiline = True
        Me.txtnewnote.Name = "txtnewnote"
        Me.txtnewnote.Size = New System.Drawing.Size(608, 98)
        Me.txtnewnote.TabIndex = 0
        '
        'txtpreviousnotes
        '
        Me.txtpreviousnotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtpreviousnotes.Location = New System.Drawing.Point(13, 164)
        Me.txtpreviousnotes.Multiline = True
        Me.txtpreviousnotes.Name = "txtpreviousnotes"
        Me.txtpreviousnotes.ReadOnly = True
        Me.txtpreviousnotes.Size = New System.Drawing.Size(608, 341)
        Me.txtpreviousnotes.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "New Note"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Previous Notes"
        '
        'btneditpreviousnotes
        '
        Me.btneditpreviousnotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btneditpreviousnotes.Location = New System.Drawing.Point(13, 511)
        Me.btneditpreviousnotes.Name = "btneditpreviousnotes"
        Me.btneditpreviousnotes.Size = New System.Drawing.Size(130, 22)
        Me.btneditpreviousnotes.TabIndex = 4
        Me.btneditpreviousnotes.Text = "Edit Previous Notes"
        Me.btneditpreviousnotes.UseVisualStyleBackColor = True
        '
        'btnclose
        '
        Me.btnclose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnclose.Location = New System.Drawing.Point(558, 511)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(63, 22)
        Me.btnclose.TabIndex = 5
        Me.btnclose.Text = "Close"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'btnpostnewnote
        '
        Me.btnpostnewnote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnpostnewnote.Location = New System.Drawing.Point(491, 128)
        Me.btnpostnewnote.Name = "btnpostnewnote"
        Me.btnpostnewnote.Size = New System.Drawing.Size(130, 22)
        Me.btnpostnewnote.TabIndex = 6
        Me.btnpostnewnote.Text = "Post New Note"
        Me.btnpostnewnote.UseVisualStyleBackColor = True
        '
        'notes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(633, 535)
        Me.Controls.Add(Me.btnpostnewnote)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.btneditpreviousnotes)
        Me.Controls.Add(Me.txtpreviousnotes)
        Me.Controls.Add(Me.txtnewnote)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "notes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtnewnote As System.Windows.Forms.TextBox
    Friend WithEvents txtpreviousnotes As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btneditpreviousnotes As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents btnpostnewnote As System.Windows.Forms.Button
End Class
