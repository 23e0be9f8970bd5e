' Runs a Windows service that checks a shared list of document paths every 15 seconds and sends
' each path to OCR. Main hands the service to the service control manager, InitializeComponent
' creates the timer already enabled, and each Elapsed tick runs one pass. A pass claims
' stocrlist.txt by renaming it, reads it line by line, calls OcrCommon.OCRDocument for every path,
' logs each result and deletes the claimed file. BolProcessingDocument is the state shared between
' ticks, and it keeps a second pass from starting while one is underway.
Imports System.ServiceProcess
Imports System.ServiceProcess.ServiceBase
Imports System.IO
Imports System.IO.File
Imports System.Environment

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Service1
    Inherits System.ServiceProcess.ServiceBase

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread, so a tick can fire while an
    ''' earlier pass is still running.
    ''' </summary>
    Friend WithEvents tmrProcessPdfForOcr As System.Timers.Timer

    ''' <summary>
    ''' True while a pass is in progress, so a tick that finds it set does nothing and the work
    ''' waits for a later tick.
    ''' </summary>
    Dim BolProcessingDocument As Boolean = False

    Public Sub New()
        MyBase.New()


        ' This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'UserService overrides dispose to clean up the component list.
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


    ' The main entry point for the process
    <System.Diagnostics.DebuggerNonUserCode()> _
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one NT Service may run within the same process.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New Service1}

        ' Blocks until the service stops, and dispatches OnStart and OnStop calls from the service
        ' control manager.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)

    End Sub

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tmrProcessPdfForOcr = New System.Timers.Timer()
        CType(Me.tmrProcessPdfForOcr, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'tmrProcessPdfForOcr
        '
        Me.tmrProcessPdfForOcr.Enabled = True
        Me.tmrProcessPdfForOcr.Interval = 15000.0R
        '
        'Service1
        '
        Me.ServiceName = "Synergy Tools Ocr Service"
        CType(Me.tmrProcessPdfForOcr, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub


    Protected Overrides Sub OnStart(ByVal args() As String)

        OcrCommon.LogMessage("Onstart was triggered")
        ' InitializeComponent has already enabled the timer, and setting it again here keeps
        ' polling on once the service starts.
        tmrProcessPdfForOcr.Enabled = True

    End Sub

    Protected Overrides Sub OnStop()
    End Sub



    Private Sub tmrProcessPdfForOcr_Elapsed(sender As System.Object, e As System.Timers.ElapsedEventArgs) Handles tmrProcessPdfForOcr.Elapsed

        OcrCommon.LogMessage("tmrProcessPdfForOcr_Elapsed")


        If BolProcessingDocument = False Then
            BolProcessingDocument = True
            OcrCommon.LogMessage("BolProcessingDocument = True")

            Try
                Dim StrTempFileLocation As String = Environment.GetFolderPath(SpecialFolder.CommonApplicationData) & "\Synergy Tools\"
                Dim StrStocrFileName As String
                Dim StrStocrResult As String

                OcrCommon.LogMessage("ST OCR checking for " & StrTempFileLocation & "processing stocrlist.txt")

                ' Renaming the file claims the current list. A processing file left over from a
                ' pass that did not delete it is read again first, and stocrlist.txt then waits
                ' for a later tick.
                If Not System.IO.File.Exists(StrTempFileLocation & "processing stocrlist.txt") AndAlso System.IO.File.Exists(StrTempFileLocation & "stocrlist.txt") Then
                    My.Computer.FileSystem.MoveFile(StrTempFileLocation & "stocrlist.txt", StrTempFileLocation & "processing stocrlist.txt")
                End If

                If System.IO.File.Exists(StrTempFileLocation & "processing stocrlist.txt") Then

                    OcrCommon.LogMessage(StrTempFileLocation & "processing stocrlist.txt exists processing it")

                    Using FileStr As New StreamReader(StrTempFileLocation & "processing stocrlist.txt")

                        Do
                            Dim BolNoLine = False

                            Try
                                StrStocrFileName = FileStr.ReadLine()
                            Catch ex As Exception
                                BolNoLine = True
                                OcrCommon.LogMessage(ex.Message)
                            End Try

                            ' ReadLine returns Nothing at end of file, which skips processing and
                            ' also ends the loop.
                            If StrStocrFileName Is Nothing Then
                                BolNoLine = True
                            End If

                            If BolNoLine = False Then
                                OcrCommon.LogMessage("Processing " & StrStocrFileName & " for ocr")

                                StrStocrResult = OcrCommon.OCRDocument(StrStocrFileName)

                                OcrCommon.LogMessage("Done Processing " & StrStocrFileName & " for ocr.  Result=" & StrStocrResult)

                            End If
                        Loop While StrStocrFileName IsNot Nothing

                    End Using

                End If

                ' Deleting the claimed list lets a later tick pick up a new stocrlist.txt. If the
                ' delete fails, the same list is processed again on a later tick.
                If System.IO.File.Exists(StrTempFileLocation & "processing stocrlist.txt") Then
                    Try
                        System.IO.File.Delete(StrTempFileLocation & "processing stocrlist.txt")
                    Catch ex As Exception
                        OcrCommon.LogMessage(ex.Message)
                    End Try
                End If

            Finally
                ' Cleared however the pass ends, so a pass that fails does not stop later ticks.
                BolProcessingDocument = False
            End Try

        End If

    End Sub

End Class
