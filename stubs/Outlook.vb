' Stands in for Microsoft.Office.Interop.Outlook, the automation library of Microsoft Outlook (a
' host program). This is a plain stand-in, not Outlook: the program makes it with
' CreateObject("Outlook.Application"), which under Mono finds this class by its ProgId attribute
' in the program's folder. No mail is made or sent: Display, Attachments.Add and Body each write one
' line to standard output with what they were given.

Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlWindowState
        olMaximized = 0
        olMinimized = 1
        olNormalWindow = 2
    End Enum

    ''' <summary>The host program, as CreateObject("Outlook.Application") gives it.</summary>
    <ProgId("Outlook.Application")>
    Public Class Application

        Private _activeWindow As New Inspector()

        ''' <summary>Makes a new item of the given type; only mail items are rebuilt.</summary>
        Public Function CreateItem(ItemType As OlItemType) As Object
            If ItemType <> OlItemType.olMailItem Then
                Throw New NotSupportedException("Only olMailItem is rebuilt here (item type " & CInt(ItemType) & ").")
            End If
            Return New MailItem(Me)
        End Function

        ''' <summary>The window last shown: a displayed mail item's window.</summary>
        Public ReadOnly Property ActiveWindow As Inspector
            Get
                Return _activeWindow
            End Get
        End Property

        Friend Sub Shown(window As Inspector)
            _activeWindow = window
        End Sub

    End Class

    ''' <summary>The window of an item (there is no screen window here).</summary>
    Public Class Inspector

        Public Property WindowState As OlWindowState = OlWindowState.olNormalWindow

        Public Sub Activate()
        End Sub

    End Class

    Public Class MailItem

        Private ReadOnly _app As Application
        Private ReadOnly _window As New Inspector()
        Private ReadOnly _attachments As New Attachments()
        Private _body As String = ""

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>Shows the mail (a line on standard output); its window becomes the active one.</summary>
        Public Sub Display()
            Report("Outlook: display mail item")
            _app.Shown(_window)
        End Sub

        Public ReadOnly Property Attachments As Attachments
            Get
                Return _attachments
            End Get
        End Property

        ''' <summary>The mail's text. Setting it writes it on one line, line breaks shown as \r and \n.</summary>
        Public Property Body As String
            Get
                Return _body
            End Get
            Set(value As String)
                _body = If(value, "")
                Report("Outlook: body " & _body.Replace(vbCr, "\r").Replace(vbLf, "\n"))
            End Set
        End Property

        ''' <summary>One line on standard output; a closed or broken output is no error of the mail.</summary>
        Friend Shared Sub Report(line As String)
            Try
                Console.WriteLine(line)
                Console.Out.Flush()
            Catch ex As System.IO.IOException
            End Try
        End Sub

    End Class

    Public Class Attachments

        ''' <summary>Attaches a file (a line on standard output). A missing file throws, as in Outlook.</summary>
        Public Sub Add(Source As Object)
            Dim path As String = CStr(Source)
            If path Is Nothing OrElse Not (System.IO.File.Exists(path.Replace("\"c, "/"c)) OrElse System.IO.File.Exists(path)) Then
                Throw New System.IO.FileNotFoundException("Cannot find this file.", path)
            End If
            MailItem.Report("Outlook: attachment " & path)
        End Sub

    End Class

End Namespace
