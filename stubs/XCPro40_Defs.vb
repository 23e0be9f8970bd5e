' Stands in for XCPro40_Defs, the declarations of the PDF-XChange Pro library (PXCp_Init,
' PXCp_ReadDocumentW, PXCp_PlaceContents, PXCp_WriteDocumentW, PXCp_Delete and their two
' enumerations) that the OCR service uses to lay the original page images over the OCR engine's
' searchable text. The work is done over the PDFsharp package (6.2.4). This file is compiled into
' the service, not the stubs project, because it takes the service's PXCp_ContentPlaceInfo.
' Results follow the library's rule: 0 or above is success, below 0 (sign bit set) is failure.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf.IO

Module XCPro40_Defs

    Public Enum PXCp_CreationDisposition
        ''' <summary>Write the file, replacing one that is there.</summary>
        PXCp_CreationDisposition_Overwrite = 0
    End Enum

    <Flags>
    Public Enum PXCp_WriteFlags
        ''' <summary>Asks for compressed content streams; they are written plain here (see PXCp_ReadDocumentW).</summary>
        PXCp_WriteFlags_UseCompression = 1
    End Enum

    Private Const PXCP_OK As Integer = 0
    Private Const PXCP_ERR_HANDLE As Integer = -1
    Private Const PXCP_ERR_READ As Integer = -2
    Private Const PXCP_ERR_NODOC As Integer = -3
    Private Const PXCP_ERR_PAGE As Integer = -4
    Private Const PXCP_ERR_PLACE As Integer = -5
    Private Const PXCP_ERR_WRITE As Integer = -6
    Private Const PXCP_ERR_ARG As Integer = -7

    ''' <summary>One handle's document: the bytes read, the document opened for changes, and the
    ''' source forms drawn onto it (kept open until the document is written or deleted).</summary>
    Private Class PXCpDocument
        Public Data As Byte()
        Public Doc As PdfSharp.Pdf.PdfDocument
        Public ReadOnly Forms As New List(Of XPdfForm)

        Public Sub Release()
            For Each f As XPdfForm In Forms
                Try
                    f.Dispose()
                Catch
                End Try
            Next
            Forms.Clear()
            If Doc IsNot Nothing Then
                Try
                    Doc.Dispose()
                Catch
                End Try
                Doc = Nothing
            End If
            Data = Nothing
        End Sub
    End Class

    Private ReadOnly Documents As New Dictionary(Of Integer, PXCpDocument)
    Private ReadOnly DocumentsLock As New Object()
    Private NextHandle As Integer = 0

    Private Function Lookup(ByVal hDoc As Integer) As PXCpDocument
        Dim entry As PXCpDocument = Nothing
        SyncLock DocumentsLock
            Documents.TryGetValue(hDoc, entry)
        End SyncLock
        Return entry
    End Function

    ''' <summary>Makes a new, empty document and gives back its handle. No licence is checked here.</summary>
    Public Function PXCp_Init(ByRef hDoc As Integer, ByVal Key As String, ByVal DevCode As String) As Integer
        SyncLock DocumentsLock
            NextHandle += 1
            Documents(NextHandle) = New PXCpDocument()
            hDoc = NextHandle
        End SyncLock
        Return PXCP_OK
    End Function

    ''' <summary>Reads the PDF file into the handle's document (the file is not kept open).</summary>
    Public Function PXCp_ReadDocumentW(ByVal hDoc As Integer, ByVal pwFileName As String, ByVal Flags As Integer) As Integer
        Dim entry As PXCpDocument = Lookup(hDoc)
        If entry Is Nothing Then Return PXCP_ERR_HANDLE
        Try
            Dim data As Byte() = File.ReadAllBytes(pwFileName)
            Dim doc As PdfSharp.Pdf.PdfDocument = PdfReader.Open(New MemoryStream(data), PdfDocumentOpenMode.Modify)
            ' PDFsharp's Flate streams come out cut short under Mono, so new streams stay plain.
            doc.Options.NoCompression = True
            doc.Options.CompressContentStreams = False
            entry.Release()
            entry.Data = data
            entry.Doc = doc
            Return PXCP_OK
        Catch ex As Exception
            Return PXCP_ERR_READ
        End Try
    End Function

    ''' <summary>
    ''' Draws pages of the source document over pages of the destination document, on top of what
    ''' they show already (so text under them stays in the file and can still be found).
    ''' The native call took an array of Count entries; a managed ByRef reaches only its first
    ''' element, so entry i (0 to Count - 1) is taken as DestPage = first.DestPage + i and
    ''' SrcPage = first.SrcPage + i, which is what the service's array holds (page i to page i).
    ''' Pages are numbered from 0. Each source page, as a viewer shows it (its /Rotate applied), is
    ''' scaled to fit the destination page as shown, keeping its proportions, and centred on it,
    ''' whatever the Alignment. The source is drawn as it was read from its file. Returns 0, or
    ''' below 0 for a bad handle, an unread document, a page out of range or a drawing failure.
    ''' </summary>
    Public Function PXCp_PlaceContents(ByVal hDestDoc As Integer, ByVal hSrcDoc As Integer, ByVal Count As Integer, ByRef PlaceInfo As PXCp_ContentPlaceInfo, ByVal Flags As Integer) As Integer
        Dim dest As PXCpDocument = Lookup(hDestDoc)
        Dim src As PXCpDocument = Lookup(hSrcDoc)
        If dest Is Nothing OrElse src Is Nothing Then Return PXCP_ERR_HANDLE
        If dest.Doc Is Nothing OrElse src.Data Is Nothing Then Return PXCP_ERR_NODOC
        If Count < 0 Then Return PXCP_ERR_ARG
        If Count = 0 Then Return PXCP_OK

        ' The source pages' rotations, and a copy of the source with them taken out: PDFsharp's
        ' XPdfForm would turn a rotated page itself, so it is drawn upright and turned here.
        Dim srcRotations As New List(Of Integer)
        Dim formData As Byte()
        Try
            Using copy As PdfSharp.Pdf.PdfDocument = PdfReader.Open(New MemoryStream(src.Data), PdfDocumentOpenMode.Modify)
                Dim anyRotated As Boolean = False
                For Each page As PdfSharp.Pdf.PdfPage In copy.Pages
                    Dim r As Integer = O2S.Components.PDF4NET.PageGeometry.Rotation(page)
                    srcRotations.Add(r)
                    If r <> 0 Then anyRotated = True
                    page.Elements.SetInteger("/Rotate", 0)
                Next
                If anyRotated Then
                    Dim ms As New MemoryStream()
                    copy.Save(ms, False)
                    formData = ms.ToArray()
                Else
                    formData = src.Data
                End If
            End Using
        Catch ex As Exception
            Return PXCP_ERR_NODOC
        End Try
        For i As Integer = 0 To Count - 1
            Dim d As Integer = PlaceInfo.DestPage + i
            Dim s As Integer = PlaceInfo.SrcPage + i
            If d < 0 OrElse d >= dest.Doc.PageCount OrElse s < 0 OrElse s >= srcRotations.Count Then Return PXCP_ERR_PAGE
        Next

        Try
            Dim form As XPdfForm = XPdfForm.FromStream(New MemoryStream(formData))
            dest.Forms.Add(form)
            For i As Integer = 0 To Count - 1
                Dim destPage As PdfSharp.Pdf.PdfPage = dest.Doc.Pages(PlaceInfo.DestPage + i)
                Dim srcIndex As Integer = PlaceInfo.SrcPage + i
                form.PageIndex = srcIndex
                Using gfx As XGraphics = XGraphics.FromPdfPage(destPage, XGraphicsPdfPageOptions.Append)
                    Dim shown As XSize = O2S.Components.PDF4NET.PageGeometry.UseVisibleFrame(gfx, destPage)
                    Dim formW As Double = form.PointWidth
                    Dim formH As Double = form.PointHeight
                    If formW <= 0 OrElse formH <= 0 Then Return PXCP_ERR_PLACE
                    Dim rot As Integer = srcRotations(srcIndex)
                    ' The upright source page turned as its /Rotate asks (clockwise): m takes a
                    ' point of the upright page to the page as shown, of size srcShown.
                    Dim m As XMatrix
                    Dim srcShown As XSize
                    Select Case rot
                        Case 90
                            m = New XMatrix(0, 1, -1, 0, formH, 0)
                            srcShown = New XSize(formH, formW)
                        Case 180
                            m = New XMatrix(-1, 0, 0, -1, formW, formH)
                            srcShown = New XSize(formW, formH)
                        Case 270
                            m = New XMatrix(0, -1, 1, 0, 0, formW)
                            srcShown = New XSize(formH, formW)
                        Case Else
                            m = New XMatrix(1, 0, 0, 1, 0, 0)
                            srcShown = New XSize(formW, formH)
                    End Select
                    Dim scale As Double = Math.Min(shown.Width / srcShown.Width, shown.Height / srcShown.Height)
                    Dim offX As Double = (shown.Width - srcShown.Width * scale) / 2
                    Dim offY As Double = (shown.Height - srcShown.Height * scale) / 2
                    gfx.MultiplyTransform(New XMatrix(m.M11 * scale, m.M12 * scale, m.M21 * scale, m.M22 * scale, m.OffsetX * scale + offX, m.OffsetY * scale + offY))
                    gfx.DrawImage(form, New XRect(0, 0, formW, formH))
                End Using
            Next
            Return PXCP_OK
        Catch ex As Exception
            Return PXCP_ERR_PLACE
        End Try
    End Function

    ''' <summary>
    ''' Writes the handle's document to the file, replacing it (the only disposition there is).
    ''' The content streams are written plain whatever the flags (see PXCp_ReadDocumentW).
    ''' </summary>
    Public Function PXCp_WriteDocumentW(ByVal hDoc As Integer, ByVal pwFileName As String, ByVal Disposition As PXCp_CreationDisposition, ByVal Flags As PXCp_WriteFlags) As Integer
        Dim entry As PXCpDocument = Lookup(hDoc)
        If entry Is Nothing Then Return PXCP_ERR_HANDLE
        If entry.Doc Is Nothing Then Return PXCP_ERR_NODOC
        If Disposition <> PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite Then Return PXCP_ERR_ARG
        Try
            Dim ms As New MemoryStream()
            entry.Doc.Save(ms, False)
            File.WriteAllBytes(pwFileName, ms.ToArray())
            Return PXCP_OK
        Catch ex As Exception
            Return PXCP_ERR_WRITE
        End Try
    End Function

    ''' <summary>Frees the handle and its document.</summary>
    Public Function PXCp_Delete(ByVal hDoc As Integer) As Integer
        Dim entry As PXCpDocument = Nothing
        SyncLock DocumentsLock
            If Not Documents.TryGetValue(hDoc, entry) Then Return PXCP_ERR_HANDLE
            Documents.Remove(hDoc)
        End SyncLock
        entry.Release()
        Return PXCP_OK
    End Function

End Module
