<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class scans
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(scans))
        Me.ToolBar1 = New TD.SandBar.ToolBar()
        Me.btnselectscan = New TD.SandBar.ButtonItem()
        Me.btnclose = New TD.SandBar.ButtonItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.fileviewdocs = New LogicNP.FileViewControl.FileView(Me.components)
        Me.AxCoPDFXCview1 = New AxPDFXCviewAxLib.AxCoPDFXCview()
        Me.tmrdelaypreview = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.AxCoPDFXCview1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.FlipLastItem = True
        Me.ToolBar1.Guid = New System.Guid("1535bf27-39ca-4a7c-8f69-ee500ee341b4")
        Me.ToolBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.btnselectscan, Me.btnclose})
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.Size = New System.Drawing.Size(1273, 24)
        Me.ToolBar1.TabIndex = 3
        Me.ToolBar1.Text = ""
        '
        'btnselectscan
        '
        Me.btnselectscan.Icon = CType(resources.GetObject("btnselectscan.Icon"), System.Drawing.Icon)
        Me.btnselectscan.Text = "Select Scan for Paste"
        '
        'btnclose
        '
        Me.btnclose.Text = "Close"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.fileviewdocs)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.AxCoPDFXCview1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1273, 606)
        Me.SplitContainer1.SplitterDistance = 405
        Me.SplitContainer1.TabIndex = 5
        '
        'fileviewdocs
        '
        Me.fileviewdocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fileviewdocs.Location = New System.Drawing.Point(0, 0)
        Me.fileviewdocs.Name = "fileviewdocs"
        Me.fileviewdocs.Size = New System.Drawing.Size(405, 606)
        Me.fileviewdocs.TabIndex = 6
        Me.fileviewdocs.Text = "FileView1"
        Me.fileviewdocs.ViewStyle = LogicNP.FileViewControl.ViewStyles.Detailed
        '
        'AxCoPDFXCview1
        '
        Me.AxCoPDFXCview1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxCoPDFXCview1.Enabled = True
        Me.AxCoPDFXCview1.Location = New System.Drawing.Point(0, 0)
        Me.AxCoPDFXCview1.Name = "AxCoPDFXCview1"
        Me.AxCoPDFXCview1.OcxState = CType(resources.GetObject("AxCoPDFXCview1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxCoPDFXCview1.Size = New System.Drawing.Size(864, 606)
        Me.AxCoPDFXCview1.TabIndex = 18
        '
        'tmrdelaypreview
        '
        Me.tmrdelaypreview.Interval = 10000
        '
        'scans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1273, 630)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "scans"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scans"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.AxCoPDFXCview1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolBar1 As TD.SandBar.ToolBar
    Friend WithEvents btnselectscan As TD.SandBar.ButtonItem
    Friend WithEvents btnclose As TD.SandBar.ButtonItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents fileviewdocs As LogicNP.FileViewControl.FileView
    Friend WithEvents tmrdelaypreview As System.Windows.Forms.Timer
    Friend WithEvents AxCoPDFXCview1 As AxPDFXCviewAxLib.AxCoPDFXCview
End Class
