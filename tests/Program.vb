Imports VallaVio.ReportFunctions

'The tests share the program's state and files: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as its start does, on the files of the tests' home.
''' </summary>
Friend Module Program

    ''' <summary>Removes the settings, licence, log and reports of earlier tests.</summary>
    Sub ClearFiles()
        initNGApp()
        Directory.Delete(NGApp.DocSetDir, True)
        initNGApp()
    End Sub

    ''' <summary>A new main window (the default instance), shown: its Load runs the start.</summary>
    Function StartProgram() As StartForm
        Global.VallaVio.My.MyProject.Forms.StartForm = Nothing
        Dim start = Global.VallaVio.My.MyProject.Forms.StartForm
        start.Show()
        Return start
    End Function

    Function DocFile(sName As String) As String
        Return Path.Combine(NGApp.DocSetDir, sName)
    End Function

    ''' <summary>Report files, the newest last.</summary>
    Sub MakeReports(iCount As Integer)
        Directory.CreateDirectory(NGApp.ReportsDir)
        For i As Integer = 1 To iCount
            File.WriteAllText(Path.Combine(NGApp.ReportsDir, "report" & i & ".xls"), "")
            File.SetLastWriteTime(Path.Combine(NGApp.ReportsDir, "report" & i & ".xls"), Now.AddMinutes(i - iCount))
        Next
    End Sub

    Function Settings(f As Form) As SettingsForm
        Return DirectCast(f, SettingsForm)
    End Function

    Function Language(f As SettingsForm) As ComboBox
        Return DirectCast(f.Controls.Find("cmbLanguage", True).Single, ComboBox)
    End Function

End Module
