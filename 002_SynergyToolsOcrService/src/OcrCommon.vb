' Runs OCR over PDF files in place. OCRDocument re-saves a file through PDFDocument into the temp
' folder and has the native engine in ocrtools.dll add a searchable text layer. It then merges
' page contents and moves the result over the original, keeping the original's timestamps. The
' engine is driven through Declare functions that share the module-level handle doc and the
' options structure, whose string fields point at strings pinned by VarPtrAny and released by
' FreePinnedStrings after the engine call. The calls must run in the order OCR_Init, OCR_LoadA,
' OCR_MakeSearchable, OCR_SaveA, OCR_Delete. Helpers write to the Windows event log and read page
' counts and permissions through PDFLibrary.
Imports System.Runtime.InteropServices
Imports O2S.Components.PDF4NET
Module OcrCommon
    Public StrSingleDocumentToOCR As String
    ''' <summary>
    ''' In a VB string literal a doubled quote stands for one quote character and a backslash is not
    ''' an escape, so \\ here is two backslash characters; the same holds in
    ''' OCR_NUMERICDATE_CHARLIST.
    ''' </summary>
    Public Const OCR_ENGLISHKEYBOARD_CHARLIST As String = "~`!1@2#3$4%5^6&7*8(9)0_-+=QqWwEeRrTtYyUuIiOoPp{[}]|\\AaSsDdFfGgHhJjKkLl:;"" ''ZzXxCcVvBbNnMm<,>.?/"
    Public Const OCR_ALPHANUM_CHARLIST As String = "01234567890abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Public Const OCR_ALPHAONLY_CHARLIST As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"
    Public Const OCR_DOLLAR_CHARLIST As String = "01234567890-,.$"

    Public Const OCR_NUMERICDATE_CHARLIST As String = "01234567890\\/-"

    Public Const OCR_NUMERICONLY_CHARLIST As String = "01234567890"
    Public Const OCR_CURRENCY_CHARLIST As String = "01234567890,.$€¥£"

    ''' <summary>
    ''' Shared by OCRDocument and OCRDocumentOld. Each resets it with options = Nothing, which
    ''' zeroes every field, before filling it, so nothing from an earlier run carries over. Because
    ''' this and doc are shared, two runs must not overlap.
    ''' </summary>
    Public options As PXO_Options
    ''' <summary>
    ''' Engine document handle: OCR_Init writes it through its ByRef parameter, the load, OCR and
    ''' save calls take it by value, and OCR_Delete releases it.
    ''' </summary>
    Public doc As Integer

    ''' <summary>
    ''' Values go to the native engine as plain integers and are not contiguous (2, 3 and 9 are
    ''' absent), so each member must keep its number.
    ''' </summary>
    Public Enum OCR_RegionMode

        OCR_Auto = 1 '< Automatic page segmentation and OCR. (Recommended for general use)
        OCR_SingleColumn = 4 '< A single column/block of variable-size text.
        OCR_VerticalText = 5 '< Vertical Chinese/Japanese text, column-block.
        OCR_Block = 6 '< A single uniform block of text.
        OCR_Line = 7 '< A single line of text. (May yield reduced accuracy)
        OCR_Word = 8 '< A single word. (May yield reduced accuracy)
        OCR_Symbol = 10 '< A single character. (May yield reduced accuracy)
        OCR_AutoRotateImageOnly = 999 '< Automatic orientation detection. See remarks.
    End Enum

    ''' <summary>
    ''' Bit flags combined with Or into ImageFlags. OCR_Image_FastAutorotate is 16 + 1 = 17
    ''' (&amp;H11), so it also carries the OCR_Image_Autorotate bit: a test for bit 1 matches both,
    ''' and Autorotate Or FastAutorotate is still 17.
    ''' </summary>
    Public Enum OCR_ImageProcessingFlags
        OCR_Image_NoRotate = 0 '< No processing
        OCR_Image_Autorotate = 1 '< Set for auto-rotating
        OCR_Image_EdgeRefine = 2 '< Set if image has multiple content-boxes
        OCR_Image_GaussianBlur = 4 '<Set if image is noisy (eg, scan)

        OCR_Image_SuppressOutput = 8 '< Disable PDF, no image will be drawn.
        OCR_Image_FastAutorotate = 16 + 1 '< Use super-fast auto-rotate.

        ''' <summary>
        ''' &amp;H20 is 32, the next free bit after 16.
        ''' </summary>
        OCR_Text_PlaceByLines = &H20 '< Get one pdftext line per symbol. Reduces font objects.
    End Enum

    ' Each of the OCR Dlls uses one main OCR function, and one variant of optional OCR_Options data.
    ' The OCR_Options structure is used to pass information to the OCR function on how it should change language 
    ' data and the accuracy mode used.

    Public Enum PXO_Language
        ''' <summary>
        ''' Members number from 0 in order, so English is 0 and the engine receives that position. A
        ''' new language must go just before PXO_LanguageSize, because inserting one earlier
        ''' renumbers every later member.
        ''' </summary>
        PXO_English
        PXO_French
        PXO_German
        PXO_Ukrainian
        PXO_Russian
        PXO_ChineseSimp
        PXO_ChineseTrad
        PXO_Swedish
        PXO_Indonesian
        PXO_Slovenian
        PXO_Serbian
        PXO_Tagalog
        PXO_Turkish
        PXO_Hungarian
        PXO_Finnish
        PXO_Italian
        PXO_Dutch
        PXO_Norwegian
        PXO_Japanese
        PXO_Vietnamese
        PXO_Spanish
        PXO_Slovakian
        PXO_Korean
        PXO_Greek
        PXO_Portuguese
        PXO_Bulgarian
        PXO_Latvian
        PXO_Lithuanian
        PXO_Polish
        PXO_Danish
        PXO_Czech
        PXO_Catalan
        PXO_Romanian

        ''' <summary>
        ''' Equals 33, the count of the languages above it (English 0 through Romanian 32).
        ''' OCR_NUM_LANGUAGES reads it, and it is not itself a language to pass.
        ''' </summary>
        PXO_LanguageSize

    End Enum

    ''' <summary>
    ''' This structure is handed ByRef to native code, so field order and types make up the layout
    ''' and must stay as they are. whiteList, blackList and DataPath carry pointer-sized string
    ''' addresses, not text.
    ''' </summary>
    Public Structure PXO_Options
        Public lang As PXO_Language
        Public RegionMode As OCR_RegionMode
        Public whiteList As IntPtr
        Public blackList As IntPtr
        Public DataPath As IntPtr
        ''' <summary>
        ''' ImageFlags takes an Or of OCR_ImageProcessingFlags values, RegionMode an OCR_RegionMode
        ''' value and lang a PXO_Language ordinal.
        ''' </summary>
        Public ImageFlags As Integer
        Public raster_dpi As Integer
        Public accMode As Integer
    End Structure

    ''' <summary>
    ''' Handed ByRef or by value to the engine's field functions, so member order, with the four
    ''' Double edges ahead of the page number, is part of the layout they read.
    ''' </summary>
    Public Structure PXO_InputField

        Public left As Double
        Public bottom As Double
        Public right As Double
        Public top As Double
        Public nPage As Integer
        Public whiteList As String
        Public blackList As String
        Public label As String ' (Obsolete?)
    End Structure

    Public Enum PXO_FieldInputFlags

        ''' <summary>
        ''' Plain 0 and 1, so a flags value left at 0 selects bottom-left.
        ''' </summary>
        PXO_Origin_BottomLeft = 0
        PXO_Origin_TopLeft = 1
    End Enum
    Public Structure PXO_TextFormat

        Public Automatic As Integer '< false to set properties below explicitly
        Public ptSize As Double '< point size (as double for now for use later)
        Public serif As Integer
        Public bold As Integer
        Public italic As Integer
        Public underline As Integer
        Public fontID As Integer '< {Sans,Mono,Serif}[_B_I_BI]
        Public fontName As Byte()

    End Structure

    Public Structure OCR_Fontdict


        Public serif As Integer
        Public serif_i As Integer
        Public serif_b As Integer
        Public sans As Integer
        Public sans_i As Integer
        Public sans_b As Integer
        Public mono As Integer
        Public mono_i As Integer
        Public mono_b As Integer
    End Structure

    ''' <summary>
    ''' OCRp_Page or OCRp_Field fill this ByRef, and it is then passed back by value to
    ''' OCRp_RasterRectToPDF to convert a raster RECT into PDF coordinates. The settings from the
    ''' same page call must therefore be kept for that conversion.
    ''' </summary>
    Public Structure OCR_RasterPageSettings ' PDF Conversion options. May vary from the input image file.
        Public imgDPI As Integer
        Public scaleFactor As Double
        Public pdfWidth As Double
        Public pdfHeight As Double
        Public imgWidth As Integer
        Public imgHeight As Integer

        Public Flags As Integer ' Used for auto-detect of image processing flags
    End Structure

    ''' <summary>
    ''' Integer edges in left, top, right, bottom order. OCR_SymbolBox embeds two of these, so this
    ''' order is part of that structure's layout too.
    ''' </summary>
    Public Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure
    Public Structure OCR_Baseline

        Public X1 As Integer
        Public X2 As Integer
        Public Y1 As Integer
        Public Y2 As Integer
        Public Height As Integer
    End Structure

    ''' <summary>
    ''' Filled by OCRp_GetSymbolFromRegion. The Int16 members are 2-byte fields, so widening any of
    ''' them to Integer would move every field after it in what the engine writes.
    ''' </summary>
    Public Structure OCR_SymbolBox

        Public rcBound As RECT
        Public LineBaseLine As OCR_Baseline  '< Contains baseline information: baseline and height
        Public rcLineBound As RECT          '< Line Bounds for text
        Public wcSymbol As Int16   '< Symbol 
        Public nConfidence As Single '< Confidence (%/100)
        Public isBold As Integer
        Public isItalic As Integer
        Public isUnderline As Integer
        Public isSerif As Integer
        Public isMonospace As Integer
        Public isSmallCaps As Integer
        Public pointSize As Int16 '< Point size. Varies from Image DPI
        Public fontID As Int16 '< Font enumeration. Varies from Language.

    End Structure

    Public Enum PXO_CallbackStage

        PXOClb_Start = &H1
        PXOClb_Processing = &H2
        PXOClb_Finish = &H3
    End Enum

    ''' <summary>
    ''' One entry per page for the content-placing step in OCRDocument, which sets DestPage and
    ''' SrcPage to the same index and Alignment to 2.
    ''' </summary>
    Public Structure PXCp_ContentPlaceInfo
        Public DestPage As Integer
        Public SrcPage As Integer
        Public Alignment As Integer
    End Structure

    ''' <summary>
    ''' Handles and page numbers are 32-bit Integers throughout these declarations; only the string
    ''' addresses in PXO_Options are pointer-sized.
    ''' </summary>
    Public Declare Function OCR_NewPagelist Lib "ocrtools.dll" (ByRef PageList As Integer) As Integer
    ''' <summary>
    ''' Parameters with no ByRef or ByVal are ByVal in VB.NET, so handles such as PageList go in by
    ''' value. Only the creating and releasing calls take them ByRef, so the engine can write into
    ''' the caller's variable.
    ''' </summary>
    Public Declare Function OCR_AddPage Lib "ocrtools.dll" (PageList As Integer, nPage As Integer) As Integer
    Public Declare Function OCR_NumPages Lib "ocrtools.dll" (PageList As Integer, ByRef nPage As Integer) As Integer
    Public Declare Function OCR_GetPageByIndex Lib "ocrtools.dll" (PageList As Integer, nIndex As Integer, ByRef nPage As Integer) As Integer
    Public Declare Function OCR_ReleasePagelist Lib "ocrtools.dll" (ByRef PageList As Integer) As Integer

    Public Declare Function OCR_NewInputFields Lib "ocrtools.dll" (ByRef InFields As Integer) As Integer
    Public Declare Function OCR_AddInputField Lib "ocrtools.dll" (InFields As Integer, ByRef InField As PXO_InputField) As Integer
    Public Declare Function OCR_NumInputFields Lib "ocrtools.dll" (InFields As Integer, ByRef NumFields As Integer) As Integer
    Public Declare Function OCR_GetInputFieldByIndex Lib "ocrtools.dll" (InFields As Integer, NumFields As Integer, ByRef InField As PXO_InputField) As Integer
    Public Declare Function OCR_ReleaseInputFields Lib "ocrtools.dll" (ByRef InFields As Integer) As Integer
    Public Declare Function OCR_PagesToInputFields Lib "ocrtools.dll" (InFields As Integer, ByRef InField As PXO_InputField, PageList As Integer) As Integer
    ''' <summary>
    ''' The W variants take the buffer as an Integer address, while the A variants below take a
    ''' String that Declare marshals as ANSI by default.
    ''' </summary>
    Public Declare Function OCR_SaveTemplateW Lib "ocrtools.dll" (InFields As Integer, lpBuffer As Integer) As Integer
    Public Declare Function OCR_LoadTemplateW Lib "ocrtools.dll" (InFields As Integer, lpBuffer As Integer) As Integer
    ''' <summary>
    ''' Must run first: it writes the new handle into doc, which every later OCR_ call needs until
    ''' OCR_Delete.
    ''' </summary>
    Public Declare Function OCR_Init Lib "ocrtools.dll" (ByRef doc As Integer, ByVal key As String, ByVal devCode As String) As Integer
    Public Declare Function OCR_LoadW Lib "ocrtools.dll" (doc As Integer, lpBuffer As Integer) As Integer
    Public Declare Function OCR_LoadA Lib "ocrtools.dll" (doc As Integer, ByVal sFileName As String) As Integer
    Public Declare Function OCR_SaveW Lib "ocrtools.dll" (doc As Integer, lpBuffer As Integer) As Integer
    Public Declare Function OCR_SaveA Lib "ocrtools.dll" (doc As Integer, ByVal sFileName As String) As Integer
    Public Declare Function OCR_GetNumInputPages Lib "ocrtools.dll" (doc As Integer, ByRef nPages As Integer) As Integer
    ''' <summary>
    ''' Both OCR functions here pass 0 for PageList. options goes ByRef, so its pointer fields must
    ''' still point at pinned strings for the whole call.
    ''' </summary>
    Public Declare Function OCR_MakeSearchable Lib "ocrtools.dll" (doc As Integer, ByRef options As PXO_Options, PageList As Integer) As Integer
    Public Declare Function OCR_GetText Lib "ocrtools.dll" (doc As Integer, ByRef options As PXO_Options, ByRef sTextOut As String, PageList As Integer, delim As Integer) As Integer
    Public Declare Function OCR_GetField Lib "ocrtools.dll" (doc As Integer, ByRef options As PXO_Options, ByRef sTextOut As String, ByRef InField As PXO_InputField, Flags As Integer) As Integer
    Public Declare Function OCR_GetFields Lib "ocrtools.dll" (doc As Integer, ByRef options As PXO_Options, ByRef sTextOut As String, InFields As Integer, delim As Integer, Flags As Integer) As Integer
    ''' <summary>
    ''' The delegate is handed to native code, so the caller must keep a reference to it for as long
    ''' as the engine may call back; otherwise the garbage collector can reclaim it.
    ''' </summary>
    Public Declare Function OCR_SetCallback Lib "ocrtools.dll" (doc As Integer, clbfunc As Callback.ProgressCallbackDelegate, Param As Integer) As Integer
    Public Declare Function OCR_Delete Lib "ocrtools.dll" (ByRef doc As Integer) As Integer
    '/* RasterPage */

    Public Declare Function OCRp_Page Lib "ocrtools.dll" (doc As Integer, nPage As Integer, ByRef options As PXO_Options, ByRef PageResults As Integer, ByRef RasterSettings As OCR_RasterPageSettings) As Integer
    ''' <summary>
    ''' The page-level path walks the PageResults handle from OCRp_Page or OCRp_Field region by
    ''' region, then symbol by symbol within each region, and finally releases it with
    ''' OCRp_FreePage.
    ''' </summary>
    Public Declare Function OCRp_Field Lib "ocrtools.dll" (doc As Integer, InField As PXO_InputField, ByRef options As PXO_Options, ByRef PageResults As Integer, ByRef RasterSettings As OCR_RasterPageSettings) As Integer
    Public Declare Function OCRp_PageText Lib "ocrtools.dll" (PageResults As Integer, ByRef TextOut As String) As Integer
    Public Declare Function OCRp_RegionCountFromPage Lib "ocrtools.dll" (PageResults As Integer, ByRef RegionCount As Integer) As Integer
    Public Declare Function OCRp_GetRegionFromPage Lib "ocrtools.dll" (PageResults As Integer, nRegion As Integer, ByRef RegionResult As Integer) As Integer
    Public Declare Function OCRp_SymbolCountFromRegion Lib "ocrtools.dll" (RegionResult As Integer, ByRef SymbolCount As Integer) As Integer
    Public Declare Function OCRp_GetSymbolFromRegion Lib "ocrtools.dll" (RegionResult As Integer, nSymbol As Integer, ByRef SymbolBox As OCR_SymbolBox) As Integer
    ''' <summary>
    ''' The four results come back ByRef in left, bottom, right, top order, the same order as the
    ''' edges of PXO_InputField.
    ''' </summary>
    Public Declare Function OCRp_RasterRectToPDF Lib "ocrtools.dll" (SourceRect As RECT, RasterSettings As OCR_RasterPageSettings, ByRef left_Renamed As Double, ByRef bottom As Double, ByRef right_Renamed As Double, ByRef top As Double) As Integer

    ''' <summary>
    ''' Takes the handle ByRef, like the other release calls.
    ''' </summary>
    Public Declare Function OCRp_FreePage Lib "ocrtools.dll" (ByRef Page As Integer) As Integer

    ''' <summary>
    ''' A single EventLog instance is reused for every message, and LogMessage sets its Source on
    ''' each call.
    ''' </summary>
    Private MyLog As New EventLog()
    Public StrStatusMessage As String = ""
    ''' <summary>
    ''' Holds 33, the member count of PXO_Language.
    ''' </summary>
    Public OCR_NUM_LANGUAGES As PXO_Language = PXO_Language.PXO_LanguageSize
    ''' <summary>
    ''' A return code fails when its top bit is set, that is, when it is negative as an Integer;
    ''' &amp;H80000000 is itself the Integer -2147483648. The Boolean result converts to Integer as
    ''' -1 for True and 0 for False, so callers test &lt;&gt; 0. For example, 0 and 1 succeed, while
    ''' &amp;H80000001 fails.
    ''' </summary>
    Public Function IS_DS_SUCCESSFUL(x As Integer) As Integer
        Return (((x And &H80000000) = 0))
    End Function

    ''' <summary>
    ''' The inverse of IS_DS_SUCCESSFUL. Every engine and merge return code checked in this module
    ''' goes through it.
    ''' </summary>
    Public Function IS_DS_FAILED(x As Integer) As Integer
        Return (((x And &H80000000) <> 0))
    End Function

    ''' <summary>
    ''' The address is pointer-sized, so it fits in a 32-bit and in a 64-bit process alike. The
    ''' string stays pinned, so the address stays valid, until FreePinnedStrings.
    ''' </summary>
    Public Function VarPtrAny(o As String) As IntPtr
        ' A pinned String's address is that of its first UTF-16 character, so the engine reads the
        ' text as wide characters in place, and the garbage collector cannot move it while it is
        ' pinned.
        Dim handle As GCHandle = GCHandle.Alloc(o, GCHandleType.Pinned)
        Dim addr As IntPtr = handle.AddrOfPinnedObject
        ' Recording the handle is what lets FreePinnedStrings unpin it later; without this the
        ' string would stay pinned for the life of the process.
        PinnedStrings.Add(handle)
        Return addr
    End Function

    ''' <summary>
    ''' Shared by every caller, so handles from all runs collect here until FreePinnedStrings clears
    ''' them.
    ''' </summary>
    Private ReadOnly PinnedStrings As New List(Of GCHandle)

    ''' <summary>
    ''' Releases the strings that VarPtrAny pinned, once the engine has used their addresses.
    ''' </summary>
    Public Sub FreePinnedStrings()
        ' Call only after the engine call that reads options has returned. Once a handle is freed,
        ' the address in options.blackList, whiteList or DataPath may point at moved or collected
        ' memory.
        For Each handle As GCHandle In PinnedStrings
            handle.Free()
        Next
        PinnedStrings.Clear()
    End Sub

    ''' <summary>
    ''' Creates the event source on first use, then writes the message as an Information entry under
    ''' that source.
    ''' </summary>
    Public Sub LogMessage(StrTheMessage As String)
        If EventLog.SourceExists("SynergyToolsOcrService") = False Then
            ' The source does not exist; create it.
            Try
                ' A failure to create the source, for example without the rights to register one,
                ' is swallowed, and the write below is still attempted.
                EventLog.CreateEventSource("SynergyToolsOcrService", "SynergyToolsOcrService Log")
            Catch
            End Try
        End If

        MyLog.Source = "SynergyToolsOcrService"
        MyLog.WriteEntry(StrTheMessage, EventLogEntryType.Information)
    End Sub

    ''' <param name="StrThePathFilename">The path and filename of the document to ocr</param>
    Public Function OCRDocument(StrThePathFilename As String) As String
        ' The result is "OK" or a short status text. The original file is deleted only when the
        ' status is still "OK" after the merge step.
        Dim StrResult As String = "Unknown Error"
        If (IO.File.Exists(StrThePathFilename) = False) Then
            StrResult = "Document does not exist"
            Return StrResult
        End If

        Dim Rcode As Integer = 0
        Dim TempPathFilename As String = ""
        ' A GUID name keeps separate runs from colliding in the shared temp folder. The engine's
        ' output reuses the same name with "~" appended.
        Dim tempFileName As String = Guid.NewGuid().ToString() + ".pdf" ' Just a new temp file name for a pdf

        ' These are compared with the file's times after OCR. If reading them fails they keep
        ' DateTime's default, the later comparison cannot match, and the run ends with "Doc
        ' Changed During OCR".
        Dim docCreationTime As DateTime
        Dim docModificationTime As DateTime
        Try
            LogMessage("About to get creation date and modified date")
            Dim FileInfo As New System.IO.FileInfo(StrThePathFilename)
            docCreationTime = FileInfo.CreationTime
            docModificationTime = FileInfo.LastWriteTime
            FileInfo = Nothing
        Catch ex As Exception
            LogMessage("Unable to get creation date and modified date")
        End Try

        ' GetTempPath ends with a separator, so plain concatenation gives a full path.
        TempPathFilename = System.IO.Path.GetTempPath() + tempFileName

        Try
            LogMessage("Saving as o2s type pdf " & TempPathFilename & " to " & StrThePathFilename)
            ' The engine loads this re-saved copy, not the original. If saving fails the error is
            ' only logged; OCR_LoadA then fails on the missing file and the call returns "Failed
            ' to load PDF".
            SaveDocAsNewO2SPDF(StrThePathFilename, TempPathFilename)
        Catch ex As Exception
            LogMessage("Error saving as o2s type document" & TempPathFilename & " to " & TempPathFilename)
        End Try

        Try
            ' Writes the engine handle into the module-level doc. An exception here is logged and
            ' processing goes on to the load.
            OCR_Init(doc, "YOUR-OCR-LICENSE-KEY", "YOUR-OCR-DEVELOPER-CODE")


        Catch ex As Exception
            LogMessage("Error initializing ocr component")

        End Try

        LogMessage("Loading document to be ocrd into memory " & TempPathFilename)

        ' A load failure of any cause, including one that started in the init above, ends the run
        ' here after releasing doc and deleting the temp copy.
        Rcode = OCR_LoadA(doc, TempPathFilename)

        If (IS_DS_FAILED(Rcode) <> 0) Then

            StrResult = "Failed to load PDF"
            OCR_Delete(doc)
            If IO.File.Exists(TempPathFilename) Then IO.File.Delete(TempPathFilename)
            Return StrResult
        End If


        Dim blist, Wlist, dpath As String
        blist = ""
        Wlist = ""

        dpath = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).Substring(6) & "\"
        ' Zeroes every field, including the three pointer fields, before they are set below.
        options = Nothing
        ' Each VarPtrAny call pins its string and records the handle, so FreePinnedStrings has to
        ' run after the engine call, not before.
        options.blackList = VarPtrAny(blist)
        options.whiteList = VarPtrAny(Wlist)
        options.lang = PXO_Language.PXO_English
        options.raster_dpi = 300
        options.RegionMode = OCR_RegionMode.OCR_Auto
        options.DataPath = VarPtrAny(dpath)
        options.accMode = 0

        ' ImageFlags is 8 (SuppressOutput), with no autorotate bit.
        options.ImageFlags = OCR_ImageProcessingFlags.OCR_Image_SuppressOutput

        Rcode = OCR_MakeSearchable(doc, options, 0)
        ' Unpins every string pinned so far, whether or not the call succeeded.
        FreePinnedStrings()

        If (IS_DS_FAILED(Rcode) <> 0) Then

            StrResult = "Make searchable failed " & Str(Rcode)

        Else
            ' The searchable result is written to a sibling file ending in "~". The existence of
            ' that file, not StrResult, decides whether the replacement block below runs.
            Rcode = OCR_SaveA(doc, TempPathFilename & "~")

            StrResult = If(IS_DS_FAILED(Rcode) <> 0, "Save searchable failed " & Str(Rcode), "OK")


        End If

        ' Released on every path past the load, before any file is touched.
        OCR_Delete(doc)

        ' Lets try replacing the original file with the one with the OCR text
        If IO.File.Exists(TempPathFilename & "~") Then
            If (IO.File.Exists(StrThePathFilename) = True) Then
                Dim docModificationTimeNow As DateTime
                Dim FileInfo As New System.IO.FileInfo(StrThePathFilename)
                ' Re-reading LastWriteTime detects an edit made while OCR ran. Only an exact match
                ' lets the merge and replacement go ahead.
                docModificationTimeNow = FileInfo.LastWriteTime
                FileInfo = Nothing
                'Here we check if te doc being ocr'd has changed
                If (docModificationTime = docModificationTimeNow) Then
                    ' Now we try to merge the searchable text with the original document. If it works then we will replace the original
                    ' if not then we abort leaving the original doc in fact
                    Dim PageCount As Integer
                    Try
                        LogMessage("Getting Page Count for " & TempPathFilename & "~")
                        ' The page count comes from the OCR output file, and each of its pages is
                        ' paired with the same page index in the re-saved copy.
                        PageCount = PDFPageCount(TempPathFilename & "~")
                    Catch ex As Exception
                        LogMessage("Error determining page count for " & TempPathFilename & "~")
                    End Try

                    Dim mainDocHandle As Int32
                    Dim ocrDocHandle As Int32
                    Try
                        LogMessage("About to merge searchable text pdf with original image one " & TempPathFilename & " with " & TempPathFilename & "~")
                        ' Bounds 0 to PageCount - 1 give PageCount entries. For 3 pages the loop
                        ' maps 0 to 0, 1 to 1 and 2 to 2, each with Alignment 2.
                        Dim PageInfo(PageCount - 1) As PXCp_ContentPlaceInfo
                        Dim i As Integer
                        For i = 0 To PageCount - 1 Step 1
                            PageInfo(i).Alignment = 2
                            PageInfo(i).DestPage = i
                            PageInfo(i).SrcPage = i
                        Next

                        ' Two separate handles, one for the re-saved copy and one for the engine
                        ' output, each read from its own file below.
                        XCPro40_Defs.PXCp_Init(mainDocHandle, "YOUR-OCR-LICENSE-KEY", "YOUR-OCR-DEVELOPER-CODE")
                        XCPro40_Defs.PXCp_Init(ocrDocHandle, "YOUR-OCR-LICENSE-KEY", "YOUR-OCR-DEVELOPER-CODE")

                        Rcode = XCPro40_Defs.PXCp_ReadDocumentW(mainDocHandle, TempPathFilename, Nothing)
                        Rcode = XCPro40_Defs.PXCp_ReadDocumentW(ocrDocHandle, TempPathFilename & "~", Nothing)
                        Dim retval As Integer
                        ' PageInfo(0) is the start of the mapping array and PageCount is its
                        ' length. The placement status goes into retval because the write below
                        ' overwrites Rcode.
                        retval = XCPro40_Defs.PXCp_PlaceContents(ocrDocHandle, mainDocHandle, PageCount, PageInfo(0), Nothing)
                        PageInfo = Nothing
                        ' Overwrites the "~" file with the merged document, so the file later
                        ' moved into place is the merged one.
                        Rcode = XCPro40_Defs.PXCp_WriteDocumentW(ocrDocHandle, TempPathFilename & "~", XCPro40_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, XCPro40_Defs.PXCp_WriteFlags.PXCp_WriteFlags_UseCompression)

                        ' Both handles are released before the statuses are checked, so a failed
                        ' merge still frees them.
                        XCPro40_Defs.PXCp_Delete(mainDocHandle)
                        XCPro40_Defs.PXCp_Delete(ocrDocHandle)
                        mainDocHandle = Nothing
                        ocrDocHandle = Nothing
                        ' Or evaluates both sides, so either a failed placement or a failed write
                        ' marks the merge as failed and keeps StrResult from being "OK".
                        If IS_DS_FAILED(retval) <> 0 Or IS_DS_FAILED(Rcode) <> 0 Then
                            StrResult = "Problems with OCR function merging text with image version"
                        End If
                    Catch ex As Exception
                        ' An exception anywhere in the merge releases both handles and records the
                        ' same failure text.
                        XCPro40_Defs.PXCp_Delete(mainDocHandle)
                        XCPro40_Defs.PXCp_Delete(ocrDocHandle)
                        StrResult = "Problems with OCR function merging text with image version"
                    End Try


                    ' A merge that failed leaves the original as it is.
                    If StrResult = "OK" Then
                        Try
                            LogMessage("Deleting Original " & StrThePathFilename)
                            ' If the delete throws, the error is only logged and the existence
                            ' check below decides. The original must be gone before File.Move,
                            ' which does not overwrite an existing file.
                            IO.File.Delete(StrThePathFilename)
                        Catch ex As Exception
                            LogMessage("Problems Deleting Original " & StrThePathFilename)
                        End Try
                        If (IO.File.Exists(StrThePathFilename) = False) Then
                            ' As long as the original doc does not exist, lets re-instate our ocr'd doc into the users db
                            LogMessage("Replacing Original " & StrThePathFilename & " with " & TempPathFilename & "~")
                            IO.File.Move(TempPathFilename & "~", StrThePathFilename)
                            ' Now try to preserve the original and last write time of the user doc
                            Dim ReplacedFileInfo As New System.IO.FileInfo(StrThePathFilename)
                            ' Setting these through FileInfo writes them to the file at once, so
                            ' the replaced document keeps the original's creation and last-write
                            ' times; Refresh then reloads the cached values.
                            ReplacedFileInfo.CreationTime = docCreationTime
                            ReplacedFileInfo.LastWriteTime = docModificationTime
                            ReplacedFileInfo.Refresh()
                            ReplacedFileInfo = Nothing
                        Else
                            LogMessage("Original " & StrThePathFilename & " Still Exists, unable to replace.")
                        End If
                    End If
                Else
                    StrResult = "Doc Changed During OCR"
                End If
            Else
                StrResult = "Doc No Longer Exists During OCR"
            End If
        End If
        ' The PDF4NET copy is removed here, and so is the "~" file where it was not moved into
        ' place.
        If (IO.File.Exists(TempPathFilename)) Then
            Try
                ' File.Delete does not throw for a missing file, so deleting the "~" file does no
                ' harm when it has already been moved into place. Both deletes run only while the
                ' re-saved copy still exists.
                IO.File.Delete(TempPathFilename)
                IO.File.Delete(TempPathFilename & "~")
            Catch ex As Exception
                LogMessage("Problems deleting temp ocr doc " & TempPathFilename)
            End Try

        End If
        Return StrResult
    End Function

    ''' <summary>
    ''' Follows the same steps as OCRDocument with these differences: it copies the original byte
    ''' for byte instead of re-saving it, auto-rotates during OCR, skips the merge, and moves the
    ''' engine output straight over the original.
    ''' </summary>
    Public Function OCRDocumentOld(StrThePathFilename As String) As String
        Dim StrResult As String = "Unknown Error"
        If (IO.File.Exists(StrThePathFilename) = False) Then
            StrResult = "Document does not exist"
            Return StrResult
        End If

        Dim Rcode As Integer = 0
        Dim TempPathFilename As String = ""


        Dim docCreationTime As DateTime
        Dim docModificationTime As DateTime
        Try
            Dim FileInfo As New System.IO.FileInfo(StrThePathFilename)
            docCreationTime = FileInfo.CreationTime
            docModificationTime = FileInfo.LastWriteTime
            Dim tempFileName As String = Guid.NewGuid().ToString() + ".pdf" ' Just a new temp file name for a pdf
            FileInfo = Nothing
            TempPathFilename = System.IO.Path.GetTempPath() + tempFileName
            ' If the copy fails, StrResult is set but the run goes on; OCR_LoadA then fails on the
            ' missing copy, and "Failed to load PDF" replaces that text.
            System.IO.File.Copy(StrThePathFilename, TempPathFilename) ' Copy over source file to temporary work file
        Catch ex As Exception
            StrResult = "Problem Copying Src Doc to Temp Directory"
        End Try

        Dim PassWD As String = "YOUR-OCR-LICENSE-KEY"
        Dim License As String = "YOUR-OCR-DEVELOPER-CODE"
        OCR_Init(doc, PassWD, License)

        Rcode = OCR_LoadA(doc, TempPathFilename)

        If (IS_DS_FAILED(Rcode) <> 0) Then

            StrResult = "Failed to load PDF"
            OCR_Delete(doc)
            If IO.File.Exists(TempPathFilename) Then IO.File.Delete(TempPathFilename)
            Return StrResult
        End If

        Dim blist, Wlist, dpath As String
        blist = ""
        Wlist = ""

        dpath = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).Substring(6) & "\"
        options = Nothing
        options.blackList = VarPtrAny(blist)
        options.whiteList = VarPtrAny(Wlist)
        ' ImageFlags is 1 here, auto-rotate without the SuppressOutput bit, unlike the 8 used in
        ' OCRDocument.
        options.ImageFlags = OCR_ImageProcessingFlags.OCR_Image_Autorotate
        options.lang = PXO_Language.PXO_English
        options.raster_dpi = 300
        options.RegionMode = OCR_RegionMode.OCR_Auto
        options.DataPath = VarPtrAny(dpath)
        options.accMode = 0
        Rcode = OCR_MakeSearchable(doc, options, 0)
        FreePinnedStrings()

        If (IS_DS_FAILED(Rcode) <> 0) Then

            StrResult = "Make searchable failed " & Str(Rcode)

        Else
            Rcode = OCR_SaveA(doc, TempPathFilename & "~")

            StrResult = If(IS_DS_FAILED(Rcode) <> 0, "Save searchable failed " & Str(Rcode), "OK")


        End If

        OCR_Delete(doc)

        ' Lets try replacing the original file with the one with the OCR text
        If IO.File.Exists(TempPathFilename & "~") Then
            If (IO.File.Exists(StrThePathFilename) = True) Then
                Dim docModificationTimeNow As DateTime
                Dim FileInfo As New System.IO.FileInfo(StrThePathFilename)
                docModificationTimeNow = FileInfo.LastWriteTime
                FileInfo = Nothing
                'Here we check if te doc being ocr'd has changed
                If (docModificationTime = docModificationTimeNow) Then
                    Try
                        ' If Delete or Move throws, for example because another process holds the
                        ' file, the catch reports "Doc In Use During OCR". The timestamps are
                        ' restored only after a successful move.
                        IO.File.Delete(StrThePathFilename)
                        If (IO.File.Exists(StrThePathFilename) = False) Then
                            IO.File.Move(TempPathFilename & "~", StrThePathFilename)
                            ' Now try to preserve the original and last write time of the user doc
                            Dim ReplacedFileInfo As New System.IO.FileInfo(StrThePathFilename)
                            ReplacedFileInfo.CreationTime = docCreationTime
                            ReplacedFileInfo.LastWriteTime = docModificationTime
                            ReplacedFileInfo.Refresh()
                            ReplacedFileInfo = Nothing
                        End If

                    Catch ex As Exception
                        StrResult = "Doc In Use During OCR"
                    End Try
                Else
                    StrResult = "Doc Changed During OCR"
                End If
            Else
                StrResult = "Doc No Longer Exists During OCR"
            End If
            ' The working copy is removed only here, inside the branch where the engine output
            ' exists.
            If (IO.File.Exists(TempPathFilename)) Then
                Try
                    IO.File.Delete(TempPathFilename)
                Catch ex As Exception
                End Try

            End If
        End If
        Return StrResult
    End Function

    ''' <summary>
    ''' True only when the file loads with an empty password, reports no font resources,
    ''' SecurityInfo(0) returns 0 and SecurityInfo(4) does not return 5. Any exception gives False,
    ''' and a PDF that already has fonts is False whatever its security settings.
    ''' </summary>
    Public Function PDFIsEditable(ByVal StrPathFilename As String) As Boolean
        Dim PdfLibrary As New DebenuPDFLibraryLite1114.PDFLibrary
        Dim bResult As Boolean = True

        Try
            PdfLibrary.LoadFromFile(StrPathFilename, "")

            Dim nFontID As Integer = PdfLibrary.HasFontResources()
            If nFontID = 0 Then
                Dim retcode As Long
                retcode = PdfLibrary.SecurityInfo(0) ' Can Edit Document content
                If retcode <> 0 Then 'Can't edit document

                    bResult = False
                Else
                    retcode = PdfLibrary.SecurityInfo(4) ' Can Extract content
                    If retcode = 5 Then 'Can't edit document
                        bResult = False
                    End If
                End If

            Else
                bResult = False
            End If


        Catch ex As Exception
            bResult = False
        Finally
            PdfLibrary = Nothing
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Runs the same security checks as PDFIsEditable without the font test, so a PDF that has
    ''' fonts can still return True.
    ''' </summary>
    Public Function PDFIsNumberable(ByVal StrPathFilename As String) As Boolean
        Dim PdfLibrary As New DebenuPDFLibraryLite1114.PDFLibrary
        Dim bResult As Boolean = True

        Try
            PdfLibrary.LoadFromFile(StrPathFilename, "")

            Dim nFontID As Integer = PdfLibrary.HasFontResources()

            Dim retcode As Long
            retcode = PdfLibrary.SecurityInfo(0) ' Can Edit Document content
            If retcode <> 0 Then 'Can't edit document

                bResult = False
            Else
                retcode = PdfLibrary.SecurityInfo(4) ' Can Extract content
                If retcode = 5 Then 'Can't edit document
                    bResult = False
                End If
            End If


        Catch ex As Exception
            bResult = False
        Finally
            PdfLibrary = Nothing
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Returns -1 to signal failure: that value is kept when loading the file or reading PageCount
    ''' throws, because the catch swallows the exception.
    ''' </summary>
    Public Function PDFPageCount(ByVal StrPathFilename As String) As Integer
        Dim PdfLibrary As New DebenuPDFLibraryLite1114.PDFLibrary
        Dim IntPageCount As Integer = -1
        Try

            PdfLibrary.LoadFromFile(StrPathFilename, "")
            IntPageCount = PdfLibrary.PageCount
        Catch ex As Exception
        Finally
            PdfLibrary = Nothing
        End Try
        Return IntPageCount
    End Function

    ''' <summary>
    ''' Opens the document with PDFDocument and writes it to a new file, leaving the source
    ''' untouched. Using disposes the document even if Save throws, and the exception still reaches
    ''' the caller.
    ''' </summary>
    Public Sub SaveDocAsNewO2SPDF(StrTheDocToSave As String, StrTheSaveFilename As String)
        Using pdfDoc As New PDFDocument(StrTheDocToSave)
            pdfDoc.Save(StrTheSaveFilename)
        End Using

    End Sub

End Module
