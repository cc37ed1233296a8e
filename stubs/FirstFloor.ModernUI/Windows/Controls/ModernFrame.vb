' Stand-in for FirstFloor.ModernUI (not served by NuGet here): only the members MicroVK uses.
' Loads pages synchronously and keeps each loaded page; no history, no transitions.
Imports FirstFloor.ModernUI.Windows.Navigation

Namespace FirstFloor.ModernUI.Windows.Controls
    ''' <summary>
    ''' Shows the page that its Source names. The page is loaded with Application.LoadComponent
    ''' from the path part of the Uri (relative to the application); the part after '#' is handed
    ''' to the page as a fragment. IContent pages are told of each step. A page once loaded is kept
    ''' by its path and shown again when its path comes back; a Source of Nothing forgets them.
    ''' </summary>
    Public Class ModernFrame
        Inherits ContentControl

        Public Shared ReadOnly SourceProperty As DependencyProperty =
            DependencyProperty.Register("Source", GetType(Uri), GetType(ModernFrame),
                                        New FrameworkPropertyMetadata(Nothing, AddressOf OnSourceChanged))

        ''' <summary>Path part of the Uri of the page now shown; Nothing when there is none.</summary>
        Private currentPath As String
        ''' <summary>The pages loaded so far, by path.</summary>
        Private ReadOnly pages As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Property Source As Uri
            Get
                Return DirectCast(GetValue(SourceProperty), Uri)
            End Get
            Set(value As Uri)
                SetValue(SourceProperty, value)
            End Set
        End Property

        Private Shared Sub OnSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, ModernFrame).Navigate(DirectCast(e.NewValue, Uri))
        End Sub

        Private Sub Navigate(newSource As Uri)
            Dim path As String = Nothing
            Dim fragment As String = Nothing
            If newSource IsNot Nothing Then SplitUri(newSource, path, fragment) Else pages.Clear()

            ' Same page, only the fragment differs: the loaded page stays and gets the new fragment.
            If path IsNot Nothing AndAlso Content IsNot Nothing AndAlso
               String.Equals(path, currentPath, StringComparison.OrdinalIgnoreCase) Then
                Dim samePage = TryCast(Content, IContent)
                If samePage IsNot Nothing AndAlso fragment IsNot Nothing Then
                    samePage.OnFragmentNavigation(New FragmentNavigationEventArgs(fragment))
                End If
                Return
            End If

            Dim oldPage = TryCast(Content, IContent)
            Dim newContent As Object = Nothing
            If path IsNot Nothing AndAlso Not pages.TryGetValue(path, newContent) Then
                newContent = Application.LoadComponent(New Uri(path, UriKind.Relative))
                pages(path) = newContent
            End If

            If oldPage IsNot Nothing Then oldPage.OnNavigatedFrom(New NavigationEventArgs())

            Content = newContent
            currentPath = path

            Dim newPage = TryCast(newContent, IContent)
            If newPage IsNot Nothing Then
                newPage.OnNavigatedTo(New NavigationEventArgs())
                If fragment IsNot Nothing Then newPage.OnFragmentNavigation(New FragmentNavigationEventArgs(fragment))
            End If
        End Sub

        ''' <summary>
        ''' "Pages/A.xaml#x=1" gives path "Pages/A.xaml" and fragment "x=1"; with no '#' the fragment
        ''' is Nothing. A leading '/' is dropped, so the path is relative to the application.
        ''' </summary>
        Private Shared Sub SplitUri(uri As Uri, ByRef path As String, ByRef fragment As String)
            Dim text As String
            If uri.IsAbsoluteUri Then
                ' pack://application:,,,/Pages/A.xaml#x=1
                text = Uri.UnescapeDataString(uri.AbsolutePath) & uri.Fragment
            Else
                text = uri.OriginalString
            End If

            Dim hash = text.IndexOf("#"c)
            If hash >= 0 Then
                fragment = text.Substring(hash + 1)
                text = text.Substring(0, hash)
            Else
                fragment = Nothing
            End If
            path = text.TrimStart("/"c)
        End Sub
    End Class
End Namespace
