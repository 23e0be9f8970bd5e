' Stands in for DebenuPDFLibraryLite1114.PDFLibrary, the Debenu Quick PDF Library Lite component
' the OCR service uses to count pages and check PDFs (LoadFromFile, PageCount, HasFontResources,
' SecurityInfo). The work is done over the PDFsharp package (6.2.4).
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports PdfSharp.Pdf.IO

Namespace DebenuPDFLibraryLite1114

    ''' <summary>
    ''' One loaded PDF at a time. LoadFromFile returns 1 when the file was read and 0 when it was
    ''' not; the other members throw InvalidOperationException while no document is loaded.
    ''' </summary>
    Public Class PDFLibrary

        Private _doc As PdfSharp.Pdf.PdfDocument
        Private _encrypted As Boolean
        Private _permitExtract As Boolean

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads the PDF, opening it with the password when it is encrypted ("" is the empty user
        ''' password most restricted files have). Returns 1 on success, 0 when the file is missing,
        ''' is no PDF, or needs a password that was not given.
        ''' </summary>
        Public Function LoadFromFile(ByVal FileName As String, ByVal Password As String) As Integer
            _doc = Nothing
            _encrypted = False
            _permitExtract = True
            Try
                Dim data As Byte() = File.ReadAllBytes(FileName)
                Dim doc As PdfSharp.Pdf.PdfDocument
                If String.IsNullOrEmpty(Password) Then
                    doc = PdfReader.Open(New MemoryStream(data), PdfDocumentOpenMode.Import)
                Else
                    doc = PdfReader.Open(New MemoryStream(data), Password, PdfDocumentOpenMode.Import)
                End If
                ReadSecurity(doc)
                _doc = doc
                Return 1
            Catch ex As Exception
                _doc = Nothing
                Return 0
            End Try
        End Function

        ''' <summary>Number of pages of the loaded document.</summary>
        Public Function PageCount() As Integer
            Return Loaded().PageCount
        End Function

        ''' <summary>
        ''' 1 when any page has fonts among its resources (directly or in a form it draws), 0 when
        ''' no page has any, as with a scan made only of images.
        ''' </summary>
        Public Function HasFontResources() As Integer
            Dim doc As PdfSharp.Pdf.PdfDocument = Loaded()
            Dim seen As New HashSet(Of PdfSharp.Pdf.PdfDictionary)
            For i As Integer = 0 To doc.PageCount - 1
                Dim resources As PdfSharp.Pdf.PdfDictionary = doc.Pages(i).Elements.GetDictionary("/Resources")
                If ResourcesHaveFonts(resources, seen) Then Return 1
            Next
            Return 0
        End Function

        ''' <summary>
        ''' The document's security, item by item; 0 always means "no restriction":
        ''' item 0 (editing the content): 0 when the document is not encrypted, 1 when it is (its
        ''' content cannot be changed without the owner password);
        ''' item 4 (extracting the content): 0 when copying and extracting text and graphics is
        ''' allowed, 5 when the document's permissions forbid it (permission bit 5 cleared).
        ''' Other items are not provided and throw ArgumentOutOfRangeException.
        ''' </summary>
        Public Function SecurityInfo(ByVal SecurityItem As Integer) As Integer
            Loaded()
            Select Case SecurityItem
                Case 0
                    Return If(_encrypted, 1, 0)
                Case 4
                    Return If(_permitExtract, 0, 5)
                Case Else
                    Throw New ArgumentOutOfRangeException("SecurityItem", "Security item " & SecurityItem & " is not provided here; items 0 and 4 are.")
            End Select
        End Function

        Private Function Loaded() As PdfSharp.Pdf.PdfDocument
            If _doc Is Nothing Then Throw New InvalidOperationException("No document is loaded.")
            Return _doc
        End Function

        ''' <summary>
        ''' Reads whether the file is encrypted (its /Encrypt dictionary, which PDFsharp keeps as the
        ''' document's security handler, names a /Filter) and its extract permission (bit 5 of /P).
        ''' </summary>
        Private Sub ReadSecurity(ByVal doc As PdfSharp.Pdf.PdfDocument)
            Dim handler As PdfSharp.Pdf.PdfDictionary = doc.SecurityHandler
            _encrypted = handler IsNot Nothing AndAlso handler.Elements.ContainsKey("/Filter")
            _permitExtract = True
            If _encrypted AndAlso handler.Elements.ContainsKey("/P") Then
                _permitExtract = (handler.Elements.GetInteger("/P") And &H10) <> 0
            End If
        End Sub

        Private Shared Function ResourcesHaveFonts(ByVal resources As PdfSharp.Pdf.PdfDictionary, ByVal seen As HashSet(Of PdfSharp.Pdf.PdfDictionary)) As Boolean
            If resources Is Nothing OrElse Not seen.Add(resources) Then Return False
            Dim fonts As PdfSharp.Pdf.PdfDictionary = resources.Elements.GetDictionary("/Font")
            If fonts IsNot Nothing AndAlso fonts.Elements.Count > 0 Then Return True
            Dim xobjects As PdfSharp.Pdf.PdfDictionary = resources.Elements.GetDictionary("/XObject")
            If xobjects Is Nothing Then Return False
            For Each key As String In xobjects.Elements.Keys
                Dim xobject As PdfSharp.Pdf.PdfDictionary = xobjects.Elements.GetDictionary(key)
                If xobject Is Nothing Then Continue For
                If xobject.Elements.GetName("/Subtype") <> "/Form" Then Continue For
                If ResourcesHaveFonts(xobject.Elements.GetDictionary("/Resources"), seen) Then Return True
            Next
            Return False
        End Function
    End Class

End Namespace
