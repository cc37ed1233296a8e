' Declares an empty WPF user control and an empty, Friend-only DesignTimeNotificationData class.
Imports System.Windows.Controls
Public NotInheritable Class MyUserControl1
    Inherits UserControl
End Class

Friend Class DesignTimeNotificationData
   Public Sub New()
    End Sub
End Class
