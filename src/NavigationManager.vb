' Keeps a back stack of flyout settings so that closing a flyout with its button reopens the
' previous one. FlyoutsOptions holds what ShowFlyout needs to reopen a panel.
' FlyoutOnIsOpenChanged pushes each opened flyout onto the stack. It and FlyoutsClose pop the top
' entry and reopen the one below it, or close the flyout when none remains.
Imports System.Windows.Controls
Imports MicroVK.Controls.StickItems.Classes
Imports System.Threading.Tasks.AwaiterExtensions

Public Class FlyoutsOptions
    Public Pos As MahApps.Metro.Controls.Position
    Public Uri As String
    Public TitleFlyout As String
    Public Stretch As Boolean
    Public CustomWidth As Integer
    Public IsReload As Boolean
End Class
Public Class NavigationManager
    Private Shared FlyoutsHistory As New List(Of FlyoutsOptions)
    Public Shared Sub OpenComments(post As ApiTypes.wall_post)
        OtherApi.MyWindow.ShowFlyout(MahApps.Metro.Controls.Position.Right, "Content/ControlComments.xaml#" & {{"owner_id", post.owner_id.ToString}, {"post_id", post.id.ToString}, {"type", post.type.ToString}}.ToUrlParametr, My.Resources.comments, False, 0, True)
    End Sub
    Public Shared Sub FlyoutOnIsOpenChanged(Optional from_button As Boolean = False)

        If Flyout.IsOpen Then
            ' A flyout with the same Uri moves to the end instead of being listed twice; when none
            ' matches, removing Nothing changes nothing.
            FlyoutsHistory.Remove(FlyoutsHistory.FirstOrDefault(Function(options) options.Uri = OtherApi.MyWindow.FlyoutsOptions.Uri))
            FlyoutsHistory.Add(OtherApi.MyWindow.FlyoutsOptions)
        Else
            If from_button Then
                If FlyoutsHistory.Any Then
                    ' The top entry is the flyout just closed, so it is dropped and the one below
                    ' it, if any, is reopened.
                    FlyoutsHistory.RemoveAt(FlyoutsHistory.Count - 1)
                    Dim lastOptions As FlyoutsOptions = FlyoutsHistory.LastOrDefault
                    If lastOptions IsNot Nothing Then
                        OtherApi.MyWindow.ShowFlyout(lastOptions.Pos, lastOptions.Uri, lastOptions.TitleFlyout, lastOptions.Stretch, lastOptions.CustomWidth, False)
                    End If
                End If
            Else
                ' Closing by any other path forgets the whole history.
                FlyoutsHistory.Clear()
            End If
        End If
    End Sub
    Public Shared Sub FlyoutsClose()
        ' With an empty stack or a single entry the flyout is simply closed; otherwise the entry
        ' below the top is reopened.
        If FlyoutsHistory.Any Then
            FlyoutsHistory.RemoveAt(FlyoutsHistory.Count - 1)
            Dim lastOptions As FlyoutsOptions = FlyoutsHistory.LastOrDefault
            If lastOptions IsNot Nothing Then
                OtherApi.MyWindow.ShowFlyout(lastOptions.Pos, lastOptions.Uri, lastOptions.TitleFlyout, lastOptions.Stretch, lastOptions.CustomWidth, False)
            Else
                OtherApi.MyWindow.Flyout.IsOpen = False
            End If
        Else
            OtherApi.MyWindow.Flyout.IsOpen = False
        End If
    End Sub
    Public Shared ReadOnly Property Flyout As MahApps.Metro.Controls.Flyout
        Get
            Return OtherApi.MyWindow.Flyout
        End Get
    End Property

End Class
