<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class postquicknote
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(postquicknote))
        Me.ToolBar1 = New TD.SandBar.ToolBar()
        Me.btnsavenote = New TD.SandBar.ButtonItem()
        Me.btncancel = New TD.SandBar.ButtonItem()
        Me.fileviewdocs = New LogicNP.FileViewControl.FileView(Me.components)
        Me.txtpreviousnotes = New System.Windows.Forms.TextBox()
        Me.txtnewnote = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.FlipLastItem = True
        Me.ToolBar1.Guid = New System.Guid("5654513d-22ee-4251-9008-f7d8fee0f05c")
        Me.ToolBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.btnsavenote, Me.btncancel})
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.Size = New System.Drawing.Size(618, 24)
        Me.ToolBar1.TabIndex = 0
        Me.ToolBar1.Text = "ToolBar1"
        '
        'btnsavenote
        '
        Me.btnsavenote.Icon = CType(resources.GetObject("btnsavenote.Icon"), System.Drawing.Icon)
        Me.btnsavenote.Text = "Save Note"
        '
        'btncancel
        '
        Me.btncancel.Text = "Cancel"
        '
        'fileviewdocs
        '
        Me.fileviewdocs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fileviewdocs.Location = New System.Drawing.Point(3, 46)
        Me.fileviewdocs.Name = "fileviewdocs"
        Me.fileviewdocs.Size = New System.Drawing.Size(608, 244)
        Me.fileviewdocs.TabIndex = 2
        Me.fileviewdocs.Text = "FileView1"
        Me.fileviewdocs.ViewStyle = LogicNP.FileViewControl.ViewStyles.Details
        '
        'txtpreviousnotes
        '
        Me.txtpreviousnotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtpreviousnotes.Location = New System.Drawing.Point(3, 431)
        Me.txtpreviousnotes.Multiline = True
        Me.txtpreviousnotes.Name = "txtpreviousnotes"
        Me.txtpreviousnotes.ReadOnly = True
        Me.txtpreviousnotes.Size = New System.Drawing.Size(608, 102)
        Me.txtpreviousnotes.TabIndex = 5
        '
        'txtnewnote
        '
        Me.txtnewnote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtnewnote.Location = New System.Drawing.Point(3, 312)
        Me.txtnewnote.Multiline = True
        Me.txtnewnote.Name = "txtnewnote"
        Me.txtnewnote.ReadOnly = True
        Me.txtnewnote.Size = New System.Drawing.Size(608, 98)
        Me.txtnewnote.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 296)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "New Note"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 415)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Previous Notes"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(20, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(228, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Browse to client folder to save note to."
        '
        'postquicknote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(618, 539)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtpreviousnotes)
        Me.Controls.Add(Me.txtnewnote)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.fileviewdocs)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "postquicknote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Synergy Tools Save Note"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolBar1 As TD.SandBar.ToolBar
    Friend WithEvents btnsavenote As TD.SandBar.ButtonItem
    Friend WithEvents fileviewdocs As LogicNP.FileViewControl.FileView
    Friend WithEvents btncancel As TD.SandBar.ButtonItem
    Friend WithEvents txtpreviousnotes As System.Windows.Forms.TextBox
    Friend WithEvents txtnewnote As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
