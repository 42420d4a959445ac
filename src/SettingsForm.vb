' Lets the user edit the application settings held in NGApp: reports directory, TCP timeout,
' number of reports shown, interface language and the English Excel flag. Load copies the NGApp
' values into the controls, and edits stay there until setChanges writes them back and
' WriteSettings stores them. A language change is applied at once to this form's and StartForm's
' captions. Cancel asks whether to save only when the controls differ from NGApp.
Imports VallaVio.ReportFunctions

Public Class SettingsForm

    Dim EditTask As NG_Task
    ''' <summary>
    ''' Index of the entry matching NGApp.Language. If no key matches, it keeps its earlier value (0
    ''' on first load), so that entry gets selected.
    ''' </summary>
    Dim I As Integer

    Dim infoLanguage As String

    ''' <summary>
    ''' False while Load fills the controls, so the SelectedIndexChanged raised by setting
    ''' SelectedIndex does not switch the language file. Finally sets it True even if Load fails.
    ''' </summary>
    Dim lngOK As Boolean

    Private Sub SettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Lng As String
        Try
            lngOK = False

            txbReportDir.Text = NGApp.ReportsDir

            ' Setting NumericUpDown.Value outside Minimum..Maximum throws, so the stored value is
            ' clamped first. The clamped value is also written back into NGApp.
            If NGApp.TCPTimeout < nudTCPTimeout.Minimum Then
                NGApp.TCPTimeout = CInt(nudTCPTimeout.Minimum)
            ElseIf NGApp.TCPTimeout > nudTCPTimeout.Maximum Then
                NGApp.TCPTimeout = CInt(nudTCPTimeout.Maximum)
            End If
            nudTCPTimeout.Value = NGApp.TCPTimeout

            If NGApp.ShowReports < nudReports.Minimum Then
                NGApp.ShowReports = CInt(nudReports.Minimum)
            ElseIf NGApp.ShowReports > nudReports.Maximum Then
                NGApp.ShowReports = CInt(nudReports.Maximum)
            End If
            nudReports.Value = NGApp.ShowReports

            cmbLanguage.Items.Clear()
            For Each Lng In NGApp.Langues.Keys
                cmbLanguage.Items.Add(Lng)
                If NGApp.Language.CompareTo(Lng) = 0 Then I = cmbLanguage.Items.Count - 1
            Next
            cmbLanguage.SelectedIndex = I

            ckbEnglishExcel.Checked = Convert.ToBoolean(NGApp.ExcelEnglish)

            getLanguageText()

        Catch ex As Exception
            MsgBox("Window initilization Error : " & ex.Message, MsgBoxStyle.Critical)
        Finally
            lngOK = True
        End Try
    End Sub


    Private Sub getLanguageText()
        Dim lngtText As String
        Dim sw As String
        ' With no language file loaded, the captions keep their designer text.
        If NGApp.LanguageFile.Length = 0 Then Exit Sub

        sw = "Settings"
        ' Each call looks up one key in the "Settings" section for one control's caption.
        lngtText = "win_title" : readLangugeText(sw, lngtText, Me.Text)

        sw = "Settings"
        lngtText = "tab_opt_1" : readLangugeText(sw, lngtText, TabPage1.Text)

        sw = "Settings"
        lngtText = "report_dr" : readLangugeText(sw, lngtText, lblReportDir.Text, " :")

        sw = "Settings"
        lngtText = "tcp_tiout" : readLangugeText(sw, lngtText, lblTCPTimeout.Text, " :")

        sw = "Settings"
        lngtText = "reports_n" : readLangugeText(sw, lngtText, lblLastReports.Text, " :")

        sw = "Settings"
        lngtText = "btn_rep_b" : readLangugeText(sw, lngtText, btnReportBrowse.Text, "...")

        sw = "Settings"
        lngtText = "app_langu" : readLangugeText(sw, lngtText, lblLaunguage.Text, " :")
        sw = "Settings"
        lngtText = "btn_app_i" : readLangugeText(sw, lngtText, btnLangInfo.Text, "...")

        sw = "Settings"
        lngtText = "ckb_enxls" : readLangugeText(sw, lngtText, ckbEnglishExcel.Text)

        sw = "Settings"
        lngtText = "btn_close" : readLangugeText(sw, lngtText, btnCancel.Text)
        sw = "Settings"
        lngtText = "btn__save" : readLangugeText(sw, lngtText, btnSave.Text)

    End Sub


    ''' <summary>
    ''' Returns True only when every assignment succeeds. On an exception it shows a message and
    ''' falls through to the default False, and the fields already assigned keep their new values.
    ''' </summary>
    Private Function setChanges() As Boolean
        Try
            NGApp.ShowReports = CInt(nudReports.Value)
            NGApp.TCPTimeout = CInt(nudTCPTimeout.Value)
            NGApp.ReportsDir = txbReportDir.Text
            NGApp.Language = cmbLanguage.Text
            NGApp.ExcelEnglish = Convert.ToInt32(ckbEnglishExcel.Checked)
            Return True
        Catch ex As Exception
            MsgBox("Set Changes Error : " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    Private Sub cmdSaveTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The order matters: NGApp gets the control values first, then they are saved, then the
        ' main window is refreshed.
        If Not setChanges() Then Exit Sub
        WriteSettings()
        StartForm.setAppWindow()
    End Sub

    ''' <summary>
    ''' Falls through to False when every field matches. The TCP timeout and report count are
    ''' compared as Decimal against the Integer settings.
    ''' </summary>
    Private Function testSettingsChanges() As Boolean
        If NGApp.ReportsDir <> txbReportDir.Text Then Return True
        If NGApp.TCPTimeout <> nudTCPTimeout.Value Then Return True
        If NGApp.ShowReports <> nudReports.Value Then Return True
        If NGApp.Language <> cmbLanguage.Text Then Return True
        If NGApp.ExcelEnglish <> Convert.ToInt32(ckbEnglishExcel.Checked) Then Return True
    End Function


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim mdr As MsgBoxResult
        Dim mst As String = "Do you want to save the Settings changes ?"

        ' Outside Mode 1, or with nothing changed, the form closes without asking.
        If NGApp.Mode = 1 AndAlso testSettingsChanges() Then

            readLangugeText("WinDialog", "set_change", mst)

            ' No closes without saving.
            mdr = MsgBox(mst, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, NGApp.Name)
            ' btnCancel's DialogResult would close the dialog: Cancel keeps it open.
            If mdr = MsgBoxResult.Cancel Then Me.DialogResult = DialogResult.None : Exit Sub
            ' Choosing No only closes the form. A language picked in the combo has already
            ' replaced NGApp.LanguageFile and is not undone.
            If mdr = MsgBoxResult.Yes Then If setChanges() Then WriteSettings()
        End If

        Me.Close()
    End Sub

    Private Sub cmbLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLanguage.SelectedIndexChanged
        If Not lngOK Then Exit Sub
        Dim Lng As String = cmbLanguage.Text
        If NGApp.Langues.Count = 0 Then
            MsgBox("No Language File !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try

            ' The file is looked up by the lower-cased name and applied at once, before Save. On
            ' failure LanguageFile is cleared, so later getLanguageText calls exit early.
            NGApp.LanguageFile = NGApp.Langues.Item(Lng.ToLower)
            getLanguageText()
            StartForm.getLanguageText()
        Catch ex As Exception
            MsgBox("Select Language Error : " & ex.Message, MsgBoxStyle.Critical)
            NGApp.LanguageFile = ""
        End Try
    End Sub

    Private Sub btnReportBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportBrowse.Click
        Dim fb As New FolderBrowserDialog
        ' Browsing starts from the current text, or from DocSetDir when the box is empty.
        If txbReportDir.Text.Length > 0 Then
            fb.SelectedPath = txbReportDir.Text
        Else
            fb.SelectedPath = NGApp.DocSetDir
        End If
        fb.Description = "Select a Output Directory :"
        ' The dialog result is ignored. SelectedPath is copied back either way, so cancelling
        ' returns the start path.
        fb.ShowDialog()
        txbReportDir.Text = fb.SelectedPath
    End Sub

    Private Sub btnLangInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLangInfo.Click
    End Sub

End Class
