''' <summary>
''' One open dialog in MessagesManager.DialogsTabControl. Description holds the dialog's fragment,
''' "user_id=N" or "chat_id=N" (ApiHelper.GetFragment), by which CloseDialog finds the tab.
''' </summary>
Public Class MyTabItem
    Inherits TabItem
    Public Property Description As String
End Class
