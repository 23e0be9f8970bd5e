<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class synergytoolsmain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(synergytoolsmain))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScansPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetupSignatureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegisterPDFScanViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SynergyToolsPlusLicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewPanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnlineHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBar1 = New TD.SandBar.ToolBar()
        Me.btnhome = New TD.SandBar.ButtonItem()
        Me.btnup = New TD.SandBar.ButtonItem()
        Me.btnconverttopdf = New TD.SandBar.ButtonItem()
        Me.btnmergeaspdf = New TD.SandBar.ButtonItem()
        Me.btnnumberpdfpages = New TD.SandBar.ButtonItem()
        Me.btnemaildocument = New TD.SandBar.ButtonItem()
        Me.btnemaildocumentlink = New TD.SandBar.ButtonItem()
        Me.btnnewversion = New TD.SandBar.ButtonItem()
        Me.btndocdate = New TD.SandBar.ButtonItem()
        Me.btncopyfilepath = New TD.SandBar.ButtonItem()
        Me.btncopyfolderpath = New TD.SandBar.ButtonItem()
        Me.btnsynergysignature = New TD.SandBar.ButtonItem()
        Me.btnexplorer = New TD.SandBar.ButtonItem()
        Me.btncompare = New TD.SandBar.ButtonItem()
        Me.btnscans = New TD.SandBar.ButtonItem()
        Me.btnnotes = New TD.SandBar.ButtonItem()
        Me.btnscanpaste = New TD.SandBar.ButtonItem()
        Me.tmrrefreshview = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.fileviewdocs = New LogicNP.FileViewControl.FileView(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tmrdelaypreview = New System.Windows.Forms.Timer(Me.components)
        Me.bgwPreviewDocument = New System.ComponentModel.BackgroundWorker()
        Me.tmrdelayclearstatus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrdelayselectfileview = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIconMain = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmicon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmexit = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxWebBrowser1 = New AxSHDocVw.AxWebBrowser()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmicon.SuspendLayout()
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 611)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1421, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Synergy Tools Note"
        Me.NotifyIcon1.Visible = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1421, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneralSettingsToolStripMenuItem, Me.DefaultPathToolStripMenuItem, Me.ScansPathToolStripMenuItem, Me.ToolStripMenuItem4, Me.SetupSignatureToolStripMenuItem, Me.ToolStripMenuItem3, Me.RegisterPDFScanViewerToolStripMenuItem, Me.ToolStripMenuItem5, Me.SynergyToolsPlusLicenseToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SettingsToolStripMenuItem.Text = "&Settings"
        '
        'GeneralSettingsToolStripMenuItem
        '
        Me.GeneralSettingsToolStripMenuItem.Name = "GeneralSettingsToolStripMenuItem"
        Me.GeneralSettingsToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.GeneralSettingsToolStripMenuItem.Text = "General Settings"
        '
        'DefaultPathToolStripMenuItem
        '
        Me.DefaultPathToolStripMenuItem.Name = "DefaultPathToolStripMenuItem"
        Me.DefaultPathToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.DefaultPathToolStripMenuItem.Text = "Default &Path"
        '
        'ScansPathToolStripMenuItem
        '
        Me.ScansPathToolStripMenuItem.Name = "ScansPathToolStripMenuItem"
        Me.ScansPathToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ScansPathToolStripMenuItem.Text = "Scans Path"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(212, 6)
        '
        'SetupSignatureToolStripMenuItem
        '
        Me.SetupSignatureToolStripMenuItem.Name = "SetupSignatureToolStripMenuItem"
        Me.SetupSignatureToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.SetupSignatureToolStripMenuItem.Text = "Setup &Signature"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(212, 6)
        '
        'RegisterPDFScanViewerToolStripMenuItem
        '
        Me.RegisterPDFScanViewerToolStripMenuItem.Name = "RegisterPDFScanViewerToolStripMenuItem"
        Me.RegisterPDFScanViewerToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.RegisterPDFScanViewerToolStripMenuItem.Text = "Register PDF Scan Viewer"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(212, 6)
        '
        'SynergyToolsPlusLicenseToolStripMenuItem
        '
        Me.SynergyToolsPlusLicenseToolStripMenuItem.Name = "SynergyToolsPlusLicenseToolStripMenuItem"
        Me.SynergyToolsPlusLicenseToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.SynergyToolsPlusLicenseToolStripMenuItem.Text = "Synergy Tools Plus License"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreviewPanelToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'PreviewPanelToolStripMenuItem
        '
        Me.PreviewPanelToolStripMenuItem.CheckOnClick = True
        Me.PreviewPanelToolStripMenuItem.Name = "PreviewPanelToolStripMenuItem"
        Me.PreviewPanelToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.PreviewPanelToolStripMenuItem.Text = "Preview Panel"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineHelpToolStripMenuItem, Me.ToolStripMenuItem2, Me.CheckForUpdateToolStripMenuItem, Me.ToolStripMenuItem1, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'OnlineHelpToolStripMenuItem
        '
        Me.OnlineHelpToolStripMenuItem.Name = "OnlineHelpToolStripMenuItem"
        Me.OnlineHelpToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.OnlineHelpToolStripMenuItem.Text = "Online Help"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(191, 6)
        '
        'CheckForUpdateToolStripMenuItem
        '
        Me.CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
        Me.CheckForUpdateToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.CheckForUpdateToolStripMenuItem.Text = "&Check for New Version"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(191, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.AboutToolStripMenuItem.Text = "&Version"
        '
        'ToolBar1
        '
        Me.ToolBar1.Guid = New System.Guid("15e5cef2-e355-4a6e-934f-ffe73657062f")
        Me.ToolBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.btnhome, Me.btnup, Me.btnconverttopdf, Me.btnmergeaspdf, Me.btnnumberpdfpages, Me.btnemaildocument, Me.btnemaildocumentlink, Me.btnnewversion, Me.btndocdate, Me.btncopyfilepath, Me.btncopyfolderpath, Me.btnsynergysignature, Me.btnexplorer, Me.btncompare, Me.btnscans, Me.btnnotes, Me.btnscanpaste})
        Me.ToolBar1.Location = New System.Drawing.Point(0, 24)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.Overflow = CType(2, TD.SandBar.ToolBarOverflow)
        Me.ToolBar1.Size = New System.Drawing.Size(1421, 24)
        Me.ToolBar1.TabIndex = 4
        Me.ToolBar1.Text = ""
        '
        'btnhome
        '
        Me.btnhome.Icon = CType(resources.GetObject("btnhome.Icon"), System.Drawing.Icon)
        Me.btnhome.ToolTipText = "Go to home folder"
        '
        'btnup
        '
        Me.btnup.Icon = CType(resources.GetObject("btnup.Icon"), System.Drawing.Icon)
        Me.btnup.ToolTipText = "Move up a folder"
        '
        'btnconverttopdf
        '
        Me.btnconverttopdf.Icon = CType(resources.GetObject("btnconverttopdf.Icon"), System.Drawing.Icon)
        Me.btnconverttopdf.Text = "Convert to PDF"
        Me.btnconverttopdf.ToolTipText = "Convert each selected document into individual pdfs"
        '
        'btnmergeaspdf
        '
        Me.btnmergeaspdf.Icon = CType(resources.GetObject("btnmergeaspdf.Icon"), System.Drawing.Icon)
        Me.btnmergeaspdf.Text = "Merge as PDF"
        Me.btnmergeaspdf.ToolTipText = "Combine each selected document into one pdf"
        '
        'btnnumberpdfpages
        '
        Me.btnnumberpdfpages.Icon = CType(resources.GetObject("btnnumberpdfpages.Icon"), System.Drawing.Icon)
        Me.btnnumberpdfpages.Text = "Number Pdf Pages"
        Me.btnnumberpdfpages.ToolTipText = "Stamp page numbers and titles on pages"
        '
        'btnemaildocument
        '
        Me.btnemaildocument.Icon = CType(resources.GetObject("btnemaildocument.Icon"), System.Drawing.Icon)
        Me.btnemaildocument.Text = "Email Document"
        Me.btnemaildocument.ToolTipText = "Send an email with selected documents attached"
        '
        'btnemaildocumentlink
        '
        Me.btnemaildocumentlink.Icon = CType(resources.GetObject("btnemaildocumentlink.Icon"), System.Drawing.Icon)
        Me.btnemaildocumentlink.Text = "Email Document Link"
        Me.btnemaildocumentlink.ToolTipText = "Send email with a link to the document in the body of the email.  Recipient must have access to file path."
        '
        'btnnewversion
        '
        Me.btnnewversion.Icon = CType(resources.GetObject("btnnewversion.Icon"), System.Drawing.Icon)
        Me.btnnewversion.Text = "New Version"
        Me.btnnewversion.ToolTipText = "Make a copy of selected document and name it"
        '
        'btndocdate
        '
        Me.btndocdate.Icon = CType(resources.GetObject("btndocdate.Icon"), System.Drawing.Icon)
        Me.btndocdate.Text = "Doc Date"
        Me.btndocdate.ToolTipText = "Rename document with the created date in front"
        '
        'btncopyfilepath
        '
        Me.btncopyfilepath.Icon = CType(resources.GetObject("btncopyfilepath.Icon"), System.Drawing.Icon)
        Me.btncopyfilepath.Text = "Copy File Path"
        Me.btncopyfilepath.ToolTipText = "Copy the path of the selected file to the clipboard"
        '
        'btncopyfolderpath
        '
        Me.btncopyfolderpath.Icon = CType(resources.GetObject("btncopyfolderpath.Icon"), System.Drawing.Icon)
        Me.btncopyfolderpath.Text = "Copy Folder Path"
        Me.btncopyfolderpath.ToolTipText = "Copy the path of the current folder to the clipboard"
        '
        'btnsynergysignature
        '
        Me.btnsynergysignature.Icon = CType(resources.GetObject("btnsynergysignature.Icon"), System.Drawing.Icon)
        Me.btnsynergysignature.Text = "Synergy Signature"
        Me.btnsynergysignature.ToolTipText = "Copy your signature to the clipboard so you can paste it to a document"
        '
        'btnexplorer
        '
        Me.btnexplorer.Icon = CType(resources.GetObject("btnexplorer.Icon"), System.Drawing.Icon)
        Me.btnexplorer.Text = "Explorer"
        Me.btnexplorer.ToolTipText = "Open windows explorer to access the file system"
        '
        'btncompare
        '
        Me.btncompare.Icon = CType(resources.GetObject("btncompare.Icon"), System.Drawing.Icon)
        Me.btncompare.Text = "Compare"
        Me.btncompare.Visible = False
        '
        'btnscans
        '
        Me.btnscans.Icon = CType(resources.GetObject("btnscans.Icon"), System.Drawing.Icon)
        Me.btnscans.Text = "Scans"
        Me.btnscans.Visible = False
        '
        'btnnotes
        '
        Me.btnnotes.Icon = CType(resources.GetObject("btnnotes.Icon"), System.Drawing.Icon)
        Me.btnnotes.Text = "Notes"
        Me.btnnotes.Visible = False
        '
        'btnscanpaste
        '
        Me.btnscanpaste.Icon = CType(resources.GetObject("btnscanpaste.Icon"), System.Drawing.Icon)
        Me.btnscanpaste.Text = "Scan Paste"
        Me.btnscanpaste.Visible = False
        '
        'tmrrefreshview
        '
        Me.tmrrefreshview.Interval = 1000
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 48)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.fileviewdocs)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.AxWebBrowser1)
        Me.SplitContainer1.Panel2Collapsed = True
        Me.SplitContainer1.Size = New System.Drawing.Size(1421, 563)
        Me.SplitContainer1.SplitterDistance = 644
        Me.SplitContainer1.TabIndex = 5
        '
        'fileviewdocs
        '
        Me.fileviewdocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fileviewdocs.Location = New System.Drawing.Point(0, 0)
        Me.fileviewdocs.Name = "fileviewdocs"
        Me.fileviewdocs.Size = New System.Drawing.Size(1421, 563)
        Me.fileviewdocs.TabIndex = 1
        Me.fileviewdocs.Text = "FileView1"
        Me.fileviewdocs.ViewStyle = CType(1, LogicNP.FileViewControl.ViewStyles)
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(384, 236)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(133, 37)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'tmrdelaypreview
        '
        Me.tmrdelaypreview.Interval = 10000
        '
        'tmrdelayclearstatus
        '
        Me.tmrdelayclearstatus.Interval = 5000
        '
        'tmrdelayselectfileview
        '
        Me.tmrdelayselectfileview.Interval = 1000
        '
        'NotifyIconMain
        '
        Me.NotifyIconMain.ContextMenuStrip = Me.cmicon
        Me.NotifyIconMain.Icon = CType(resources.GetObject("NotifyIconMain.Icon"), System.Drawing.Icon)
        Me.NotifyIconMain.Text = "Synergy Tools"
        Me.NotifyIconMain.Visible = True
        '
        'cmicon
        '
        Me.cmicon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.cmexit})
        Me.cmicon.Name = "cmicon"
        Me.cmicon.Size = New System.Drawing.Size(104, 48)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'cmexit
        '
        Me.cmexit.Name = "cmexit"
        Me.cmexit.Size = New System.Drawing.Size(103, 22)
        Me.cmexit.Text = "E&xit"
        '
        'AxWebBrowser1
        '
        Me.AxWebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxWebBrowser1.Enabled = True
        Me.AxWebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.AxWebBrowser1.OcxState = CType(resources.GetObject("AxWebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWebBrowser1.Size = New System.Drawing.Size(96, 100)
        Me.AxWebBrowser1.TabIndex = 1
        '
        'synergytoolsmain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1421, 633)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "synergytoolsmain"
        Me.Opacity = 0.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Synergy Tools"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmicon.ResumeLayout(False)
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBar1 As TD.SandBar.ToolBar
    Friend WithEvents btnconverttopdf As TD.SandBar.ButtonItem
    Friend WithEvents btnmergeaspdf As TD.SandBar.ButtonItem
    Friend WithEvents btnnumberpdfpages As TD.SandBar.ButtonItem
    Friend WithEvents btnemaildocument As TD.SandBar.ButtonItem
    Friend WithEvents btnemaildocumentlink As TD.SandBar.ButtonItem
    Friend WithEvents btnnewversion As TD.SandBar.ButtonItem
    Friend WithEvents btncopyfilepath As TD.SandBar.ButtonItem
    Friend WithEvents btncopyfolderpath As TD.SandBar.ButtonItem
    Friend WithEvents btnsynergysignature As TD.SandBar.ButtonItem
    Friend WithEvents btnexplorer As TD.SandBar.ButtonItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btndocdate As TD.SandBar.ButtonItem
    Friend WithEvents tmrrefreshview As System.Windows.Forms.Timer
    Friend WithEvents btnhome As TD.SandBar.ButtonItem
    Friend WithEvents btnup As TD.SandBar.ButtonItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents fileviewdocs As LogicNP.FileViewControl.FileView
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewPanelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxWebBrowser1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupSignatureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tmrdelaypreview As System.Windows.Forms.Timer
    Friend WithEvents bgwPreviewDocument As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrdelayclearstatus As System.Windows.Forms.Timer
    Friend WithEvents CheckForUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrdelayselectfileview As System.Windows.Forms.Timer
    Friend WithEvents OnlineHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ScansPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnnotes As TD.SandBar.ButtonItem
    Friend WithEvents btncompare As TD.SandBar.ButtonItem
    Friend WithEvents btnscans As TD.SandBar.ButtonItem
    Friend WithEvents btnscanpaste As TD.SandBar.ButtonItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SynergyToolsPlusLicenseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifyIconMain As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmicon As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmexit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeneralSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterPDFScanViewerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
End Class
