' Stands in for two ActiveX renderers hosted on the program's forms: AxSHDocVw.AxWebBrowser (the
' Internet Explorer control) and AxPDFXCviewAxLib.AxCoPDFXCview (the PDF-XChange viewer control).
' Both are plain controls here, not renderers: the web browser shows the address it was asked to
' open, the PDF viewer shows the name of the file it was asked to open.

Namespace AxSHDocVw

    Public Delegate Sub DWebBrowserEvents2_NavigateComplete2EventHandler(sender As Object, e As DWebBrowserEvents2_NavigateComplete2Event)

    ''' <summary>The arguments of NavigateComplete2: the browser and the address reached.</summary>
    Public Class DWebBrowserEvents2_NavigateComplete2Event
        Public pDisp As Object
        Public uRL As Object

        Public Sub New(pDisp As Object, uRL As Object)
            Me.pDisp = pDisp
            Me.uRL = uRL
        End Sub
    End Class

    ''' <summary>A plain control showing the address last given to Navigate.</summary>
    Public Class AxWebBrowser
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _shown As New Label()

        Public Event NavigateComplete2 As DWebBrowserEvents2_NavigateComplete2EventHandler
        Public Event DownloadComplete As EventHandler

        Public Sub New()
            _shown.Dock = DockStyle.Fill
            _shown.TextAlign = ContentAlignment.MiddleCenter
            _shown.BackColor = SystemColors.Window
            Controls.Add(_shown)
        End Sub

        ''' <summary>The designer's saved control state; none is kept.</summary>
        Public Property OcxState As AxHost.State

        ''' <summary>Shows url, then raises NavigateComplete2 and DownloadComplete.</summary>
        Public Sub Navigate(URL As String)
            _shown.Text = If(URL, "")
            RaiseEvent NavigateComplete2(Me, New DWebBrowserEvents2_NavigateComplete2Event(Me, URL))
            RaiseEvent DownloadComplete(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The address shown (the one last given to Navigate).</summary>
        Public ReadOnly Property LocationURL As String
            Get
                Return _shown.Text
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace

Namespace AxPDFXCviewAxLib

    ''' <summary>A plain control showing the name of the PDF file last opened.</summary>
    Public Class AxCoPDFXCview
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly _shown As New Label()

        Public Sub New()
            _shown.Dock = DockStyle.Fill
            _shown.TextAlign = ContentAlignment.MiddleCenter
            _shown.BackColor = SystemColors.Window
            Controls.Add(_shown)
        End Sub

        ''' <summary>The designer's saved control state; none is kept.</summary>
        Public Property OcxState As AxHost.State

        ''' <summary>Takes the developer licence values; nothing is checked or kept here.</summary>
        Public Sub SetDevInfo(devId As String, devKey As String)
        End Sub

        ''' <summary>
        ''' Shows the file's name. result is set to 0 when the file is there; a missing file throws
        ''' and nothing changes. The password and flags are not used.
        ''' </summary>
        Public Sub OpenDocument(fileName As String, password As String, ByRef result As Integer, flags As Integer)
            Dim path As String = If(fileName, "")
            If Not System.IO.File.Exists(path.Replace("\"c, "/"c)) Then
                Throw New System.IO.FileNotFoundException("The document could not be opened.", path)
            End If
            _shown.Text = System.IO.Path.GetFileName(path.Replace("\"c, "/"c))
            result = 0
        End Sub

        ''' <summary>Clears the shown document.</summary>
        Public Sub CloseAllDocuments()
            _shown.Text = ""
        End Sub

        ''' <summary>The text shown: the name of the file open, or "" when none is.</summary>
        Public Overrides Property Text As String
            Get
                Return _shown.Text
            End Get
            Set(value As String)
                _shown.Text = value
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
