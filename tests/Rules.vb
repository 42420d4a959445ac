Imports VallaVio.ReportFunctions

''' <summary>
''' The rules and error paths that the jobs rest on.
''' </summary>
Public Class Rules

    <Fact>
    Sub KeyRules_RefusedKeysSayWhy()
        ClearFiles()
        ' Each key fails a different check: the wrong shape, the wrong prefix, and then the CRC.
        For Each keyReason In {({"SNRG-AB-CD", "Key Syntax Error !"}), ({"ABCD-1-2-3-4", "Key Prefix Error !"}), ({"SNRG-1-2-3-4", "CRC Error !"})}
            File.WriteAllLines(NGApp.LicenceFile, {"[Licence]", "UserName=Tester", "UserKey=" & keyReason(0)})
            getLicenceKey()
            ' The log keeps all earlier lines, so the last "Invalid Application Key" line is the
            ' one for this key.
            Assert.EndsWith("Invalid Application Key : " & keyReason(1), File.ReadAllLines(DocFile("VallaVio.log")).Last(Function(l) l.Contains("Invalid Application Key")))
        Next
    End Sub

    <Fact>
    Sub BaseConversion_ConvertsPadsAndCuts()
        Assert.Equal("FF", BaseConversion("255", 10, 16))
        ' ZZ in base 36 is 35 × 36 + 35 = 1295.
        Assert.Equal("1295", BaseConversion("ZZ", 36, 10))
        ' The fourth argument sets the length: "5" is padded to "0005", and "ZZ" is cut to a
        ' single "Z".
        Assert.Equal("0005", BaseConversion("5", 10, 36, 4))
        Assert.Equal("Z", BaseConversion("1295", 10, 36, 1))
        Assert.Equal("0", BaseConversion("0", 10, 36))
    End Sub

    <Fact>
    Sub IniFiles_DefaultsAndKeptLines()
        ClearFiles()
        Dim sFile = DocFile("test.ini")
        Dim sValue As String = ""
        ReadIniFile(sFile, "A", sValue, "k1", "none")
        Assert.Equal("none", sValue)

        File.WriteAllLines(sFile, {";;header", "[A]", "k1=1", "[B]", "k2=2"})
        ' Section and key names are compared without case.
        ReadIniFile(sFile, "a", sValue, "K1", "none")
        Assert.Equal("1", sValue)
        ReadIniFile(sFile, "C", sValue, "k1", "none")
        Assert.Equal("none", sValue)
        ' k1 exists only under [A], so reading it in [B] gives the default.
        ReadIniFile(sFile, "B", sValue, "k1", "none")
        Assert.Equal("none", sValue)

        WriteIniFile(sFile, "A", "9", "k1")
        WriteIniFile(sFile, "A", "3", "k3")
        WriteIniFile(sFile, "C", "4", "k4")
        ' The existing key is replaced in place, the new key goes at the end of its section, and
        ' the missing section is added at the end of the file.
        Assert.Equal({";;header", "[A]", "k1=9", "k3=3", "[B]", "k2=2", "[C]", "k4=4"}, File.ReadAllLines(sFile))

        'A language text without value keeps the control's text
        Dim sText = "Designer"
        ' A key with no value leaves the designer text, suffix included, unchanged.
        readLangugeText("Main", "no_key", sText, " :")
        Assert.Equal("Designer", sText)
        readLangugeText("Main", "reports_l", sText, " :")
        Assert.Equal("Last Reports :", sText)
    End Sub

    <Fact>
    Sub Settings_ClampedFromBelowAndAbove()
        ClearFiles()
        File.WriteAllLines(DocFile("VallaVio.ini"), {"[Settings]", "TCPTimeout=0", "ShowReports=25"})
        StartProgram()
        Using f As New SettingsForm
            f.Show()
            ' Opening the form brings both values into range: 0 becomes 1 and 25 becomes 20.
            Assert.Equal({1, 20}, {NGApp.TCPTimeout, NGApp.ShowReports})
        End Using
    End Sub

    <Fact>
    Sub NewReportTask_FirstTemplateKeptWhenThere()
        ClearFiles()
        Dim sTemplate = Path.Combine(NGApp.TemplateDir, "S-EnergyReport.xls")
        Directory.CreateDirectory(NGApp.TemplateDir)
        File.WriteAllText(sTemplate, "")
        Try
            ' Because S-EnergyReport.xls exists, the new task uses it instead of EnergyManager.
            Assert.Equal(Path.Combine(NGApp.TemplateDir, "S-EnergyReport{$d}.xls"), New NG_Task(1).OutFileTemplateBase)
        Finally
            ' TemplateDir is beside the executable rather than under DocSetDir, so ClearFiles does
            ' not remove this file and it must be deleted here.
            File.Delete(sTemplate)
        End Try
    End Sub

End Class
