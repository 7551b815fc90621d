' Stand-in support: the plain text file that describes the simulated hardware (FTDI devices,
' RFID reader, barcode scanner, tags in the field, barcode scans). Its path comes from the
' TAGINIT_DEVICES environment variable, by default devices.txt beside this library.
Imports System.IO

Namespace Global.RenleTro.Devices

    Public Module DeviceFile

        Private ReadOnly s_Lock As New Object

        Public ReadOnly Property FilePath As String
            Get
                Dim p = Environment.GetEnvironmentVariable("TAGINIT_DEVICES")
                If String.IsNullOrEmpty(p) Then p = Path.Combine(Path.GetDirectoryName(GetType(DeviceFile).Assembly.Location), "devices.txt")
                Return p
            End Get
        End Property

        ''' <summary>The records of the file, each split into its fields; none when it is missing.</summary>
        Public Function Records(kind As String) As List(Of String())
            Dim result As New List(Of String())
            For Each line In ReadLines()
                If line.Trim = "" OrElse line.TrimStart.StartsWith("#") Then Continue For
                Dim f = line.Split("|"c).Select(Function(s) s.Trim).ToArray
                If f(0).Equals(kind, StringComparison.OrdinalIgnoreCase) Then result.Add(f)
            Next
            Return result
        End Function

        Private Function ReadLines() As String()
            SyncLock s_Lock
                For attempt = 1 To 5
                    Try
                        If Not File.Exists(FilePath) Then Return New String() {}
                        Return File.ReadAllLines(FilePath)
                    Catch ex As IOException
                        Thread.Sleep(20)
                    End Try
                Next
            End SyncLock
            Return New String() {}
        End Function

        ''' <summary>Replaces the EPC of the tag line that holds oldEpc with newEpc.</summary>
        Public Function ReplaceTag(oldEpc As String, newEpc As String) As Boolean
            SyncLock s_Lock
                Dim lines = ReadLines()
                For i = 0 To lines.Length - 1
                    Dim f = lines(i).Split("|"c)
                    If f.Length > 1 AndAlso f(0).Trim.Equals("tag", StringComparison.OrdinalIgnoreCase) AndAlso
                       f(1).Trim.Equals(oldEpc, StringComparison.OrdinalIgnoreCase) Then
                        f(1) = newEpc
                        lines(i) = String.Join("|", f)
                        ' Written beside it and swapped in, so a reader never sees half a file.
                        File.WriteAllLines(FilePath & ".tmp", lines)
                        File.Replace(FilePath & ".tmp", FilePath, Nothing)
                        Return True
                    End If
                Next
            End SyncLock
            Return False
        End Function

    End Module

End Namespace
