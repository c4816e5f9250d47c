''' <summary>
''' Button2 lets the user pick a VirtualDj XML database into XMLFileToProcess and enables Button1
''' only when that path exists. Button1 then runs Read_XML_5_T on it, with optional logging, and
''' Button3 closes the form.
''' </summary>
Public Class VDJ2tagsMain

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each run opens the log, which Read_XML_5_T closes at its end. Output mode overwrites any
        ' earlier log; Print writes to file number 200.
        If My.Settings.CreateLog = True Then FileOpen(200, "C:\VDJDBManagerLog.txt", OpenMode.Output)
        If My.Settings.CreateLog = True Then Print(200, "VirtualDj DB XML File selected: " & XMLFileToProcess & vbCrLf)
        ' Both buttons are disabled before Read_XML_5_T runs; Button1 is enabled again only when
        ' Button2 selects a valid file.
        Button1.Enabled = False
        Button3.Enabled = False
        Read_XML_5_T()
        Button1.Text = "Finished!"
        Button3.Enabled = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Button1.Text = "Write Tags Now!"
        OpenFileDialog1.Filter = "VirtualDj XML Database | *.XML"
        ' Clearing the name means a cancelled dialog leaves an empty path, which fails the
        ' existence check below.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        XMLFileToProcess = OpenFileDialog1.FileName

        If FileIO.FileSystem.FileExists(XMLFileToProcess) = True Then
            Label1.Text = "Selected db file: " & XMLFileToProcess
            Button1.Enabled = True

        Else
            Label1.Text = "You have not selected a valid db file! Please try again..."
            Button1.Enabled = False
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
