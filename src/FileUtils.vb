Imports System.IO
Imports System.Text


Public Class FileUtils


    Public Shared Async Function ReadTextAsync(filePath As String) As Task(Of String)
        Try
            ' A missing file gives an empty string instead of an exception, which ReadJsonAsync
            ' turns into a fresh default T.
            If Not File.Exists(filePath) Then Return String.Empty
            ' FileShare.ReadWrite lets the read open the file even while another handle has it
            ' open for writing.
            Using sourceStream As FileStream = File.Open(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                ' VB array bounds are inclusive, so Length - 1 allocates exactly Length bytes.
                Dim result As Byte() = New Byte(sourceStream.Length - 1) {}
                Await sourceStream.ReadAsync(result, 0, sourceStream.Length)
                Dim encoding = New UTF8Encoding(False)
                Dim text = encoding.GetString(result)
                ' GetString keeps a leading EF BB BF as the single character U+FEFF, so dropping
                ' one character removes it; e.g. bytes EF BB BF 41 decode to two characters and
                ' leave "A".
                If result.Length > 2 AndAlso result(0) = &HEF AndAlso result(1) = &HBB AndAlso result(2) = &HBF Then
                    text = text.Substring(1)
                End If
                Return text
            End Using
        Catch ex As Exception
            ' Errors are reported and swallowed, so callers see the same empty string as for a
            ' missing or empty file.
            MetricaManager.ReportError(ex.Message, ex)
            Return String.Empty
        End Try
    End Function

    Public Shared Async Function WriteTextAsync(filePath As String, text As String) As Task
        Try
            ' FileMode.Create truncates an existing file, so shorter new text leaves no trailing
            ' bytes behind.
            Using sourceStream As FileStream = File.Open(filePath, FileMode.Create, FileAccess.Write)
                ' GetBytes emits no byte order mark.
                Dim result As Byte() = Encoding.UTF8.GetBytes(text)
                Await sourceStream.WriteAsync(result, 0, result.Length)
            End Using
        Catch ex As Exception
            MetricaManager.ReportError(ex.Message, ex)
        End Try
    End Function

    Public Shared Async Function ReadJsonAsync(Of T As New)(filePath As String) As Task(Of T)
        Try
            Dim readText = Await ReadTextAsync(filePath)

            If readText.IsNullOrEmpty() Then
                Return New T()
            End If

            Dim result = Await MyJsonConvert.DeserializeObjectAsync(Of T)(readText)
            Return result
        Catch ex As Exception
            MetricaManager.ReportError(ex.Message, ex)
            Return New T()
        End Try
    End Function

    ''' <summary>
    ''' Awaiting the task keeps a second save or a read of the file from meeting it still open.
    ''' </summary>
    Public Shared Async Function WriteJsonAsync(filePath As String, o As Object) As Task
        ' Serialization errors propagate to the caller, while write errors are reported and
        ' swallowed inside WriteTextAsync.
        Dim json = Await MyJsonConvert.SerializeObjectAsync(o)
        Await WriteTextAsync(filePath, json)
    End Function
End Class
