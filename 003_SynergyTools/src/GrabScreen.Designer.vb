<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrabScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GrabScreen))
        Me.pnlframe = New System.Windows.Forms.Panel()
        Me.btncapture = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'pnlframe
        '
        Me.pnlframe.BackColor = System.Drawing.Color.Fuchsia
        Me.pnlframe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlframe.Location = New System.Drawing.Point(0, 0)
        Me.pnlframe.Name = "pnlframe"
        Me.pnlframe.Size = New System.Drawing.Size(300, 97)
        Me.pnlframe.TabIndex = 0
        '
        'btncapture
        '
        Me.btncapture.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btncapture.Location = New System.Drawing.Point(0, 97)
        Me.btncapture.Name = "btncapture"
        Me.btncapture.Size = New System.Drawing.Size(300, 23)
        Me.btncapture.TabIndex = 1
        Me.btncapture.Text = "Capture"
        Me.btncapture.UseVisualStyleBackColor = True
        '
        'GrabScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(300, 120)
        Me.Controls.Add(Me.pnlframe)
        Me.Controls.Add(Me.btncapture)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GrabScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Move and size the frame over your signature"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlframe As System.Windows.Forms.Panel
    Friend WithEvents btncapture As System.Windows.Forms.Button
End Class
