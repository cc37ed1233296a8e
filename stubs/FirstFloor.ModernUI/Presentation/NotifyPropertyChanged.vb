' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
Imports System.ComponentModel

Namespace FirstFloor.ModernUI.Presentation
    ''' <summary>Base class for data objects that tell bindings when a property changes.</summary>
    Public MustInherit Class NotifyPropertyChanged
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
