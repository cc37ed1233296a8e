Imports MicroVK.ApiTypes

''' <summary>
''' One reply of the API: either response or [error] is set.
''' </summary>
Public Class VKResponse(Of T)
    Public Property [error] As VKError
    Public Property response As T
End Class

Public Class VKList(Of T)
    Public Property count As Integer
    Public Property items As List(Of T)
End Class

''' <summary>
''' A list asked with extended=1: the authors of the items come along.
''' </summary>
Public Class ExVKList(Of T)
    Inherits VKList(Of T)
    Public Property profiles As user()
    Public Property groups As group()
End Class

Public Class NewsFeedVKList(Of T)
    Inherits ExVKList(Of T)
End Class
