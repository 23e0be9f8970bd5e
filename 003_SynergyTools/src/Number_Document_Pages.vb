' Stamps a running page number on every page of the PDF named by StrFilePathNameToNumber, and
' previews the prefix, number, suffix, style and placement on a label before applying. The preview
' label is the shared state. The font, style toggle labels, size and alignment controls all feed
' lblpreview, and NumberPDF reads its size, style and TextAlign back to size and place the text on
' each page. Apply runs the whole numbering inside its own click handler, and the page loop yields
' to the message queue so that a second click on the same button can stop it. The last choices are
' written to the registry and reloaded on the next open.
Imports O2S.Components

Public Class Number_Document_Pages
#Region "Variables"
    ''' <summary>
    ''' Set by the caller before Apply; its last three or four characters decide which branch
    ''' btnapply_Click takes.
    ''' </summary>
    Public StrFilePathNameToNumber As String
    ''' <summary>
    ''' True once LoadSettings has found a saved font or SaveSettings has run; NumberPDF uses it to
    ''' choose between UpdateSettings and SaveSettings.
    ''' </summary>
    Private BolSettingsExist As Boolean
    ''' <summary>
    ''' True while numbering runs; a click on the Apply button, then captioned Cancel, clears it,
    ''' and the page loop checks it after each page.
    ''' </summary>
    Private BolProcessing As Boolean

#End Region

    Private Sub Number_Document_Pages_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If fnumberpdfpages Is Nothing = False Then fnumberpdfpages = Nothing
    End Sub

    Private Sub Number_Document_Pages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The preview font is built from whatever text the font box holds before the list is
        ' filled; LoadSettings may replace it afterwards.
        lblpreview.Font = SetFont(cmbfonts.Text, 16, "Bold")
        LoadFonts()
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Style names are the words Bold, Italic and Underline joined in that order, as
    ''' SelectedFontChanged and SaveSettings build them. Any other string, including an empty one or
    ''' "ItalicBold", gives Regular.
    ''' </summary>
    Private Function SetFont(ByVal StrName As String, ByVal IntSize As Integer, ByVal StrStyle As String) As Font
        Select Case StrStyle
            Case "Bold" : Return New Font(StrName, IntSize, Drawing.FontStyle.Bold)
            Case "BoldItalic" : Return New Font(StrName, IntSize, Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic)
            Case "BoldUnderline" : Return New Font(StrName, IntSize, Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline)
            Case "BoldItalicUnderline" : Return New Font(StrName, IntSize, Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline)
            Case "Italic" : Return New Font(StrName, IntSize, Drawing.FontStyle.Italic)
            Case "ItalicUnderline" : Return New Font(StrName, IntSize, Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline)
            Case "Underline" : Return New Font(StrName, IntSize, Drawing.FontStyle.Underline)
            Case Else : Return New Font(StrName, IntSize, Drawing.FontStyle.Regular)
        End Select
    End Function

    Private Sub LoadFonts()
        Dim Fcollect As New System.Drawing.Text.InstalledFontCollection()
        Dim i As Int32
        For i = 0 To Fcollect.Families.Length - 1
            cmbfonts.Items.Add(Fcollect.Families(i).Name)
        Next
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub Number_Document_Pages_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub

    ''' <summary>
    ''' The three labels act as toggle buttons: a single border means on and no border means off.
    ''' SelectedFontChanged and SaveSettings read those borders rather than any separate flag.
    ''' </summary>
    Private Sub lblbold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblbold.Click, lblitalic.Click, lblunderline.Click
        Dim lblbutton As System.Windows.Forms.Label = sender
        If lblbutton.BorderStyle = Windows.Forms.BorderStyle.None Then
            lblbutton.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        Else
            lblbutton.BorderStyle = Windows.Forms.BorderStyle.None
        End If
        SelectedFontChanged()
    End Sub

    Private Sub SetOrientationAlignment()
        ' For example, "Bottom" and "Right" give "BottomRight"; a pair not listed, such as a blank
        ' box, leaves the preview alignment as it was.
        Dim StrCombined As String = cmborientation.Text & cmbalignment.Text
        Select Case StrCombined
            Case "TopLeft" : lblpreview.TextAlign = Drawing.ContentAlignment.TopLeft
            Case "TopCenter" : lblpreview.TextAlign = Drawing.ContentAlignment.TopCenter
            Case "TopRight" : lblpreview.TextAlign = Drawing.ContentAlignment.TopRight
            Case "BottomLeft" : lblpreview.TextAlign = Drawing.ContentAlignment.BottomLeft
            Case "BottomCenter" : lblpreview.TextAlign = Drawing.ContentAlignment.BottomCenter
            Case "BottomRight" : lblpreview.TextAlign = Drawing.ContentAlignment.BottomRight
        End Select
    End Sub

    Private Sub cmborientation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmborientation.SelectedIndexChanged
        SetOrientationAlignment()
    End Sub

    Private Sub cmbalignment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbalignment.SelectedIndexChanged
        SetOrientationAlignment()
    End Sub

    Private Sub cmbfonts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbfonts.SelectedIndexChanged
        SelectedFontChanged()
    End Sub

    Private Sub SelectedFontChanged()
        Dim strstyle As String = ""
        If lblbold.BorderStyle = Windows.Forms.BorderStyle.FixedSingle Then strstyle = strstyle & "Bold"
        If lblitalic.BorderStyle = Windows.Forms.BorderStyle.FixedSingle Then strstyle = strstyle & "Italic"
        If lblunderline.BorderStyle = Windows.Forms.BorderStyle.FixedSingle Then strstyle = strstyle & "Underline"

        ' Val gives 0 for empty or non-numeric size text, and Font rejects a size of 0, so the
        ' preview then keeps its current size.
        Dim IntSize As Integer = CInt(Val(cmbfontsize.Text))
        If IntSize < 1 Then IntSize = CInt(lblpreview.Font.Size)
        lblpreview.Font = SetFont(cmbfonts.Text, IntSize, strstyle)
    End Sub


    Private Sub txtstartingnumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtstartingnumber.TextChanged, txtprefix.TextChanged, txtsuffix.TextChanged

        ' The preview shows only the starting number; NumberPDF counts up from it on the later
        ' pages.
        lblpreview.Text = txtprefix.Text & txtstartingnumber.Text & txtsuffix.Text
    End Sub

    Private Sub btnapply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnapply.Click
        lblprocessingdocument.Visible = True
        pbProcessingDocument.Visible = True

        ' One button both starts and stops. NumberPDF runs inside this handler with the caption
        ' set to Cancel, and its DoEvents call lets the next click re-enter here and take the Else
        ' branch.
        If btnapply.Text = "Apply" Then
            btnapply.Text = "Cancel"
            BolProcessing = True
            btncancel.Enabled = False
            ' The extension test ignores case, and only the pdf branch calls NumberPDF.
            If Strings.Right(StrFilePathNameToNumber, 3).ToLower() = "tif" Or Strings.Right(StrFilePathNameToNumber, 4).ToLower() = "tiff" Then ' number image()
            ElseIf Strings.Right(StrFilePathNameToNumber, 3).ToLower() = "pdf" Then ' number pdf
                NumberPDF(StrFilePathNameToNumber)
            End If
        Else
            ' Reached by a click during processing: clearing BolProcessing ends the page loop
            ' after the current page. NumberPDF still saves the pages numbered so far, but it does
            ' not close the form.
            btnapply.Text = "Apply"
            BolProcessing = False
            btncancel.Enabled = True
            lblprocessingdocument.Visible = False
            pbProcessingDocument.Visible = False

        End If
    End Sub
    Private Sub NumberPDF(ByVal StrTheFile As String)
        lblprocessingdocument.Visible = True
        Me.Refresh()
        pbProcessingDocument.Value = 1
        ' The file is opened from this path and written back over it at the end.
        Dim ThePDF As New PDF4NET.PDFDocument(StrTheFile)

        ' The text is always drawn in Helvetica. Only the point size and the bold, italic and
        ' underline flags come from the preview; the family picked in cmbfonts changes the preview
        ' only.
        Dim TheFont As New PDF4NET.Graphics.PDFFont(PDF4NET.Graphics.FontFace.Helvetica, Me.lblpreview.Font.SizeInPoints())
        TheFont.Bold = Me.lblpreview.Font.Bold
        TheFont.Italic = Me.lblpreview.Font.Italic
        TheFont.Underline = Me.lblpreview.Font.Underline

        Dim decHorzMarg As Decimal = MargHorz.Value
        Dim decVertMarg As Decimal = MargVert.Value

        Dim StrTheText As String
        Dim dblNumber As Double
        Dim iTextWidth, iTextHeight, xPos, yPos, iPageWidth, iPageHeight As Integer
        Dim iHorzMarg, iVertMarg As Integer
        'determine the starting position based on orientation and alignment

        iPageWidth = ThePDF.PageWidth
        iPageHeight = ThePDF.PageHeight
        pbProcessingDocument.Maximum = ThePDF.Pages.Count
        Dim IntPage As Integer
        For IntPage = 1 To ThePDF.Pages.Count
            pbProcessingDocument.Value = IntPage
            ' Margins are scaled as if the page were 8.5 by 11 units. With a page width of 612 and
            ' a margin of 0.5, the result is 612 / 8.5 * 0.5 = 36. The page size is read once from
            ' the document, not per page.
            iHorzMarg = ((iPageWidth / 8.5) * decHorzMarg)
            iVertMarg = ((iPageHeight / 11) * decVertMarg)

            If Trim(txtstartingnumber.Text) = "" Then
                StrTheText = ""
            Else
                ' Val reads the leading numeric part, so a start of "5" on page 3 gives 5 + 3 - 1
                ' = 7. Because the result is a Double, a start of "1.5" numbers the pages 1.5, 2.5
                ' and so on.
                dblNumber = Val(txtstartingnumber.Text) + IntPage - 1
                StrTheText = dblNumber.ToString()
            End If
            StrTheText = txtprefix.Text & StrTheText & txtsuffix.Text

            iTextWidth = TheFont.MeasureString(StrTheText)
            ' The text height is approximated from the x-height, in thousandths of the font size,
            ' times the preview size. An x-height of 500 at size 12 gives 6. Only the Bottom
            ' placements use it.
            iTextHeight = (TheFont.Metrics.XHeight / 1000 * Me.lblpreview.Font.Size)

            ' y counts down from the top, since the Top cases place text at the margin itself. The
            ' Center cases ignore the horizontal margin: a 612-wide page with 40-wide text gives x
            ' = 286. A Bottom case on a 792-high page, with text height 6 and margin 36, gives y =
            ' 750.
            Select Case Me.lblpreview.TextAlign
                Case Drawing.ContentAlignment.TopLeft
                    xPos = iHorzMarg
                    yPos = iVertMarg

                Case Drawing.ContentAlignment.TopCenter
                    xPos = CInt((iPageWidth - iTextWidth) / 2)
                    yPos = iVertMarg

                Case Drawing.ContentAlignment.TopRight
                    xPos = iPageWidth - iTextWidth - iHorzMarg
                    yPos = iVertMarg

                Case Drawing.ContentAlignment.BottomLeft
                    xPos = iHorzMarg
                    yPos = iPageHeight - iTextHeight - iVertMarg

                Case Drawing.ContentAlignment.BottomCenter
                    xPos = CInt((iPageWidth - iTextWidth) / 2)
                    yPos = iPageHeight - iTextHeight - iVertMarg

                Case Drawing.ContentAlignment.BottomRight
                    xPos = iPageWidth - iTextWidth - iHorzMarg
                    yPos = iPageHeight - iTextHeight - iVertMarg

            End Select

            Dim TextColor As New PDF4NET.Graphics.PDFColor(0, 0, 0)
            ThePDF.Pages(IntPage - 1).Canvas.DrawText(StrTheText, TheFont, New PDF4NET.Graphics.PDFPen(TextColor, 1), New PDF4NET.Graphics.PDFBrush(TextColor), xPos, yPos)
            Application.DoEvents()
            ' The flag is checked after the page is drawn, so a cancel keeps the current page's
            ' number.
            If BolProcessing = False Then Exit For
        Next

        Try
            ' The save runs after a cancel as well. A failed save shows its message, and the
            ' settings are still written afterwards.
            ThePDF.SaveToFile(StrTheFile)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Both paths write the same values.
        If BolSettingsExist = True Then
            UpdateSettings()
        Else
            SaveSettings()
        End If

        ' The form closes itself only when the run finished without a cancel.
        If BolProcessing = True Then Me.Close()


    End Sub
    Private Sub cmbfontsize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbfontsize.SelectedIndexChanged
        SelectedFontChanged()
    End Sub

    ''' <summary>
    ''' The choices are kept under HKCU SOFTWARE\SYNERGY\Tools\ beside the program's other settings;
    ''' the starting number is not kept.
    ''' </summary>
    Private Sub LoadSettings()
        Dim StrKey As String = "SOFTWARE\SYNERGY\Tools\"
        Dim StrFont As String = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesFont")
        ' No saved font is taken to mean nothing was saved. The controls keep their designer
        ' values, and BolSettingsExist stays False.
        If StrFont = "" Then Exit Sub
        cmbfonts.Text = StrFont
        cmbfontsize.Text = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesFontSize")
        Dim StrStyle As String = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesFontStyle")
        lblbold.BorderStyle = If(StrStyle.Contains("Bold"), Windows.Forms.BorderStyle.FixedSingle, Windows.Forms.BorderStyle.None)
        lblitalic.BorderStyle = If(StrStyle.Contains("Italic"), Windows.Forms.BorderStyle.FixedSingle, Windows.Forms.BorderStyle.None)
        lblunderline.BorderStyle = If(StrStyle.Contains("Underline"), Windows.Forms.BorderStyle.FixedSingle, Windows.Forms.BorderStyle.None)
        cmborientation.Text = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesOrientation")
        cmbalignment.Text = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesAlignment")
        txtprefix.Text = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesPrefix")
        txtsuffix.Text = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesSuffix")
        MargHorz.Value = CDec(Val(RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesMarginHorz")))
        MargVert.Value = CDec(Val(RegValue(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesMarginVert")))
        ' Both preview updates are called directly, so the label reflects all the loaded values
        ' together.
        SelectedFontChanged()
        SetOrientationAlignment()
        BolSettingsExist = True
    End Sub
    Private Sub SaveSettings()
        Dim StrKey As String = "SOFTWARE\SYNERGY\Tools\"
        Dim StrStyle As String = ""
        If lblbold.BorderStyle = Windows.Forms.BorderStyle.FixedSingle Then StrStyle = StrStyle & "Bold"
        If lblitalic.BorderStyle = Windows.Forms.BorderStyle.FixedSingle Then StrStyle = StrStyle & "Italic"
        If lblunderline.BorderStyle = Windows.Forms.BorderStyle.FixedSingle Then StrStyle = StrStyle & "Underline"
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesFont", cmbfonts.Text)
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesFontSize", cmbfontsize.Text)
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesFontStyle", StrStyle)
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesOrientation", cmborientation.Text)
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesAlignment", cmbalignment.Text)
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesPrefix", txtprefix.Text)
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesSuffix", txtsuffix.Text)
        ' Str puts a leading space before a non-negative value, and Val skips it when LoadSettings
        ' reads the value back.
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesMarginHorz", Str(MargHorz.Value))
        WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, StrKey, "NumberPagesMarginVert", Str(MargVert.Value))
        BolSettingsExist = True
    End Sub
    Private Sub UpdateSettings()
        ' The values are written over in place, so an update is the same write.
        SaveSettings()
    End Sub
End Class
