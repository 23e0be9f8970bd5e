Module Callback

    ''''''//// callback function type
    Public Delegate Function SampleCallbackDelegate(ByVal nState As Integer, ByVal nLevel As Integer, ByVal Param As Integer) As Integer

    Private MaxLevel As Integer

    ''' <summary>
    ''' Floors Real: CInt rounds to nearest, so step back one when it rounded up. 2.75 gives 3,
    ''' minus 1 is 2.
    ''' </summary>
    Public Function SRound(ByRef Real As Double) As Integer
        Dim Integ As Integer

        Integ = CInt(Real)
        If (CDbl(Integ) - Real > 0) Then
            SRound = Integ - 1
        Else
            SRound = Integ
        End If
    End Function

    Private Function SampleCallback(ByVal nState As Integer, ByVal nLevel As Integer, ByVal Param As Integer) As Integer
        Dim ck_status As Integer
        Dim Perc As Double, PageNo As Integer, nStep As Integer
        Dim PageStage As String

        ck_status = 1
        On Error Resume Next

        PageStage = ""

        Select Case (nState)
            Case 1
                MaxLevel = nLevel
            Case 2
                Perc = 0
                ' Until state 1 sets MaxLevel, Perc stays 0 rather than dividing by zero.
                If (MaxLevel > 0) Then
                    Perc = CDbl(nLevel) / CDbl(MaxLevel)
                End If
                ' Four levels per page, zero-based. nLevel 6 gives SRound(1.25) = 1, step 2.
                PageNo = SRound(CDbl(nLevel - 1) / CDbl(4))
                ' Mod 4 yields 0 for a page's fourth level.
                nStep = (nLevel Mod 4)
                Select Case (nStep)
                    Case 1
                        PageStage = "Rasterizing" & vbTab
                    Case 2
                        PageStage = "Auto-rotating"
                    Case 3
                        PageStage = "Running OCR"
                    Case 0
                        PageStage = "Placing Image"
                End Select
                StrStatusMessage = StrSingleDocumentToOCR + " Page " + CStr(PageNo) + " " + PageStage + " " + FormatPercent(Perc, 2)
        End Select

        SampleCallback = ck_status
    End Function

    Public Sub SetCallback(ByRef doc As Integer)
        Dim res As Integer

        ' Clears the previous document's total.
        MaxLevel = 0
        res = OCR_SetCallback(doc, AddressOf SampleCallback, 0)
    End Sub

End Module
