' Two shared helpers. One downloads an image for each smile file in a fixed folder; the other
' follows a URL's redirects to learn where it ends. Both pass errors to NetworkManager.AddError
' instead of throwing.
Imports System.IO
Imports System.Net
Imports MicroVK.CSharp.Others

Public Class MicroVKUtils
    Public Shared Async Sub UpdateSmiles()
        Dim files = Directory.GetFiles("D:\Project\MicroVK_Git\MicroVK\MicroVK.Smiles\Smile")
        Dim webClient As New WebClient()
        Dim count = files.Count
        Dim i As Integer = 0
        For Each file In files
            i += 1
            Dim smileName As String = Path.GetFileNameWithoutExtension(file)
            Dim vkSmile = OtherApi.GetVkSmile(smileName)
            ' The smile's text is encoded with code page 1201 and its bytes written as hex without
            ' dashes, e.g. bytes 0xAB 0xCD give ABCD, which names the image to fetch.
            Dim vkSmileUniCode = BitConverter.ToString(System.Text.Encoding.GetEncoding(1201).GetBytes(vkSmile)).Replace("-", "")
            Try
                Await webClient.DownloadFileTaskAsync("https://vk.com/images/emoji/" & vkSmileUniCode & ".png", "D:\Project\MicroVK_Git\MicroVK\MicroVK.Smiles\SmilesVK\" & smileName & ".png")
            Catch ex As Exception
                NetworkManager.AddError(ex)
            End Try
            ' The 500 ms pause also follows a failed download before the next file.
            Await NetHelper.Delay(500, Nothing)

        Next
    End Sub

    Public Shared Async Function GetRedirect(url As String) As Task(Of String)
        ' The blocking request runs through NetHelper.RunTask and overwrites url inside the
        ' lambda, so the result is the final address, or the input unchanged when the request
        ' fails.
        Await NetHelper.RunTask(Sub()
                                    Dim request As WebRequest = WebRequest.Create(url)
                                    Try
                                        Using response As WebResponse = request.GetResponse()
                                            url = If(response.ResponseUri.ToString(), url)
                                        End Using
                                    Catch ex As Exception
                                        NetworkManager.AddError(ex)
                                    End Try
                                End Sub)
        Return url
    End Function
End Class
