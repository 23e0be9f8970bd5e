' Stands in for Chilkat.Socket, the socket class of the Chilkat component library. No unlock code
' is held, so UnlockComponent always refuses and the program's licence checks stay in force.
' Connect, SendString and ReceiveToCRLF work over a real TCP connection (System.Net.Sockets).

Namespace Chilkat

    Public Class Socket

        Private _client As System.Net.Sockets.TcpClient
        Private _stream As System.IO.Stream
        Private _lastError As String = ""

        ''' <summary>Always False: there is no unlock code here, so the component stays locked.</summary>
        Public Function UnlockComponent(unlockCode As String) As Boolean
            _lastError = "UnlockComponent: the component was not unlocked (no unlock code is held)."
            Return False
        End Function

        ''' <summary>What went wrong in the last call that failed.</summary>
        Public ReadOnly Property LastErrorText As String
            Get
                Return _lastError
            End Get
        End Property

        ''' <summary>
        ''' Connects to hostname:port within maxWaitMs milliseconds (0 or less waits as long as the
        ''' system does); with ssl True, TLS is spoken over the connection.
        ''' </summary>
        Public Function Connect(hostname As String, port As Integer, ssl As Boolean, maxWaitMs As Integer) As Boolean
            CloseConnection()
            Dim client As New System.Net.Sockets.TcpClient()
            Try
                Dim pending As System.Threading.Tasks.Task = client.ConnectAsync(hostname, port)
                Dim done As Boolean
                If maxWaitMs > 0 Then
                    done = pending.Wait(maxWaitMs)
                Else
                    pending.Wait()
                    done = True
                End If
                If Not done Then
                    Throw New TimeoutException("No connection within " & maxWaitMs & " ms.")
                End If
                Dim stream As System.IO.Stream = client.GetStream()
                If maxWaitMs > 0 Then
                    stream.ReadTimeout = maxWaitMs
                    stream.WriteTimeout = maxWaitMs
                End If
                If ssl Then
                    Dim tls As New System.Net.Security.SslStream(stream, False)
                    tls.AuthenticateAsClient(hostname)
                    stream = tls
                End If
                _client = client
                _stream = stream
                _lastError = ""
                Return True
            Catch ex As Exception
                client.Close()
                _lastError = "Connect to " & hostname & ":" & port & " failed: " & Innermost(ex).Message
                Return False
            End Try
        End Function

        ''' <summary>Sends the text (UTF-8) on the connection.</summary>
        Public Function SendString(stringToSend As String) As Boolean
            If _stream Is Nothing Then
                _lastError = "SendString: not connected."
                Return False
            End If
            Try
                Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(If(stringToSend, ""))
                _stream.Write(bytes, 0, bytes.Length)
                _stream.Flush()
                _lastError = ""
                Return True
            Catch ex As Exception
                _lastError = "SendString failed: " & Innermost(ex).Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Reads until a CRLF arrives and returns the text with the CRLF; Nothing when the
        ''' connection fails, times out or closes first.
        ''' </summary>
        Public Function ReceiveToCRLF() As String
            If _stream Is Nothing Then
                _lastError = "ReceiveToCRLF: not connected."
                Return Nothing
            End If
            Try
                Dim received As New System.IO.MemoryStream()
                Dim previous As Integer = -1
                Do
                    Dim b As Integer = _stream.ReadByte()
                    If b < 0 Then
                        _lastError = "ReceiveToCRLF: the connection closed before a CRLF arrived."
                        Return Nothing
                    End If
                    received.WriteByte(CByte(b))
                    If previous = 13 AndAlso b = 10 Then Exit Do
                    previous = b
                Loop
                _lastError = ""
                Return System.Text.Encoding.UTF8.GetString(received.ToArray())
            Catch ex As Exception
                _lastError = "ReceiveToCRLF failed: " & Innermost(ex).Message
                Return Nothing
            End Try
        End Function

        Private Sub CloseConnection()
            If _stream IsNot Nothing Then _stream.Dispose()
            If _client IsNot Nothing Then _client.Close()
            _stream = Nothing
            _client = Nothing
        End Sub

        Private Shared Function Innermost(ex As Exception) As Exception
            Dim agg As AggregateException = TryCast(ex, AggregateException)
            If agg IsNot Nothing Then ex = agg.Flatten().InnerExceptions(0)
            While ex.InnerException IsNot Nothing
                ex = ex.InnerException
            End While
            Return ex
        End Function

    End Class

End Namespace
