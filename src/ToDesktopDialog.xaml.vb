' Prompts for a name, prefilled from the constructor, and a compact-view choice. Confirm stores
' the edited name and checkbox state and sets Result True before hiding. Cancel only hides,
' leaving Result False and UserName unchanged.
Imports System.Windows.Controls
Imports FirstFloor.ModernUI.Windows.Controls
Imports FirstFloor.ModernUI.Presentation
Imports System.Windows
Imports System

Public NotInheritable Class ToDesktopDialog
    Inherits ModernDialog

    Public Result As Boolean
    Public UserName As String
    ''' <summary>
    ''' Nullable to match CheckBox.IsChecked; it stays Nothing unless the user confirms.
    ''' </summary>
    Public IsCompactView As Boolean?

    Sub New(name As string)
        ' Set before InitializeComponent because the Initialized handler copies it into the text
        ' box.
        UserName = name
        InitializeComponent()
    End Sub

    Private Sub ToDesktopDialog_OnInitialized(sender As Object, e As EventArgs)
        NameTextBox.Text = UserName
        NameTextBox.SelectAll()

        Buttons = New List(Of Button)({
            New Button With {
                .Content = My.Resources.cancel,
                .Style = FindResource("MySystemButton"),
                .Margin = New Thickness(0, 0, 8, 0),
                .Command = New RelayCommand(
                Sub(o)
                    Hide()
                End Sub)
            },
            New Button With {
                .Content = My.Resources.confirmation,
                .Command = New RelayCommand(
                Sub(o)
                    Result = True
                    UserName = NameTextBox.Text
                    IsCompactView = CompactViewCheckBox.IsChecked
                    Hide()
                End Sub)
            }
        })

        NameTextBox.Focus()
    End Sub

End Class
