' Stands in for System.Management (WMI), whose queries throw NotImplementedException under Mono.
' Only the Win32_LogicalDisk query is answered: one disk, "C:", standing for this machine's root
' file system, whose VolumeSerialNumber is read from that file system (its statfs id, as
' `stat -f -c %i /` prints it, folded to the 8 hex digits of a Windows volume serial).

Imports System.Text.RegularExpressions

Namespace System.Management

    ''' <summary>Runs a WQL query of the form "Select a, b from Class [where Prop='value']".</summary>
    Public Class ManagementObjectSearcher

        Private ReadOnly _query As String

        Public Sub New(queryString As String)
            _query = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim m As Match = Regex.Match(If(_query, ""),
                "^\s*select\s+(?<props>.+?)\s+from\s+(?<cls>\w+)(\s+where\s+(?<wprop>\w+)\s*=\s*'(?<wval>[^']*)')?\s*$",
                RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then
                Throw New ArgumentException("Query not understood here: " & _query)
            End If
            Dim cls As String = m.Groups("cls").Value
            Dim rows As List(Of Dictionary(Of String, Object))
            If String.Equals(cls, "Win32_LogicalDisk", StringComparison.OrdinalIgnoreCase) Then
                rows = LogicalDisks()
            Else
                Throw New NotSupportedException("Only Win32_LogicalDisk is answered here, not " & cls & ".")
            End If

            Dim selected As New List(Of String)
            For Each p As String In m.Groups("props").Value.Split(","c)
                selected.Add(p.Trim())
            Next
            Dim all As Boolean = selected.Contains("*")

            Dim result As New List(Of ManagementObject)
            For Each row As Dictionary(Of String, Object) In rows
                If m.Groups("wprop").Success Then
                    Dim v As Object = Nothing
                    If Not row.TryGetValue(m.Groups("wprop").Value, v) OrElse
                       Not String.Equals(CStr(v), m.Groups("wval").Value, StringComparison.OrdinalIgnoreCase) Then
                        Continue For
                    End If
                End If
                Dim props As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each kv As KeyValuePair(Of String, Object) In row
                    If all OrElse selected.Exists(Function(s) String.Equals(s, kv.Key, StringComparison.OrdinalIgnoreCase)) Then
                        props(kv.Key) = kv.Value
                    End If
                Next
                result.Add(New ManagementObject(props))
            Next
            Return New ManagementObjectCollection(result)
        End Function

        ' One logical disk: "C:", this machine's root file system.
        Private Shared Function LogicalDisks() As List(Of Dictionary(Of String, Object))
            Dim disk As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            disk("DeviceID") = "C:"
            disk("VolumeSerialNumber") = RootVolumeSerial()
            Return New List(Of Dictionary(Of String, Object)) From {disk}
        End Function

        ''' <summary>
        ''' The root file system's id from statfs (via stat -f), its two 32-bit halves XORed into
        ''' 8 upper-case hex digits. Where that gives nothing, the root mount's device number from
        ''' /proc/self/mountinfo stands in. Nothing when neither can be read.
        ''' </summary>
        Private Shared Function RootVolumeSerial() As String
            Dim fsid As String = ReadStatFsId()
            If fsid IsNot Nothing Then
                Dim value As ULong = Convert.ToUInt64(fsid, 16)
                Dim folded As UInteger = CUInt(value >> 32) Xor CUInt(value And &HFFFFFFFFUL)
                If folded <> 0UI Then Return folded.ToString("X8")
            End If
            Dim dev As String = RootDeviceNumber()
            If dev IsNot Nothing Then
                Dim parts As String() = dev.Split(":"c)
                Dim major As UInteger = UInteger.Parse(parts(0))
                Dim minor As UInteger = UInteger.Parse(parts(1))
                Return ((major << 20) Or (minor And &HFFFFFUI)).ToString("X8")
            End If
            Return Nothing
        End Function

        Private Shared Function ReadStatFsId() As String
            Try
                Dim psi As New System.Diagnostics.ProcessStartInfo("stat", "-f -c %i /")
                psi.UseShellExecute = False
                psi.RedirectStandardOutput = True
                psi.RedirectStandardError = True
                psi.CreateNoWindow = True
                Using proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
                    Dim text As String = proc.StandardOutput.ReadToEnd().Trim()
                    proc.StandardError.ReadToEnd()
                    If Not proc.WaitForExit(10000) Then
                        proc.Kill()
                        Return Nothing
                    End If
                    If proc.ExitCode = 0 AndAlso Regex.IsMatch(text, "^[0-9a-fA-F]{1,16}$") Then Return text
                End Using
            Catch
            End Try
            Return Nothing
        End Function

        ' Field 3 of the mountinfo line whose mount point (field 5) is "/": "major:minor".
        Private Shared Function RootDeviceNumber() As String
            Try
                Dim found As String = Nothing
                For Each line As String In System.IO.File.ReadAllLines("/proc/self/mountinfo")
                    Dim f As String() = line.Split(" "c)
                    If f.Length > 4 AndAlso f(4) = "/" AndAlso Regex.IsMatch(f(2), "^\d+:\d+$") Then found = f(2)
                Next
                Return found
            Catch
                Return Nothing
            End Try
        End Function

    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable(Of ManagementObject)

        Private ReadOnly _items As List(Of ManagementObject)

        Friend Sub New(items As List(Of ManagementObject))
            _items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ManagementObject) Implements IEnumerable(Of ManagementObject).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function

    End Class

    ''' <summary>One result row; its properties are read by name (any letter case).</summary>
    Public Class ManagementObject

        Private ReadOnly _props As Dictionary(Of String, Object)

        Friend Sub New(props As Dictionary(Of String, Object))
            _props = props
        End Sub

        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                Dim v As Object = Nothing
                If _props.TryGetValue(propertyName, v) Then Return v
                Throw New ArgumentException("Not found: " & propertyName)
            End Get
        End Property

    End Class

End Namespace
