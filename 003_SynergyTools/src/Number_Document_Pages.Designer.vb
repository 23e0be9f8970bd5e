<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Number_Document_Pages
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Number_Document_Pages))
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnapply = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.txtprefix = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtstartingnumber = New System.Windows.Forms.TextBox
        Me.txtsuffix = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblpreview = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbfonts = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblbold = New System.Windows.Forms.Label
        Me.lblitalic = New System.Windows.Forms.Label
        Me.lblunderline = New System.Windows.Forms.Label
        Me.cmborientation = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbalignment = New System.Windows.Forms.ComboBox
        Me.MargVert = New System.Windows.Forms.NumericUpDown
        Me.MargHorz = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.pbProcessingDocument = New System.Windows.Forms.ProgressBar
        Me.lblprocessingdocument = New System.Windows.Forms.Label
        Me.cmbfontsize = New System.Windows.Forms.ComboBox
        CType(Me.MargVert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MargHorz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(291, 137)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Prefix"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnapply
        '
        Me.btnapply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnapply.Location = New System.Drawing.Point(491, 231)
        Me.btnapply.Name = "btnapply"
        Me.btnapply.Size = New System.Drawing.Size(75, 20)
        Me.btnapply.TabIndex = 1
        Me.btnapply.Text = "Apply"
        '
        'btncancel
        '
        Me.btncancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(575, 231)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 20)
        Me.btncancel.TabIndex = 2
        Me.btncancel.Text = "Close"
        '
        'txtprefix
        '
        Me.txtprefix.Location = New System.Drawing.Point(331, 135)
        Me.txtprefix.Name = "txtprefix"
        Me.txtprefix.Size = New System.Drawing.Size(330, 20)
        Me.txtprefix.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(269, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Starting #"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtstartingnumber
        '
        Me.txtstartingnumber.Location = New System.Drawing.Point(331, 163)
        Me.txtstartingnumber.Name = "txtstartingnumber"
        Me.txtstartingnumber.Size = New System.Drawing.Size(100, 20)
        Me.txtstartingnumber.TabIndex = 5
        Me.txtstartingnumber.Text = "1"
        '
        'txtsuffix
        '
        Me.txtsuffix.Location = New System.Drawing.Point(331, 191)
        Me.txtsuffix.Name = "txtsuffix"
        Me.txtsuffix.Size = New System.Drawing.Size(330, 20)
        Me.txtsuffix.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(291, 194)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Suffix"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblpreview
        '
        Me.lblpreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblpreview.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpreview.Location = New System.Drawing.Point(6, 23)
        Me.lblpreview.Name = "lblpreview"
        Me.lblpreview.Size = New System.Drawing.Size(244, 81)
        Me.lblpreview.TabIndex = 9
        Me.lblpreview.Text = "1"
        Me.lblpreview.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Preview"
        '
        'cmbfonts
        '
        Me.cmbfonts.Location = New System.Drawing.Point(49, 139)
        Me.cmbfonts.Name = "cmbfonts"
        Me.cmbfonts.Size = New System.Drawing.Size(191, 21)
        Me.cmbfonts.TabIndex = 11
        Me.cmbfonts.Text = "Times New Roman"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(15, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 15)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Font"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(15, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 15)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Size"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblbold
        '
        Me.lblbold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblbold.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbold.Location = New System.Drawing.Point(149, 169)
        Me.lblbold.Name = "lblbold"
        Me.lblbold.Size = New System.Drawing.Size(20, 23)
        Me.lblbold.TabIndex = 15
        Me.lblbold.Text = "B"
        '
        'lblitalic
        '
        Me.lblitalic.Font = New System.Drawing.Font("Times New Roman", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblitalic.Location = New System.Drawing.Point(171, 169)
        Me.lblitalic.Name = "lblitalic"
        Me.lblitalic.Size = New System.Drawing.Size(20, 23)
        Me.lblitalic.TabIndex = 16
        Me.lblitalic.Text = "I"
        '
        'lblunderline
        '
        Me.lblunderline.Font = New System.Drawing.Font("Times New Roman", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblunderline.Location = New System.Drawing.Point(192, 169)
        Me.lblunderline.Name = "lblunderline"
        Me.lblunderline.Size = New System.Drawing.Size(20, 23)
        Me.lblunderline.TabIndex = 17
        Me.lblunderline.Text = "U"
        '
        'cmborientation
        '
        Me.cmborientation.Items.AddRange(New Object() {"Bottom", "Top"})
        Me.cmborientation.Location = New System.Drawing.Point(329, 46)
        Me.cmborientation.Name = "cmborientation"
        Me.cmborientation.Size = New System.Drawing.Size(77, 21)
        Me.cmborientation.TabIndex = 18
        Me.cmborientation.Text = "Bottom"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(262, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 15)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Orientation"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(262, 79)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 15)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Alignment"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbalignment
        '
        Me.cmbalignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cmbalignment.Location = New System.Drawing.Point(329, 76)
        Me.cmbalignment.Name = "cmbalignment"
        Me.cmbalignment.Size = New System.Drawing.Size(77, 21)
        Me.cmbalignment.TabIndex = 20
        Me.cmbalignment.Text = "Right"
        '
        'MargVert
        '
        Me.MargVert.DecimalPlaces = 1
        Me.MargVert.Location = New System.Drawing.Point(413, 47)
        Me.MargVert.Name = "MargVert"
        Me.MargVert.Size = New System.Drawing.Size(76, 20)
        Me.MargVert.TabIndex = 22
        Me.MargVert.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'MargHorz
        '
        Me.MargHorz.DecimalPlaces = 1
        Me.MargHorz.Location = New System.Drawing.Point(413, 76)
        Me.MargHorz.Name = "MargHorz"
        Me.MargHorz.Size = New System.Drawing.Size(76, 20)
        Me.MargHorz.TabIndex = 23
        Me.MargHorz.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(411, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 15)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Margin - Inches"
        '
        'pbProcessingDocument
        '
        Me.pbProcessingDocument.Location = New System.Drawing.Point(13, 237)
        Me.pbProcessingDocument.Name = "pbProcessingDocument"
        Me.pbProcessingDocument.Size = New System.Drawing.Size(236, 17)
        Me.pbProcessingDocument.TabIndex = 25
        Me.pbProcessingDocument.Visible = False
        '
        'lblprocessingdocument
        '
        Me.lblprocessingdocument.Location = New System.Drawing.Point(20, 220)
        Me.lblprocessingdocument.Name = "lblprocessingdocument"
        Me.lblprocessingdocument.Size = New System.Drawing.Size(132, 15)
        Me.lblprocessingdocument.TabIndex = 26
        Me.lblprocessingdocument.Text = "Processing Document ..."
        Me.lblprocessingdocument.Visible = False
        '
        'cmbfontsize
        '
        Me.cmbfontsize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.cmbfontsize.Location = New System.Drawing.Point(49, 167)
        Me.cmbfontsize.Name = "cmbfontsize"
        Me.cmbfontsize.Size = New System.Drawing.Size(77, 21)
        Me.cmbfontsize.TabIndex = 29
        Me.cmbfontsize.Text = "16"
        '
        'Number_Document_Pages
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(678, 263)
        Me.Controls.Add(Me.cmbfontsize)
        Me.Controls.Add(Me.lblprocessingdocument)
        Me.Controls.Add(Me.pbProcessingDocument)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.MargHorz)
        Me.Controls.Add(Me.MargVert)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbalignment)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmborientation)
        Me.Controls.Add(Me.lblunderline)
        Me.Controls.Add(Me.lblitalic)
        Me.Controls.Add(Me.lblbold)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbfonts)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtsuffix)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtstartingnumber)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtprefix)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnapply)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblpreview)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Number_Document_Pages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Number Pdf Pages"
        CType(Me.MargVert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MargHorz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnapply As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents txtprefix As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtstartingnumber As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblpreview As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbfonts As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblbold As System.Windows.Forms.Label
    Friend WithEvents lblitalic As System.Windows.Forms.Label
    Friend WithEvents lblunderline As System.Windows.Forms.Label
    Friend WithEvents cmborientation As System.Windows.Forms.ComboBox
    Friend WithEvents cmbalignment As System.Windows.Forms.ComboBox
    Friend WithEvents txtsuffix As System.Windows.Forms.TextBox
    Friend WithEvents pbProcessingDocument As System.Windows.Forms.ProgressBar
    Friend WithEvents lblprocessingdocument As System.Windows.Forms.Label
    Friend WithEvents MargVert As System.Windows.Forms.NumericUpDown
    Friend WithEvents MargHorz As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbfontsize As System.Windows.Forms.ComboBox
End Class
