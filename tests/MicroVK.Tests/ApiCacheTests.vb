Imports MicroVK

''' <summary>
''' The recorded answers of DEBUG builds (ApiTests), kept beside the solution file only.
''' </summary>
Public Class ApiCacheTests
    <Fact>
    Public Async Function EveryCallRefusesWhereNoSolutionFileIs() As Task
        ' Three folders above the tests' output folder hold no MicroVK.sln; a failed first call
        ' leaves no cache folder behind for the next one.
        Await Assert.ThrowsAsync(Of Exception)(Function() ApiTests.LoadLongPollUpdatesAsync())
        Await Assert.ThrowsAsync(Of Exception)(Function() ApiTests.LoadLongPollUpdatesAsync())
    End Function
End Class
