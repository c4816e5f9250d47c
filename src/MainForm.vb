Public Class MainForm

    ' Both windows open through their default instances: SavePrefs reads PrefForm's, and a closed
    ' window's default instance is made anew, so PrefForm's Load reads the settings again.
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        VDJ2tagsMain.Show()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        PrefForm.Show()
    End Sub
End Class
