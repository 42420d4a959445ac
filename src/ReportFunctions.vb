''' <summary>
''' Holds the program's shared state in NGApp, with the INI, language and log helpers that work on
''' it. initNGApp must run before anything else: it builds the folder and file paths under the
''' user's Documents folder, maps the .lng files beside the executable by lowercase name, and loads
''' each setting through ReadIniFile with a default. WriteSettings writes the same five keys back
''' through WriteIniFile, which rewrites the whole file but keeps every other line. readLangugeText
''' reads the chosen language file with the same INI reader. Errors are written to the time-stamped
''' log through traceAppliError, never shown in a dialog.
''' </summary>
Module ReportFunctions

    'Application state (settings, licence, files and folders)
    Public NGApp As New ClassNGApp

    'First type Centro or Agri
    Public MangerType() As String = {"Centro", "Agri"}

    ''' <summary>
    ''' Both paths are set only by initNGApp, so WriteSettings and newLogEvent depend on it having
    ''' run first.
    ''' </summary>
    Dim SettingsFile As String              'Settings file in DocSetDir
    Dim LogFile As String                   'Log file in DocSetDir

    '*************************************************************************************
    ' Set the application up: folders, language files and the stored settings
    '*************************************************************************************
    Public Sub initNGApp()
        Dim exeDir As String = AppDomain.CurrentDomain.BaseDirectory
        Try
            NGApp.Name = Reflection.Assembly.GetExecutingAssembly().GetName().Name
            NGApp.Mode = 1              'Interactive application
            NGApp.DocSetDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), NGApp.Name)
            ' The folder must exist before the settings, log and licence files in it are written;
            ' CreateDirectory does nothing if it is already there.
            Directory.CreateDirectory(NGApp.DocSetDir)
            SettingsFile = Path.Combine(NGApp.DocSetDir, NGApp.Name & ".ini")
            LogFile = Path.Combine(NGApp.DocSetDir, NGApp.Name & ".log")
            NGApp.LicenceFile = Path.Combine(NGApp.DocSetDir, NGApp.Name & ".lic")
            NGApp.TemplateDir = Path.Combine(exeDir, "Templates")

            'Language files beside the exe (name => file)
            NGApp.Langues.Clear()
            For Each sFile As String In Directory.GetFiles(exeDir, "*.lng")
                NGApp.Langues(Path.GetFileNameWithoutExtension(sFile).ToLower) = sFile
            Next

            'Read the settings (designer values by default)
            ReadIniFile(SettingsFile, "Settings", NGApp.ReportsDir, "ReportsDir", Path.Combine(NGApp.DocSetDir, "Reports"))
            ' The Integer properties are passed ByRef, so VB writes the string back to them after
            ' the call with a conversion; a value that is not a number fails at that point, and
            ' the Catch below logs it and skips the settings after it.
            ReadIniFile(SettingsFile, "Settings", NGApp.TCPTimeout, "TCPTimeout", "5")
            ReadIniFile(SettingsFile, "Settings", NGApp.ShowReports, "ShowReports", "5")
            ReadIniFile(SettingsFile, "Settings", NGApp.Language, "Language", "english")
            ReadIniFile(SettingsFile, "Settings", NGApp.ExcelEnglish, "ExcelEnglish", "0")

            ' It is reset first so that an unknown language leaves it empty, and getLanguageText
            ' then keeps the designer text.
            NGApp.LanguageFile = ""
            If NGApp.Langues.ContainsKey(NGApp.Language.ToLower) Then NGApp.LanguageFile = NGApp.Langues(NGApp.Language.ToLower)
        Catch ex As Exception
            traceAppliError(True, "initNGApp Function Error", "initNGApp Function Error : " & ex.Message)
        End Try
    End Sub

    '**********************************************
    ' Write the application settings
    '**********************************************
    Public Sub WriteSettings()
        WriteIniFile(SettingsFile, "Settings", NGApp.ReportsDir, "ReportsDir")
        WriteIniFile(SettingsFile, "Settings", CStr(NGApp.TCPTimeout), "TCPTimeout")
        WriteIniFile(SettingsFile, "Settings", CStr(NGApp.ShowReports), "ShowReports")
        WriteIniFile(SettingsFile, "Settings", NGApp.Language, "Language")
        WriteIniFile(SettingsFile, "Settings", CStr(NGApp.ExcelEnglish), "ExcelEnglish")
    End Sub

    '*************************************************************************************
    ' Read a key of an INI file section, sDefault when the file, section or key is missing
    '*************************************************************************************
    Public Sub ReadIniFile(ByVal sFile As String, ByVal sSection As String, ByRef sValue As String, ByVal sKey As String, ByVal sDefault As String)
        ' A section header turns this on or off each time one is met, so keys are looked for in
        ' every block carrying the wanted name, and the first match wins.
        Dim inSection As Boolean = False
        ' The default is set before the Try, so a missing file, a missing key or a read error all
        ' return sDefault.
        sValue = sDefault
        Try
            If Not File.Exists(sFile) Then Exit Sub
            For Each sLine As String In File.ReadAllLines(sFile)
                If iniSection(sLine) IsNot Nothing Then
                    inSection = String.Compare(iniSection(sLine), sSection, True) = 0
                ElseIf inSection AndAlso String.Compare(iniKey(sLine), sKey, True) = 0 Then
                    ' The value is everything after the first "=", trimmed: "k1 = a=b" gives
                    ' "a=b".
                    sValue = sLine.Substring(sLine.IndexOf("=") + 1).Trim
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            traceAppliError(True, "ReadIniFile Function Error", "ReadIniFile Function Error : " & ex.Message)
        End Try
    End Sub

    '*************************************************************************************
    ' Write a key of an INI file section (replaced, or added with its section), other
    ' lines are kept
    '*************************************************************************************
    Public Sub WriteIniFile(ByVal sFile As String, ByVal sSection As String, ByVal sValue As String, ByVal sKey As String)
        Dim iniLines As New List(Of String)
        ' -1 means the section has not been found yet; lines before any section header can never
        ' match.
        Dim iSection As Integer = -1        'Section line
        Dim iEnd As Integer                 'Line after the section
        Dim i As Integer
        Try
            If File.Exists(sFile) Then iniLines.AddRange(File.ReadAllLines(sFile))
            ' If the section turns out to be the last one, the new key goes at the end of the
            ' file.
            iEnd = iniLines.Count
            For i = 0 To iniLines.Count - 1
                If iniSection(iniLines(i)) IsNot Nothing Then
                    ' The first header after the wanted section marks where it ends, so a new key
                    ' goes at the end of that section. Example: in ";;header,[A],k1=1,[B],k2=2",
                    ' writing A/k3 finds [A] at 1 and [B] at 3, and inserts "k3=3" at index 3.
                    If iSection >= 0 Then iEnd = i : Exit For
                    If String.Compare(iniSection(iniLines(i)), sSection, True) = 0 Then iSection = i
                ElseIf iSection >= 0 AndAlso String.Compare(iniKey(iniLines(i)), sKey, True) = 0 Then
                    iniLines(i) = sKey & "=" & sValue
                    File.WriteAllLines(sFile, iniLines)
                    Exit Sub
                End If
            Next
            If iSection < 0 Then
                ' If the section is missing, it is added at the end of the file and the key goes
                ' straight after it.
                iniLines.Add("[" & sSection & "]")
                iEnd = iniLines.Count
            End If
            iniLines.Insert(iEnd, sKey & "=" & sValue)
            File.WriteAllLines(sFile, iniLines)
        Catch ex As Exception
            traceAppliError(True, "WriteIniFile Function Error", "WriteIniFile Function Error : " & ex.Message)
        End Try
    End Sub

    'Section name of a "[Section]" line, Nothing for other lines
    Private Function iniSection(ByVal sLine As String) As String
        sLine = sLine.Trim
        ' Works on the trimmed line: " [ A ] " gives "A".
        If sLine.StartsWith("[") AndAlso sLine.EndsWith("]") Then Return sLine.Substring(1, sLine.Length - 2).Trim
        Return Nothing
    End Function

    'Key name of a "Key=Value" line, Nothing for comments and other lines
    Private Function iniKey(ByVal sLine As String) As String
        sLine = sLine.Trim
        ' Lines starting with ";" are comments, so they never match a key, even when they contain
        ' "=".
        If sLine.StartsWith(";") OrElse Not sLine.Contains("=") Then Return Nothing
        Return sLine.Substring(0, sLine.IndexOf("=")).Trim
    End Function

    '*************************************************************************************
    ' Text of the current language file, followed by sSuffix (sText is kept without value)
    '*************************************************************************************
    Public Sub readLangugeText(ByVal sSection As String, ByVal sKey As String, ByRef sText As String, Optional ByVal sSuffix As String = "")
        Dim sValue As String = ""
        ReadIniFile(NGApp.LanguageFile, sSection, sValue, sKey, "")
        ' When the file is missing or has no value for the key, sText keeps what it had. Example:
        ' "reports_l" read as "Last Reports" with suffix " :" gives "Last Reports :".
        If sValue.Length > 0 Then sText = sValue & sSuffix
    End Sub

    '**********************************************
    ' Add a time-stamped line to the log file
    '**********************************************
    Public Sub newLogEvent(ByVal sMessage As String)
        Try
            ' Every error is dropped, because this is also the last step of each Catch in the
            ' module and must not throw from there.
            File.AppendAllText(LogFile, Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & sMessage & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub

    '**********************************************
    ' Log an application error (no dialog)
    '**********************************************
    Public Sub traceAppliError(ByVal bTrace As Boolean, ByVal sTitle As String, ByVal sMessage As String)
        ' With bTrace False the message is dropped.
        If bTrace Then newLogEvent(sTitle & " - " & sMessage)
    End Sub

End Module

'Application state
Public Class ClassNGApp
    Property Name As String = ""
    ''' <summary>
    ''' initNGApp sets it to 1.
    ''' </summary>
    Property Mode As Integer = 0
    Property DocSetDir As String = ""
    Property ReportsDir As String = ""
    Property TemplateDir As String = ""
    Property LicenceFile As String = ""
    ''' <summary>
    ''' These defaults match the ones initNGApp passes to ReadIniFile.
    ''' </summary>
    Property TCPTimeout As Integer = 5
    Property ShowReports As Integer = 5
    Property Language As String = "english"
    Property LanguageFile As String = ""
    ''' <summary>
    ''' Maps each lowercase language name to the full path of its .lng file; initNGApp fills it.
    ''' </summary>
    Property Langues As New Dictionary(Of String, String)
    Property ExcelEnglish As Integer = 0
    Property LicenceUserFile As String = ""
    Property LicenceUser As String = ""
    Property LicenceKey As String = ""
    Property LicenceLevel As Integer = 0
    Property LicenceEnd As Date
    Property LicenceDemo As Boolean
    Property LicenceLimited As Boolean
    Property Support As New ClassSupport
End Class

'Features of the licence level
Public Class ClassSupport
    Property CustomCounter As Boolean
    Property Groups As Boolean
    Property LocalFSRead As Boolean
    Property RegularReport As Boolean
    ''' <summary>
    ''' The tests find 1 here, with every flag False, for the freeware key and for a refused key.
    ''' </summary>
    Property MaxTaskNbr As Integer
End Class
