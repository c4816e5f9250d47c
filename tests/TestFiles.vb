Imports System.IO
Imports Xunit

' The windows, the settings and the current file of AudioGenie2 are shared: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestFiles

    Friend Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "vdjdb-" & Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' A copy of one of the samples, made with Debian's tools, under its own or the given name.
    Friend Function CopySample(ByVal folder As String, ByVal sample As String, Optional ByVal name As String = Nothing) As String
        Dim target As String = Path.Combine(folder, If(name, sample))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "samples", sample), target)
        Return target
    End Function

    Friend Function SongXml(ByVal filePath As String, ByVal display As String, Optional ByVal comment As String = Nothing, Optional ByVal bpm As String = Nothing) As String
        Return "<Song FilePath=""" & filePath & """ FileSize=""1"">" & vbCrLf &
            " <Display " & display & " />" & vbCrLf &
            " <Infos SongLength=""0.3"" />" & vbCrLf &
            If(comment Is Nothing, "", " <Comment>" & comment & "</Comment>" & vbCrLf) &
            If(bpm Is Nothing, "", " <BPM Bpm=""" & bpm & """ Phase=""0"" />" & vbCrLf) &
            "</Song>" & vbCrLf
    End Function

    Friend Function WriteDatabase(ByVal folder As String, ByVal songs As String, Optional ByVal name As String = "database.xml") As String
        Dim database As String = Path.Combine(folder, name)
        File.WriteAllText(database, "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<VirtualDJ_Database Version=""6"">" & vbCrLf & songs & "</VirtualDJ_Database>" & vbCrLf)
        Return database
    End Function

    ' Presses "Write Tags Now!" in the window as a user does once a database is picked.
    Friend Sub PressWriteTags(ByVal window As VDJ2tagsMain, ByVal database As String)
        XMLFileToProcess = database
        window.Button1.Enabled = True
        window.Button1.PerformClick()
    End Sub

    ' A log goes into the database's folder, the working folder.
    Friend Sub WriteTags(ByVal database As String)
        Environment.CurrentDirectory = Path.GetDirectoryName(database)
        Using window As New VDJ2tagsMain()
            window.Show()
            PressWriteTags(window, database)
        End Using
    End Sub
End Module
