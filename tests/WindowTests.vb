Imports System.IO
Imports Xunit

Public Class WindowTests

    ''' <summary>
    ''' Gives access to the application's default form instances, which all tests share. A form that
    ''' has been closed comes back as a fresh instance on the next access.
    ''' </summary>
    Private ReadOnly Property Forms As Global.VDJDbManager.My.MyProject.MyForms
        Get
            Return Global.VDJDbManager.My.MyProject.Forms
        End Get
    End Property

    Private ReadOnly Property Settings As Global.VDJDbManager.My.MySettings
        Get
            Return Global.VDJDbManager.My.MySettings.Default
        End Get
    End Property

    <Fact>
    Public Sub MainWindowOpensBothWindows()
        Using main As New MainForm()
            main.Show()
            main.Button1.PerformClick()
            ' Button1 shows the shared VDJ2tagsMain instance, and Button2 shows the shared
            ' PrefForm.
            Assert.True(Forms.VDJ2tagsMain.Visible)
            Assert.Equal("DB -> Tags", Forms.VDJ2tagsMain.Text)
            main.Button2.PerformClick()
            Assert.True(Forms.PrefForm.Visible)
            ' Both windows are closed so that no shown default instance carries over into the next
            ' test.
            Forms.VDJ2tagsMain.Close()
            Forms.PrefForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PreferencesOkAndApplyStoreTheCheckboxesAndCancelDropsThem()
        ' Settings.Default is shared across tests, so both flags are given known values before the
        ' form reads them.
        Settings.CreateLog = True
        Settings.ConfirmTagMod = False
        Dim prefs As PrefForm = Forms.PrefForm
        prefs.Show()
        Assert.True(prefs.CreateLogCheck.Checked)
        prefs.CreateLogCheck.Checked = False
        ' Button3 stores the checkboxes and keeps the form open. Button2 then hides it without
        ' storing, which is why CreateLog stays False afterwards.
        prefs.Button3.PerformClick()
        Assert.False(Settings.CreateLog)
        Assert.True(prefs.Visible)

        prefs.CreateLogCheck.Checked = True
        prefs.Button2.PerformClick()
        Assert.False(Settings.CreateLog)
        Assert.False(prefs.Visible)

        ' Reading the default instance again shows the form loads from the stored setting (False),
        ' not from the checkbox left True before cancelling.
        prefs = Forms.PrefForm
        prefs.Show()
        Assert.False(prefs.CreateLogCheck.Checked)
        prefs.CreateLogCheck.Checked = True
        prefs.ConfirmModCheck.Checked = True
        ' Button1 stores both checkboxes and hides the form.
        prefs.Button1.PerformClick()
        Assert.True(Settings.CreateLog)
        Assert.True(Settings.ConfirmTagMod)
        Assert.False(prefs.Visible)
        ' ConfirmTagMod is put back to False because the following tests read the same shared
        ' settings.
        Settings.ConfirmTagMod = False
    End Sub

    <Fact>
    Public Sub EachWriteTagsRunInOneWindowWritesItsLog()
        Settings.CreateLog = True
        Dim folder As String = NewFolder()
        Dim first As String = WriteDatabase(folder, SongXml(CopySample(folder, "sample.mp3", "first.mp3"), "Title=""One"""))
        ' The second database names a file that does not exist. Its run still has to log a
        ' successful close.
        Dim second As String = WriteDatabase(folder, SongXml(Path.Combine(folder, "gone.mp3"), "Title=""Two"""), "second.xml")
        ' If the name is rooted, Path.Combine returns it unchanged; otherwise the log lies in
        ' folder, which becomes the working folder next.
        Dim log As String = Path.Combine(folder, "C:\VDJDBManagerLog.txt")
        Environment.CurrentDirectory = folder
        Using window As New VDJ2tagsMain()
            window.Show()
            PressWriteTags(window, first)
            Assert.Contains("first.mp3", File.ReadAllText(log))
            ' The same window runs a second time. The log then holds only the second run, not the
            ' first file name, so each run starts the log anew.
            PressWriteTags(window, second)
            Dim text As String = File.ReadAllText(log)
            Assert.Contains("second.xml", text)
            Assert.DoesNotContain("first.mp3", text)
            Assert.Contains("Processed and Closed Successfully!", text)
        End Using
    End Sub
End Class
