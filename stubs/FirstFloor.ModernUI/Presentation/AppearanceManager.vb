' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
Namespace FirstFloor.ModernUI.Presentation
    ''' <summary>Swaps the application's theme resource dictionary.</summary>
    Public NotInheritable Class AppearanceManager
        Public Shared ReadOnly Property Current As New AppearanceManager()

        ''' <summary>The dictionary this manager merged last; the next theme replaces it.</summary>
        Private themeDictionary As ResourceDictionary

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Setting it loads the ResourceDictionary at that Uri (relative Uris are relative to the
        ''' application) into Application.Current.Resources.MergedDictionaries, in place of the
        ''' theme set before. Dictionaries merged by other means stay.
        ''' </summary>
        Public WriteOnly Property ThemeSource As Uri
            Set(value As Uri)
                Dim dictionaries = Application.Current.Resources.MergedDictionaries
                Dim newDictionary As New ResourceDictionary With {.Source = value}
                dictionaries.Add(newDictionary)
                If themeDictionary IsNot Nothing Then dictionaries.Remove(themeDictionary)
                themeDictionary = newDictionary
            End Set
        End Property
    End Class
End Namespace
