' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
Imports System.ComponentModel

Namespace FirstFloor.ModernUI
    Public NotInheritable Class ModernUIHelper
        Private Shared isInDesignModeValue As Boolean?

        Private Sub New()
        End Sub

        ''' <summary>True when the code runs inside a XAML designer rather than the program.</summary>
        Public Shared ReadOnly Property IsInDesignMode As Boolean
            Get
                If Not isInDesignModeValue.HasValue Then
                    isInDesignModeValue = DesignerProperties.GetIsInDesignMode(New DependencyObject())
                End If
                Return isInDesignModeValue.Value
            End Get
        End Property
    End Class
End Namespace
