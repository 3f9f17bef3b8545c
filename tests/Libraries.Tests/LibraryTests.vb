' The daily log and the module folder lookup, run in the test's copy of the install folder.
Public Class LibraryTests
    ''' <summary>
    ''' The real config file in the test's install folder, which the Path test overwrites and then
    ''' puts back.
    ''' </summary>
    Private ReadOnly ConfigFile As String = Path.Combine(Application.StartupPath, "ServerConfig.xml")

    <Fact>
    Public Sub LogEntryIsWrittenAndReadBackInOrder()
        Dim Log As New iAdminLog.iAdminLog
        Log.WriteLogEntry("AUDIT", "LibraryTests", "entry one")
        Log.WriteLogEntry("INFO", "LibraryTests", "entry two")
        ' ReadLog's Collection is 1-based, so Entries(Entries.Count) is the newest entry and Count
        ' - 1 the one before, provided entries come back in write order.
        Dim Entries As Collection = Log.ReadLog()
        Dim Last As iAdminLog.iAdminLogEntry = Entries(Entries.Count)
        Dim Before As iAdminLog.iAdminLogEntry = Entries(Entries.Count - 1)
        Assert.Equal(Format(Now, "MM/dd/yyyy"), Last.EntryDate)
        Assert.Matches("^\d\d:\d\d:\d\d$", Last.EntryTime)
        Assert.Equal("INFO", Last.EntryType)
        Assert.Equal("LibraryTests", Last.EntrySource)
        Assert.Equal("entry two", Last.EntryMessage)
        Assert.Equal("entry one", Before.EntryMessage)
    End Sub

    <Fact>
    Public Sub ADayFileThatNoLongerLoadsIsStartedAnew()
        Dim DayFile As String = Path.Combine(Application.StartupPath, "Logs", Format(Now, "yyyy-MM-dd") & ".xml")
        ' Today's day file, named yyyy-MM-dd.xml, is left cut off mid-element so it no longer
        ' parses; the next write must start the file anew rather than throw.
        File.WriteAllText(DayFile, "<?xml version=""1.0"" encoding=""utf-8"" ?>" & vbCrLf & "<Log><Entry><Date>")
        Dim Log As New iAdminLog.iAdminLog
        Log.WriteLogEntry("INFO", "LibraryTests", "after a cut-off save")
        Dim Entries As Collection = Log.ReadLog()
        Assert.Equal("after a cut-off save", CType(Entries(Entries.Count), iAdminLog.iAdminLogEntry).EntryMessage)
    End Sub

    <Fact>
    Public Sub PathGivesTheFolderOfTheRegisteredDescriptor()
        ' Nothing marks that no config existed, so the Finally block deletes the test's file
        ' instead of restoring one.
        Dim Original As String = If(File.Exists(ConfigFile), File.ReadAllText(ConfigFile), Nothing)
        Try
            File.WriteAllText(ConfigFile, "<ServerConfig><RegisteredModules>" &
                "<Module>C:\inst\MMP\NetWareServer\NetWareServer.xml</Module>" &
                "<Module>C:\inst\MMP\NetWareServer\Tools\Tools.xml</Module>" &
                "</RegisteredModules></ServerConfig>")
            Dim Config As New iAdminLib.ServerConfig
            ' The lookup ignores case and gives the descriptor's folder with a trailing backslash;
            ' an unregistered name comes back unchanged.
            Assert.Equal("C:\inst\MMP\NetWareServer\", Config.Path("netwareserver.xml"))
            Assert.Equal("Other.xml", Config.Path("Other.xml"))
        Finally
            If Original Is Nothing Then File.Delete(ConfigFile) Else File.WriteAllText(ConfigFile, Original)
        End Try
    End Sub
End Class
