Imports System.IO
Imports System.Text


Public Class ApiTests
    Private Shared cachePath As String

    ''' <summary>
    ''' True only in DEBUG builds, so release builds never record service responses.
    ''' </summary>
    Shared ReadOnly Property IsCacheApi As Boolean
        Get
#If DEBUG Then
            Return True
#Else
            Return False
#End If
        End Get
    End Property

    Shared ReadOnly Property IsCacheLongPool As Boolean
        Get
#If DEBUG Then
            Return True
#Else
            Return False
#End If
        End Get
    End Property

    ''' <summary>
    ''' Runs on every Save and load, but resolves the path only once per process.
    ''' </summary>
    Private Shared Sub Init()
        If cachePath.IsNullOrEmpty Then
            ' Walks three levels up from the working directory, e.g. Sln\Proj\bin\Debug gives Sln.
            Dim parent As DirectoryInfo = Directory.GetParent(Directory.GetParent(Directory.GetParent(Directory.GetCurrentDirectory()).FullName).FullName)
            ' Throws unless the solution file is found there, so responses are never written
            ' outside the source tree; cachePath stays empty then, and the next call checks again.
            If Not File.Exists(Path.Combine(parent.FullName, "MicroVK.sln")) Then Throw New Exception()
            cachePath = Path.Combine(parent.FullName, "ApiCache")
        End If
    End Sub

    ''' <summary>
    ''' The returned task carries any failure (no solution file, a method name without a dot, the
    ''' file still open by an earlier save) to the caller instead of the dispatcher.
    ''' </summary>
    Async Shared Function Save(Of T)(vkResponse As VKResponse(Of T), method As String, postString As String) As Task
        Init()
        ' The method must contain a dot; "messages.get" is saved as ApiCache\messages\get.json,
        ' and a name without a dot throws.
        Dim parts = method.Split("."c)
        Dim dir As String = parts(0)
        Dim name = parts(1) & ".json"
        Dim dirPath = Path.Combine(cachePath, dir)
        If Not Directory.Exists(dirPath) Then Directory.CreateDirectory(dirPath)
        Dim cacheResponse As New CacheResponse(Of T)(vkResponse, method, postString)
        Dim json As String = Await MyJsonConvert.SerializeObjectAsync(cacheResponse)
        ' Each call overwrites the file for that method, whatever postString holds, so only the
        ' latest response is kept.
        Await WriteTextAsync(Path.Combine(dirPath, name), json)
    End Function

    Async Shared Function WriteTextAsync(filePath As String, text As String) As Task
        Dim encodedText As Byte() = Encoding.UTF8.GetBytes(text)
        Using sourceStream As New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None, 4096, True)
            Await sourceStream.WriteAsync(encodedText, 0, encodedText.Length)
        End Using
    End Function

    Async Shared Function LoadTextAsync(filePath As String) As Task(Of String)
        Using sourceStream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None, 4096, True)
            ' The buffer matches the file length, so an empty file yields an empty string.
            Dim encodedText As Byte() = New Byte(sourceStream.Length - 1) {}
            Await sourceStream.ReadAsync(encodedText, 0, sourceStream.Length)
            Return Encoding.UTF8.GetString(encodedText)
        End Using
    End Function


    Async Shared Function LoadLongPollUpdatesAsync() As Task(Of String)
        Init()
        ' Always reads the single file LongPoolTest\1_updates.json, and throws if it is missing.
        Return Await LoadTextAsync(Path.Combine(Path.Combine(cachePath, "LongPoolTest"), 1 & "_updates.json"))
    End Function
End Class
