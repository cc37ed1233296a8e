' Lists the enabled installed speech voices, stores the chosen voice by name in settings and
' speaks test text. On load, the list is rebuilt and the saved voice is reselected. Any failure is
' shown in ErrorTextBlock and reported.
Imports System.Windows
Imports System.Windows.Controls
Public NotInheritable Class NotificationVoice
    Private Sub ComboBox1_OnSelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If ComboBox1.SelectedItem IsNot Nothing Then
            My.Settings.Voice = TryCast(ComboBox1.SelectedItem, System.Speech.Synthesis.VoiceInfo).Name
        End If
    End Sub

    Private Sub NotificationVoice_OnLoaded(sender As Object, e As RoutedEventArgs)
        Speak.Init()

        ComboBox1.Items.Clear()
        ErrorTextBlock.Text = ""

        Try

            For Each item In Speak.SpeechSynthesizer1.GetInstalledVoices

                If item.Enabled Then
                    ComboBox1.Items.Add(item.VoiceInfo)
                End If
            Next

            ' The first voice whose name matches the saved one is selected, which fires the
            ' selection handler and saves the same name again.
            For Each item As System.Speech.Synthesis.VoiceInfo In ComboBox1.Items
                If item.Name = My.Settings.Voice Then
                    ComboBox1.SelectedItem = item
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErrorTextBlock.Text = ex.Message
            MetricaManager.ReportError(ex.Message, ex)
        End Try

        ' This also runs after an error, so voices added before the failure still get a default,
        ' and selecting index 0 saves that voice's name through the handler.
        If (ComboBox1.Items.Count > 0) AndAlso (ComboBox1.SelectedItem Is Nothing) Then
            ComboBox1.SelectedIndex = 0
        End If
    End Sub

    Private Sub TestButton_OnClick(sender As Object, e As RoutedEventArgs)
        Speak.SpeakText(VoiceTestTextBox.Text)
    End Sub
End Class
