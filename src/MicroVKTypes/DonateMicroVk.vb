' Donation records, kept in an observable collection that notifies bound views when items change.
Imports System.Collections.ObjectModel

Namespace MicroVKTypes
Public Class DonateMicroVk
    Public Property Dat As String
    Public Property Count As String
    Public Property Service As String
End Class

Public Class DonatesMicroVk
    Inherits ObservableCollection(Of DonateMicroVk)
End Class
End Namespace
