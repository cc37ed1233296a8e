Imports System.Windows.Media.Animation
Imports FirstFloor.ModernUI.Windows
Imports MicroVK.MicroVKTypes

Partial Public NotInheritable Class ControllNotificationBBCode
    Inherits UserControl
    ''' <summary>
    ''' Only loads the XAML, which declares no content, so nothing renders.
    ''' </summary>
    Public Sub New()

        ' Этот вызов является обязательным для конструктора.
        InitializeComponent()

        ' Добавьте все инициализирующие действия после вызова InitializeComponent().

    End Sub

End Class
