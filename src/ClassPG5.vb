Public Class ClassPG5
    Property Name As String = ""
    Property Version As String = ""
    Property VersionInt As Integer = 0
    Property MainVers As Integer = 0
    Property InstallDir As String = ""
    Property LocalDir As String = ""
    Property User As String = ""

    Friend Function setFileVersion(ByVal filename As String) As Boolean
        Try
            Dim fileVers = FileVersionInfo.GetVersionInfo(filename)
            Dim arrVersion() As String = fileVers.FileVersion.Split(".")

            If arrVersion.Length < 2 Then Return False
            If arrVersion(0).Length < 1 Then Return False
            Dim versMain As String
            Dim versFix As String
            Dim versBug As String
            versMain = arrVersion(0).Substring(arrVersion(0).Length - 1)
            versFix = arrVersion(1)
            versBug = If(arrVersion.Length > 2, arrVersion(2), "0")
            Version = versMain & "." & versFix & "." & versBug
            VersionInt = CType(Val(Version.Replace(".", "")), Integer)
            MainVers = getMainVersion()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function getMainVersion() As String
        Try
            Dim arrVersion() As String = Version.Split(".")

            If arrVersion.Length < 2 Then Return ""
            If arrVersion(0).Length < 1 Then Return ""
            Dim s1 As String = arrVersion(0).Substring(arrVersion(0).Length - 1)
            Dim s2 As String = arrVersion(1)
            Return CType(Val(s1 & s2), String)
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
