''' <summary>
''' Shows the CreateLog and ConfirmTagMod settings as two check boxes when the form loads. Button1
''' calls SavePrefs and then closes the form, Button2 closes it without calling SavePrefs, and
''' Button3 calls SavePrefs while leaving the form open.
''' </summary>
Public Class PrefForm

    Private Sub PrefForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Settings.CreateLog = True Then
            CreateLogCheck.Checked = True
        Else
            CreateLogCheck.Checked = False
        End If

        If My.Settings.ConfirmTagMod = True Then
            ConfirmModCheck.Checked = True
        Else
            ConfirmModCheck.Checked = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SavePrefs()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the preferences be applied without dismissing the dialog.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SavePrefs()
    End Sub
End Class
