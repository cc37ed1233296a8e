' Code-behind that only builds the control's XAML-defined layout, with no state or logic.
#Region "Imports "
Imports System.Windows.Controls
#End Region

Public NotInheritable Class ContentPeakEq
Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
