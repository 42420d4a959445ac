Imports VallaVio.ReportFunctions

Public Class StartForm

    ''' <summary>
    ''' The order matters: settings and the language file path come first, the licence key next,
    ''' then the translated texts, and setAppWindow last, since it needs ReportsDir, ShowReports and
    ''' the licence values.
    ''' </summary>
    Private Sub StartForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        initNGApp()
        getLicenceKey()
        getLanguageText()
        setAppWindow()
    End Sub

    ''' <summary>
    ''' Shows the licence expiration message of TestLicenseExpiration in the licence line.
    ''' </summary>
    Public Sub applicationLicenceEnd(ByVal sMessage As String)
        lblLicenceEnd.Text = sMessage
    End Sub

    ''' <summary>
    ''' Lists the last NGApp.ShowReports files of the reports folder (newest first) and shows the
    ''' licence state.
    ''' </summary>
    Public Sub setAppWindow()
        ' The key is shown masked unless it is exactly "Freeware Version", ignoring case. A key of
        ' "Freeware" with user "PG5 User" gives "PG5 User - ****".
        Dim sKey As String = "****"
        Try
            lstReports.Items.Clear()
            If IO.Directory.Exists(NGApp.ReportsDir) Then
                ' Sorted newest first, then cut to ShowReports. With seven files and ShowReports
                ' 5, the list runs from report7 down to report3. A missing folder leaves the list
                ' empty.
                For Each fReport As IO.FileInfo In New IO.DirectoryInfo(NGApp.ReportsDir).GetFiles().OrderByDescending(Function(f) f.LastWriteTime).Take(NGApp.ShowReports)
                    lstReports.Items.Add(fReport.Name)
                Next
            End If
            If String.Compare(NGApp.LicenceKey, "Freeware Version", True) = 0 Then sKey = NGApp.LicenceKey
            lblLicence.Text = NGApp.LicenceUser & " - " & sKey
        Catch ex As Exception
            traceAppliError(True, "setAppWindow Function Error", "setAppWindow Function Error : " & ex.Message)
        End Try
    End Sub

    Public Sub getLanguageText()
        Dim sw As String = "Main"
        ' Without a language file the controls keep their designer text.
        If NGApp.LanguageFile.Length = 0 Then Exit Sub

        ' Each text is replaced only when the "Main" section gives it a value; the suffixes " :"
        ' and "..." are added after the found text.
        readLangugeText(sw, "win_title", Me.Text)
        readLangugeText(sw, "reports_l", lblReports.Text, " :")
        readLangugeText(sw, "btn_setti", btnSettings.Text, "...")
        readLangugeText(sw, "btn_regis", btnRegister.Text, "...")
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        ' The modal dialog is disposed when it closes.
        Using fSettings As New SettingsForm
            fSettings.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        RegisterNow()
        ' The list and licence line are rebuilt so that a new user or key shows right away.
        setAppWindow()
    End Sub

End Class
