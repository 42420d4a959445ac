Imports VallaVio.ReportFunctions

''' <summary>
''' One test for each thing the README lists under "What it does", through the main window as
''' the start opens it.
''' </summary>
Public Class Jobs

    <Fact>
    Sub Start_FreewareLimitsExpiryAndNewestReports()
        ClearFiles()
        ' The write times run from six minutes ago to now, so report7 is the newest.
        MakeReports(7)
        Dim start = StartProgram()

        Assert.Equal("Freeware Version", NGApp.LicenceKey)
        Assert.Equal(1, NGApp.Support.MaxTaskNbr)
        Assert.False(NGApp.Support.CustomCounter Or NGApp.Support.Groups Or NGApp.Support.LocalFSRead Or NGApp.Support.RegularReport)
        Assert.StartsWith("License Expired : ", start.lblLicenceEnd.Text)
        ' With no settings file, both values come from initNGApp's default of "5".
        Assert.Equal({5, 5}, {NGApp.TCPTimeout, NGApp.ShowReports})
        ' The default language "english" is looked up in lowercase and finds English.lng.
        Assert.Equal("English.lng", Path.GetFileName(NGApp.LanguageFile))
        Assert.Equal({"report7.xls", "report6.xls", "report5.xls", "report4.xls", "report3.xls"}, start.lstReports.Items.Cast(Of String))
    End Sub

    <Fact>
    Sub Settings_OpenClampedSaveAndRestart()
        ClearFiles()
        ' Both values are out of range: the form shows 50 as 30 and 2 as 5.
        File.WriteAllLines(DocFile("VallaVio.ini"), {"[Settings]", "TCPTimeout=50", "ShowReports=2"})
        MakeReports(7)
        Dim start = StartProgram()
        Dim shown As Decimal() = Nothing

        Using New Dialogs(Sub(f)
                              shown = {Settings(f).nudTCPTimeout.Value, Settings(f).nudReports.Value}
                              ' Saving with 6 refreshes the main window at once, so it lists six
                              ' of the seven reports.
                              Settings(f).nudReports.Value = 6
                              Settings(f).btnSave.PerformClick()
                              Settings(f).btnCancel.PerformClick()
                          End Sub)
            start.btnSettings.PerformClick()
        End Using

        Assert.Equal({30D, 5D}, shown)
        Assert.Equal(6, start.lstReports.Items.Count)
        ' A restart reads back the clamped TCPTimeout and the saved ShowReports from the file.
        StartProgram()
        Assert.Equal({30, 6}, {NGApp.TCPTimeout, NGApp.ShowReports})
    End Sub

    <Fact>
    Sub Settings_CloseAsksOnlyWithChanges()
        ClearFiles()
        Dim start = StartProgram()
        Dim openAfterCancel As Boolean

        'Cancel stays open, then No closes without saving
        Using d As New Dialogs(Sub(f)
                                   Settings(f).nudTCPTimeout.Value = 9
                                   Settings(f).btnCancel.PerformClick()
                                   openAfterCancel = f.Visible AndAlso f.DialogResult = DialogResult.None
                                   Settings(f).btnCancel.PerformClick()
                               End Sub, Dialogs.Press("Cancel"), Dialogs.Press("No"))
            start.btnSettings.PerformClick()
            ' Three boxes: the form and two questions, since each Cancel with a change asks once.
            Assert.Equal(3, d.Texts.Count)
        End Using
        Assert.True(openAfterCancel)
        Assert.Equal(5, NGApp.TCPTimeout)
        ' Answering No leaves nothing saved, so there is still no settings file.
        Assert.False(File.Exists(DocFile("VallaVio.ini")))

        'Yes saves
        Using New Dialogs(Sub(f)
                              Settings(f).nudTCPTimeout.Value = 9
                              Settings(f).btnCancel.PerformClick()
                          End Sub, Dialogs.Press("Yes"))
            start.btnSettings.PerformClick()
        End Using
        Assert.Equal(9, NGApp.TCPTimeout)
        ' Yes goes through WriteSettings, so the new value is in the file.
        Assert.Contains("TCPTimeout=9", File.ReadAllLines(DocFile("VallaVio.ini")))

        'No change, no question
        Using d As New Dialogs(Sub(f) Settings(f).btnCancel.PerformClick())
            start.btnSettings.PerformClick()
            ' Without a change, Cancel closes the form with no question, so only the form itself
            ' is counted.
            Assert.Equal(1, d.Texts.Count)
        End Using
    End Sub

    <Fact>
    Sub Language_SwitchesBothWindowsAndIsKept()
        ClearFiles()
        Dim start = StartProgram()
        Dim settingsTitle As String = ""

        Using New Dialogs(Sub(f)
                              ' Choosing French retitles the settings window straight away, before
                              ' it is saved.
                              Language(Settings(f)).SelectedItem = "french"
                              settingsTitle = f.Text
                              Settings(f).btnSave.PerformClick()
                              Settings(f).btnCancel.PerformClick()
                          End Sub)
            start.btnSettings.PerformClick()
        End Using

        Assert.Equal("Paramètres de VallaVio", settingsTitle)
        Assert.Equal("Paramètres...", start.btnSettings.Text)
        ' After a restart, the saved language is used again for the main window.
        start = StartProgram()
        Assert.Equal("french", NGApp.Language)
        Assert.Equal("Derniers rapports :", start.lblReports.Text)
    End Sub

    <Fact>
    Sub ReportsFolder_BrowseFromDocSetDirOnEmptyBox()
        ClearFiles()
        Dim start = StartProgram()
        Dim browsed As String = ""

        Using New Dialogs(Sub(f)
                              Settings(f).txbReportDir.Text = ""
                              Settings(f).btnReportBrowse.PerformClick()
                              browsed = Settings(f).txbReportDir.Text
                              Settings(f).btnCancel.PerformClick()
                          End Sub, Dialogs.Press("Cancel"), Dialogs.Press("No"))
            start.btnSettings.PerformClick()
        End Using

        ' Browsing from an empty box leaves DocSetDir in the box.
        Assert.Equal(NGApp.DocSetDir, browsed)
    End Sub

    <Fact>
    Sub Registration_EmptyFreewareAndBadKeys()
        ClearFiles()
        Dim start = StartProgram()

        'No PG5: the name is asked; an empty key does nothing
        Using d As New Dialogs(Dialogs.Press("OK", "Tester"), Dialogs.Press("OK", ""))
            start.btnRegister.PerformClick()
            Assert.Equal(2, d.Texts.Count)
        End Using
        Assert.False(File.Exists(NGApp.LicenceFile))

        'An installed PG5 offers its user; "Freeware" is written to the licence file
        Dim pg5Dir = Path.Combine(NGApp.DocSetDir, "Public", "SBC", "PG5", "User")
        Directory.CreateDirectory(pg5Dir)
        ' The test assembly is copied in as the PG5 executable so that setFileVersion has a file
        ' version to read.
        File.Copy(GetType(NG_Task).Assembly.Location, Path.Combine(pg5Dir, "Spm52.exe"))
        File.WriteAllLines(Path.Combine(pg5Dir, "PG5Global.ini"), {"[Global]", "AppsDir=" & pg5Dir})
        File.WriteAllLines(Path.Combine(pg5Dir, "User.key"), {"[User]", "UserName=PG5 User"})
        Dim pg5 As New ClassPG5
        Assert.True(pg5.setFileVersion(Path.Combine(pg5Dir, "Spm52.exe")))
        Assert.Equal(10, pg5.MainVers)
        ' PUBLIC points to the fake folder so the PG5 files are found there; the Finally clears it
        ' again.
        Environment.SetEnvironmentVariable("PUBLIC", Path.Combine(NGApp.DocSetDir, "Public"))
        Try
            Using d As New Dialogs(Dialogs.Press("OK"), Dialogs.Press("OK", "Freeware"), Dialogs.Press("OK"))
                start.btnRegister.PerformClick()
                Assert.Contains("PG5 User", d.Texts(0))
                Assert.Equal("You are using a limited freeware version.", d.Texts(2))
            End Using
            ' The licence file starts with a ";;" line, which the INI reader skips as a comment.
            Assert.StartsWith(";;", File.ReadAllLines(NGApp.LicenceFile)(0))
            Assert.Contains("UserKey=Freeware", File.ReadAllLines(NGApp.LicenceFile))
            Assert.Equal("PG5 User - ****", start.lblLicence.Text)

            'Bad keys: the fifth aborts the registration for the session
            For i As Integer = 1 To 5
                Using d As New Dialogs(Dialogs.Press("OK"), Dialogs.Press("OK", "SNRG-1-2-3-4"), Dialogs.Press("OK"))
                    start.btnRegister.PerformClick()
                    ' Only the first line of the message, up to the carriage return, is compared.
                    Assert.Equal(If(i < 5, "Bad key code !", "Registration process is aborted !"), d.Texts(2).Split(ChrW(13))(0))
                End Using
            Next
            Using d As New Dialogs(Dialogs.Press("OK"))
                start.btnRegister.PerformClick()
                Assert.Equal(1, d.Texts.Count)
            End Using
            Assert.Equal("Freeware", NGApp.LicenceKey)
        Finally
            Environment.SetEnvironmentVariable("PUBLIC", Nothing)
        End Try
    End Sub

    <Fact>
    Sub LicenceFile_FreewareKeptAndBadKeyLogged()
        ClearFiles()
        ' A key written straight to the licence file is read at start without any dialog.
        File.WriteAllLines(NGApp.LicenceFile, {"[Licence]", "UserName=Tester", "UserKey=Freeware"})
        StartProgram()
        Assert.Equal({"Tester", "Freeware"}, {NGApp.LicenceUser, NGApp.LicenceKey})

        File.WriteAllLines(NGApp.LicenceFile, {"[Licence]", "UserName=Tester", "UserKey=SNRG-1-2-3-4"})
        StartProgram()
        ' The refused key is only logged, and the program falls back to level 0 with a single
        ' task.
        Assert.Contains("Invalid Application Key : CRC Error !", File.ReadAllText(DocFile("VallaVio.log")))
        Assert.Equal({0, 1}, {NGApp.LicenceLevel, NGApp.Support.MaxTaskNbr})
        Assert.False(NGApp.Support.CustomCounter Or NGApp.Support.Groups Or NGApp.Support.LocalFSRead Or NGApp.Support.RegularReport)
    End Sub

    <Fact>
    Sub NewReportTask_WorkingDefaults()
        ClearFiles()
        StartProgram()
        Dim task As New NG_Task(3)

        ' A new task starts with the first manager type, and its output and template paths are
        ' taken from the current settings.
        Assert.Equal(MangerType(0), task.ManagSrc)
        Assert.Equal(NGApp.ReportsDir, task.OutFileDirectory)
        Assert.Equal(Path.Combine(NGApp.TemplateDir, "EnergyManager{$d}.xls"), task.OutFileTemplateBase)
        task.Connection.Host = "http://reports.example:1020"
        Assert.Equal("reports.example:1020", task.Connection.Host)
        task.Connection.Host = "http://reports.example:1020/energy/"
        Assert.Equal("reports.example:1020", task.Connection.Host)
        Assert.True(task.setNewID(7))
        Assert.Equal(7, task.ID)
    End Sub

    <Fact>
    Sub Log_LicenceLineAtEveryStart()
        ClearFiles()
        StartProgram()
        StartProgram()
        Dim lines = File.ReadAllLines(DocFile("VallaVio.log"))
        ' Each start logs one licence line; the log keeps growing, since ClearFiles ran only once.
        Assert.Equal(2, lines.Count(Function(l) l.Contains("Licence Informations : User = ")))
        ' The line prefix follows newLogEvent's "yyyy-MM-dd HH:mm:ss" format.
        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d ", lines(0))
    End Sub

End Class
