''' <summary>
''' Reports OCR progress as a status message. SetCallback clears MaxLevel and registers
''' ProgressCallback with the OCR engine for a document. The start stage then stores the highest
''' level, and each processing stage turns the current level into a page number, a step name and a
''' percentage, written to StrStatusMessage.
''' </summary>
Module Callback

    ' callback function type
    Public Delegate Function ProgressCallbackDelegate(ByVal nState As Integer, ByVal nLevel As Integer, ByVal Param As Integer) As Integer

    Private MaxLevel As Integer

    ''' <summary>
    ''' Rounds down: CInt rounds to nearest, so 1.5 becomes 2, and since 2 - 1.5 &gt; 0 the result
    ''' is 1.
    ''' </summary>
    Public Function SRound(ByRef Real As Double) As Integer
        Dim Integ As Integer

        Integ = CInt(Real)
        If (Integ - Real > 0) Then
            SRound = Integ - 1
        Else
            SRound = Integ
        End If
    End Function

    Private Function ProgressCallback(ByVal nState As Integer, ByVal nLevel As Integer, ByVal Param As Integer) As Integer
        Dim ck_status As Integer
        Dim Perc As Double, PageNo As Integer, nStep As Integer
        Dim PageStage As String

        ck_status = 1
        On Error Resume Next

        PageStage = ""

        Select Case (nState)
            Case PXO_CallbackStage.PXOClb_Start
                MaxLevel = nLevel
            Case PXO_CallbackStage.PXOClb_Processing
                Perc = 0
                ' Until the start stage sets MaxLevel, Perc stays 0 rather than dividing by zero.
                If (MaxLevel > 0) Then
                    Perc = nLevel / MaxLevel
                End If
                ' Each page spans four levels; level 6 gives (6 - 1) / 4 = 1.25, so page 1, and 6
                ' Mod 4 = 2, Auto-rotating.
                PageNo = SRound((nLevel - 1) / 4)
                nStep = (nLevel Mod 4)
                Select Case (nStep)
                    Case 1
                        PageStage = "Rasterizing" & vbTab
                    Case 2
                        PageStage = "Auto-rotating"
                    Case 3
                        PageStage = "Running OCR"
                    ' A remainder of 0 marks the fourth level of a page.
                    Case 0
                        PageStage = "Placing Image"
                End Select
                StrStatusMessage = StrSingleDocumentToOCR + " Page " + CStr(PageNo) + " " + PageStage + " " + FormatPercent(Perc, 2)
        End Select

        ' The status is always 1.
        ProgressCallback = ck_status
    End Function

    Public Sub SetCallback(ByRef doc As Integer)
        ' Clears the previous document's maximum before a new start stage sets it.
        MaxLevel = 0
        OCR_SetCallback(doc, AddressOf ProgressCallback, 0)
    End Sub

End Module
