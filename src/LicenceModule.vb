Option Explicit On

Imports System
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

Module LicenceModule

    'License Key Variables
    Dim KeyCnt As Integer           'Bad code counter
    Dim KeyEnd As Boolean

    Dim sUser As String             'Full User name
    Dim sKey As String              'License Key

    Dim licError As String                  'Error message from the KeyTest function
    Dim licLevel As Integer                 'Licence level (depend on the code length
    Dim licLimit As Boolean                 'Licence limited in time
    Dim licDemo As Boolean                  'Demo licence
    Dim licEnd As DateTime                  'End of the licence


    '**************************************************************************************
    ' Get or set the License Key informations in the registery
    '**************************************************************************************
    Dim RegKey As Microsoft.Win32.RegistryKey

    '*************************************************
    ' Application call the registration procedure
    '*************************************************
    Public Sub RegisterNow()
        Try
            If KeyEnd = True Then
                MsgBox("Registration process is aborted !" & vbCrLf & vbCrLf _
                      & "You have enter too many bad key code !", MsgBoxStyle.Critical, ReportFunctions.NGApp.Name & " Registration")
                Exit Sub
            End If
            sUser = getPG5User()        'Check if the user has install a PG5
            If sUser.Length = 0 Then
                'Take the full user name from the user (no PG5 on that PC)
                sUser = InputBox("Enter your registration name :" & vbCrLf & vbCrLf _
                                 & "(Received in the Belrarex registration email)", NGApp.Name & " Registration")
            Else
                MsgBox("The following PG5 2.1 user name has been found on your PC:" & vbCrLf & sUser & vbCrLf & vbCrLf _
                       & "The license must match this user name.", MsgBoxStyle.Information, NGApp.Name & " Registration")
            End If
            'Enter the License Key
            sKey = InputBox("Enter your product key :" & vbCrLf & vbCrLf _
                             & "(Received in the Belrarex registration email)", NGApp.Name & " Registration")

            'Check ZenmeZa Licence
            If Not String.IsNullOrEmpty(sKey) Then
                If UserKeyTest(sKey, sUser) Then
                    NGApp.LicenceKey = sKey                 'Store the LicenceKey
                    SetLicenceLimitation(True)
                    writeLicenseFile()
                    If NGApp.LicenceDemo Then
                        MsgBox("You are using a limited freeware version.", MsgBoxStyle.Information, NGApp.Name & " Registration")
                    Else
                        MsgBox("Thank you for your registration.", MsgBoxStyle.Information, NGApp.Name & " Registration")
                    End If
                Else
                    KeyCnt = KeyCnt + 1
                    If KeyCnt < 5 Then
                        MsgBox("Bad key code !", MsgBoxStyle.Exclamation, NGApp.Name & " Registration")
                    Else
                        MsgBox("Registration process is aborted !" & vbCrLf & vbCrLf _
                              & "You have enter too many bad key code !", MsgBoxStyle.Critical, NGApp.Name & " Registration")
                        KeyEnd = True
                    End If
                End If
            End If
        Catch ex As Exception
            traceAppliError(True, "RegisterNow Function Error", "RegisterNow Function Error : " & ex.Message)
        End Try
    End Sub

    '******************************************************
    ' Read the License Key informations from the registery
    '******************************************************
    Public Sub getLicenceKey()
        Dim sCode As String = ""
        Try
            'Read the various register key
            NGApp.LicenceUserFile = ""
            NGApp.LicenceUser = "Not Registered"
            NGApp.LicenceKey = "Freeware Version"
            NGApp.LicenceLevel = 0
            NGApp.LicenceEnd = Now()
            NGApp.LicenceDemo = True
            NGApp.LicenceLimited = True
            NGApp.Support.CustomCounter = False
            NGApp.Support.Groups = False
            NGApp.Support.LocalFSRead = False
            NGApp.Support.MaxTaskNbr = 1
            'Check the existence of the License file
            If System.IO.File.Exists(NGApp.LicenceFile) Then
                'Read the current Licence File Parameters
                ReadIniFile(NGApp.LicenceFile, "Licence", NGApp.LicenceUserFile, "UserFile", "")
                ReadIniFile(NGApp.LicenceFile, "Licence", NGApp.LicenceUser, "UserName", "")
                ReadIniFile(NGApp.LicenceFile, "Licence", NGApp.LicenceKey, "UserKey", "")
                'Check the Licence
                If Not UserKeyTest(NGApp.LicenceKey, NGApp.LicenceUser) Then
                    traceAppliError(True, "Invalid Application Key", "Invalid Application Key : " & licError)
                End If
            Else
                'Searching for the PG5 registry (for a future update)
                '***** FOR NOW WE DON'T USE A SPECIAL LICENSE FILE *****

            End If
            'Set the Licence Value
            SetLicenceLimitation(False)
            'Test the licence expiration  
            If NGApp.LicenceLimited Then
                TestLicenseExpiration()
            End If
        Catch ex As Exception
            traceAppliError(True, "setUserName Function Error", "setUserName Function Error : " & ex.Message)
        Finally
            setUserLevel()
        End Try
    End Sub

    '**************************************************************************
    ' Get the actual user name and version for PG5
    '**************************************************************************
    Private Function getPG5User() As String
        Dim PG5Root As String = ""              'Root directory for PG5 (c:\Program Data)
        Dim PG5GlobalFile As String = ""        'File containing the PG5 directory structure
        Dim PG5Master As String = ""           'Directory containing the PG5 installations (c:\Program Data\SBC)
        Dim Dir As String                       'Master Directory certainly containing more than one PG5 insatallation
        Dim UserKeyFile As String               'PG5 User Parameter file (CORE Server References and User name)
        Dim versionInt As Integer               'Max version PG5 installed
        Dim versionUser As String = ""          'With High Version
        Dim sCode As String                     'PG5 application directory
        Dim PG5Exe As String
        Dim cPG5 As ClassPG5                    'Current PG5 Version and Configuration
        Dim PG5List As List(Of ClassPG5) = New List(Of ClassPG5)

        Try
            'Find PG5 global file
            If (System.Environment.OSVersion.Version.Major < 6) Then
                PG5Root = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
                PG5Root = PG5Root.Substring(0, PG5Root.LastIndexOf("\"))
            Else
                PG5Root = System.Environment.GetEnvironmentVariable("PUBLIC") 'For Vista
            End If
            'Search for PG5 directory and PG5 version
            PG5Master = System.IO.Path.Combine(PG5Root, "SBC")
            If System.IO.Directory.Exists(PG5Master) Then
                For Each Folder As String In System.IO.Directory.GetDirectories(PG5Master)
                    For Each Dir In System.IO.Directory.GetDirectories(Folder)
                        PG5GlobalFile = System.IO.Path.Combine(Dir, "PG5Global.ini")
                        If System.IO.File.Exists(PG5GlobalFile) Then
                            sCode = "" 'Read the global section search for AppsDir value
                            ReportFunctions.ReadIniFile(PG5GlobalFile, "Global", sCode, "AppsDir", "")
                            If sCode.Length > 0 Then
                                'Set the PG5 parameters
                                PG5Exe = System.IO.Path.Combine(sCode, "Spm52.exe")
                                If System.IO.File.Exists(PG5Exe) Then
                                    cPG5 = New ClassPG5
                                    cPG5.InstallDir = sCode
                                    cPG5.LocalDir = Dir
                                    cPG5.setFileVersion(PG5Exe)
                                    cPG5.Name = "PG5 " & cPG5.Version
                                    'Read User Name is Exist
                                    UserKeyFile = System.IO.Path.Combine(Dir, "User.key")
                                    If System.IO.File.Exists(UserKeyFile) Then
                                        ReportFunctions.ReadIniFile(UserKeyFile, "User", cPG5.User, "UserName", "")
                                    End If
                                    PG5List.Add(cPG5)
                                End If
                            End If    'sCode.Length > 0 Then
                        End If
                    Next Dir
                Next Folder
            End If

            versionInt = 0          'Search the higher PG5 version
            For Each pg5key As ClassPG5 In PG5List
                If pg5key.VersionInt > versionInt Then
                    'Search for the Licene level of all PG5 User and keep the highest
                    If String.Compare(versionUser, "Demonstration Version", True) <> 0 Then
                        'The Higher PG5 Version has always  more than demo licence !
                        versionInt = pg5key.VersionInt
                        versionUser = pg5key.User
                    End If
                End If
            Next pg5key

            getPG5User = versionUser

        Catch ex As Exception
            traceAppliError(True, "getPG5User Function Error", "getPG5User Function Error : " & ex.Message)
            getPG5User = ""
        End Try
    End Function


    '**********************************************
    ' Create the License File (if not existing)
    ' Write the new License information
    '**********************************************
    Private Sub writeLicenseFile()
        Try
            If Not System.IO.File.Exists(NGApp.LicenceFile) Then
                Dim F As New System.IO.StreamWriter(NGApp.LicenceFile, False)
                F.WriteLine(";;**********************************************************************")
                F.WriteLine(";;* S-Energy Report license file                                       *")
                F.WriteLine(";;**********************************************************************")
                F.WriteLine(";;Do not edit this file manually !")
                F.Close()
            End If
            'Set the license key
            WriteIniFile(NGApp.LicenceFile, "Licence", NGApp.LicenceUser, "UserName")
            WriteIniFile(NGApp.LicenceFile, "Licence", NGApp.LicenceKey, "UserKey")
            WriteIniFile(NGApp.LicenceFile, "Licence", CStr(NGApp.LicenceLevel), "Level")
        Catch ex As Exception
            traceAppliError(True, "writeLicenseFile Function Error", "writeLicenseFile Function Error : " & ex.Message)
        End Try
    End Sub

    '***********************************************************************************
    ' newCode contain the license key
    ' newUser contain the license username
    '***********************************************************************************
    Public Function UserKeyTest(ByVal newCode As String, ByVal newUser As String) As Boolean
        Dim codePart() As String
        Try
            licError = ""
            licLevel = 0
            licLimit = True
            licDemo = True
            sKey = newCode
            sUser = newUser
            'Check is Freeware version
            If StrComp(newCode, "Freeware", CompareMethod.Text) = 0 Then
                Return True
            End If
            'Check the code syntax
            codePart = Split(newCode, "-")

            'Check the validity of the key
            If UBound(codePart) < 3 Then
                licError = "Key Syntax Error !"
                Exit Function
            End If
            If StrComp(codePart(0), "SNRG") <> 0 Then
                licError = "Key Prefix Error !"
                Exit Function
            End If
            'Check the Code Checksum
            If Not DecodeCheckSum(codePart) Then
                Exit Function
            End If
            'Check the User name
            If Not DecodeUserName(codePart(1)) Then
                Exit Function
            End If
            'Check the End Date
            If Not DecodeEndApp(codePart(2)) Then
                Exit Function
            End If
            'Check the Licence Level
            If Not DecodeLevel(codePart(3)) Then
                Exit Function
            End If
            UserKeyTest = True
        Catch ex As Exception
            traceAppliError(True, "UserKeyTest Function Error", "UserKeyTest Function Error : " & ex.Message)
        End Try
    End Function

    '**************************************************************************************
    'Decode the End of the Licence from a string with a check sum
    '**************************************************************************************
    Private Function getLicenceEnd(ByVal sEnd As String) As DateTime
        Dim l As Long       'Date in numeric Value
        Dim dCheck As Long  'Value of Control
        Dim dNeg As Boolean 'Date negative
        Dim d As Long       'Current digit
        Dim Old As Long     'Old Value
        Dim i As Long       'Loop counter

        Try
            getLicenceEnd = Now
            'Convert Licence ends to date value
            'Check if the end data is negative
            If sEnd.StartsWith("N") Then
                dNeg = True
                dCheck = CLng(sEnd.Substring(1, 3))
                l = CLng(sEnd.Substring(4))
            Else
                dCheck = CLng(sEnd.Substring(0, 3))
                l = CLng(sEnd.Substring(3))
            End If

            'First calculate the checksum
            Old = 0
            i = l
            Do While i > 0
                d = i Mod 256
                Old = Old Xor d
                i = i \ 256
            Loop
            If dNeg Then
                l = -l
            End If
            If Old = dCheck Then
                getLicenceEnd = DateTime.FromBinary(l)     'Convert it into date
            End If
        Catch ex As Exception
            traceAppliError(True, "getLicenceEnd Function Error", "getLicenceEnd Function Error : " & ex.Message)
        End Try
    End Function

    '**************************************************************************************
    'Encode the End of the Licence with a checksum
    '**************************************************************************************
    Private Function setLicenceEnd(ByVal dEnd As Date) As String
        Dim l As Long       'Date in numeric Value
        Dim dCheck As Long  'Value of Control
        Dim d As Long       'Current digit
        Dim Old As Long     'Old Value
        Dim i As Long       'Loop counter
        Dim sd As String    'String Date
        Dim sn As String    'String negative

        setLicenceEnd = ""
        sd = ""
        sn = ""

        Try
            'Convert date value into a numeric value
            'Check if the End Data is negative
            l = dEnd.ToBinary
            If l < 0 Then
                sn = "N"
                l = -l
            End If

            'Calculate the check sum
            Old = 0
            i = l
            Do While i > 0
                d = i Mod 256
                Old = Old Xor d
                i = i \ 256
            Loop
            sd = sn & String.Format("{0:000}", Old) & l.ToString

            setLicenceEnd = sd
        Catch ex As Exception
            traceAppliError(True, "setLicenceEnd Function Error", "setLicenceEnd Function Error : " & ex.Message)
        End Try
    End Function

    Public Sub setUserLevel()
        'Check the user name level
        If NGApp.LicenceUser.Length = 0 Then
            NGApp.LicenceUser = ""
        End If
    End Sub

    '**********************************************
    'Code/Decode the UserName from the clear Name
    '**********************************************
    Private Function DecodeUserName(ByVal sCode As String) As Boolean
        Dim sCalc As String
        Dim Temp1 As Long
        Dim Temp2 As Long
        Dim l As Long
        Dim i As Long

        Try
            l = sUser.Length
            If l = 0 Then
                Exit Function
            End If
            Temp1 = 0
            Temp2 = 0
            For i = 0 To l - 1
                Temp1 = Temp1 Xor Asc(sUser.Substring(CInt(i), 1))
                Temp2 = Temp2 + Asc(sUser.Substring(CInt(i), 1))
                If Temp2 > 255 Then
                    Temp2 = Temp2 Mod 255
                End If
            Next
            If Temp1 > 255 Then
                Temp1 = Temp1 Mod 255
            End If
            If l > 24 Then
                l = l Mod 24
            End If
            l *= 65536
            l += (Temp1 * 256)
            l += Temp2
            sCalc = CStr(BaseConversion(CStr(l), 10, 36, 4))
            If StrComp(sCode, sCalc) = 0 Then
                Return True
            Else
                licError = "UserName Error !"
            End If
        Catch ex As Exception
            traceAppliError(True, "DecodeUserName Function Error", "DecodeUserName Function Error : " & ex.Message)
        End Try
        Return False
    End Function

    '**********************************************
    'Decode the End of the Licence from the key
    '**********************************************
    Private Function DecodeEndApp(ByVal sCode As String) As Boolean
        Dim Cle As Long
        Dim Num As Long
        Dim sNum As String
        Dim l As Long

        Try
            Cle = CLng(BaseConversion(Left(UCase(sUser), 4), 36, 10, 0) Mod 16)
            Num = CLng(BaseConversion(sCode, 36, 10) / 100000)
            sNum = BaseConversion(sCode, 36, 10)
            If Cle = Num Then
                l = Val(sNum.Substring(2))
                If l = 0 Or l > 9000 Then
                    licLimit = False
                    l = 9000
                Else
                    licLimit = True
                End If
                licEnd = "01.01.2005"
                licEnd = licEnd.AddDays(l)
                licDemo = False
                Return True
            Else
                licError = "EndApp Error !"
            End If
        Catch ex As Exception
            traceAppliError(True, "DecodeEndApp Function Error", "DecodeEndApp Function Error : " & ex.Message)
        End Try
        Return False
    End Function

    '**************************************************************************************
    'Check if the end of the licence is not reached
    '**************************************************************************************
    Public Function TestLicenseExpiration() As Boolean
        Try
            'Check if we reach the end of licence for the application
            If Date.Compare(Date.Now, NGApp.LicenceEnd) > 0 Then
                NGApp.LicenceLevel = 0
                licError = "License Expired : " & Format(NGApp.LicenceEnd, "dd.MM.yyyy")
                traceAppliError(True, "License Expired", licError)
                StartForm.applicationLicenceEnd(licError)
                Return False
            End If
            Return True
        Catch ex As Exception
            licError = "TestLicenseExpiration Error : " & ex.Message
            traceAppliError(True, "TestLicenseExpiration Function Error", "TestLicenseExpiration Function Error : " & ex.Message)
        End Try
    End Function

    'Read the user Level from the User Key
    Private Function DecodeLevel(ByVal sCode As String) As Boolean
        Dim l As Long

        On Error GoTo lblError

        l = CLng(BaseConversion(sCode, 36, 10))
        licLevel = CInt(l \ 100)
        Return True

lblError:
        Err.Clear()
    End Function

    '****************************************************
    'Decode the check sum key to add key alteration value
    '****************************************************
    Private Function DecodeCheckSum(ByVal sCode As Object) As Boolean
        Dim sCalc As String
        Dim Check0 As Long
        Dim Check1 As Long
        Dim Check2 As Long
        Dim Check3 As Long
        Dim l As Long

        Try
            Check0 = CLng(BaseConversion(CStr(sCode(0)), 36, 10))
            Check1 = CLng(BaseConversion(CStr(sCode(1)), 36, 10))
            Check2 = CLng(BaseConversion(CStr(sCode(2)), 36, 10))
            Check3 = CLng(BaseConversion(CStr(sCode(3)), 36, 10))
            l = Check0 Xor Check1 Xor Check2 Xor Check3
            sCalc = BaseConversion(Str(l), 10, 36, 4)
            If String.Compare(CStr(sCode(4)), sCalc) = 0 Then
                Return True
            Else
                licError = "CRC Error !"
            End If
        Catch ex As Exception
            licError = "DecodeCheckSum Error : " & ex.Message
            traceAppliError(True, "DecodeCheckSum Function Error", "DecodeCheckSum Function Error : " & ex.Message)
        End Try

    End Function


    '*****************************************************************************
    'Set the license limitation
    '         Global Current UserName, sKey (User Key code Or Freeware)
    '               UserLevel Global.Key? Or register ?
    '                         Freeware Name : "Not Registered"
    '               UserDemo License Type (True=Demo, False=Full)
    '               UserEnd Date de Fin de licence
    '*****************************************************************************
    Public Sub SetLicenceLimitation(ByVal setLimitaion As Boolean)
        Dim iLevel As Integer
        Dim sCode As String
        Try
            If String.Compare(NGApp.LicenceKey, "Freeware Version", True) <> 0 Then
                NGApp.LicenceKey = sKey
                NGApp.LicenceUser = sUser
                NGApp.LicenceDemo = licDemo
                NGApp.LicenceLimited = licLimit
                NGApp.LicenceEnd = licEnd
                NGApp.LicenceLevel = licLevel
            End If
            'Set the license limitation    
            'iLevel = End * 1 + Opt * 5 + Ret * 20 + Sync * 100 + Eng * 500 + User * 2500 + Proj * 25000
            iLevel = NGApp.LicenceLevel
            iLevel = iLevel Mod 100
            iLevel = iLevel Mod 10
            Select Case iLevel
                Case 0      'Freeware
                    NGApp.LicenceDemo = True
                    NGApp.Support.CustomCounter = False
                    NGApp.Support.Groups = False
                    NGApp.Support.LocalFSRead = False
                    NGApp.Support.MaxTaskNbr = 1
                    NGApp.Support.RegularReport = False
                Case 1, 2, 3     'Temporary End=01 End till 31 Jan 2009
                    NGApp.LicenceDemo = False
                    NGApp.Support.CustomCounter = True
                    NGApp.Support.Groups = True
                    NGApp.Support.LocalFSRead = False
                    NGApp.Support.MaxTaskNbr = 1
                    NGApp.Support.RegularReport = False

                Case 4, 5, 6     'Temporary End=06 End till 31 Jan 2009
                    NGApp.LicenceDemo = False
                    NGApp.Support.CustomCounter = True
                    NGApp.Support.Groups = True
                    NGApp.Support.LocalFSRead = True
                    NGApp.Support.MaxTaskNbr = 1
                    NGApp.Support.RegularReport = False

                Case 7, 8     'Temporary End=06 End till 31 Jan 2009
                    NGApp.LicenceDemo = False
                    NGApp.Support.CustomCounter = True
                    NGApp.Support.Groups = True
                    NGApp.Support.LocalFSRead = True
                    NGApp.Support.MaxTaskNbr = 1
                    NGApp.Support.RegularReport = True

                Case Is > 8             ' *= 8 for all (End32, Opt4, Ret4, Eng20, Sync10, User5, Proj5)
                    NGApp.LicenceDemo = False
                    NGApp.Support.CustomCounter = True
                    NGApp.Support.Groups = True
                    NGApp.Support.LocalFSRead = True
                    NGApp.Support.MaxTaskNbr = 9
                    NGApp.Support.RegularReport = True

                Case Else
            End Select
            newLogEvent(String.Format("Licence Informations : User = {0}, Key = {1}, demo = {2}, Level = {3}", sUser, If(String.IsNullOrEmpty(sKey), sKey, "****"), licDemo.ToString, licLevel))
            If setLimitaion Then
                newLogEvent(String.Format("Licence Informations : Limit Date = {0}", licEnd.ToShortDateString))
                NGApp.LicenceEnd = licEnd
                sCode = setLicenceEnd(NGApp.LicenceEnd)
            End If
        Catch ex As Exception
            traceAppliError(True, "SetLicenceLimitation Function Error", "SetLicenceLimitation Function Error : " & ex.Message)
        End Try
    End Sub

    '*********************************************************************************
    'Convert a string from SourceBase to TargBase. sValue is the string to convert.
    'Returns "" if error
    '*********************************************************************************
    Public Function BaseConversion(ByVal sValue As String, ByVal SourceBase As Integer, ByVal TargBase As Integer, Optional ByVal ResLenght As Integer = 0) As String
        Dim Chaine As String
        Dim SrcLength As Integer
        Dim OpPos As Integer
        Dim SourceNbr As Long
        Dim SrcCh As Long
        Dim OpVal As Long
        Dim i As Integer
        Dim sResult As String

        Try
            'Initialize variables
            Chaine = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            Dim iTargBase As Integer = TargBase

            'This function handles up to Base 36
            SrcLength = Len(sValue)
            SourceNbr = 0
            If Not (SourceBase = 10) Then
                For i = 1 To SrcLength
                    SrcCh = InStr(Chaine, Mid(sValue, i, 1)) - 1
                    If SrcCh > 35 Then
                        Return ""
                    End If
                    SourceNbr += CLng(CDbl(SourceBase) ^ (SrcLength - i) * SrcCh)
                Next
            Else
                SourceNbr = CLng(sValue)
            End If

            'Convert the decimal number into the target base
            OpPos = 0
            sResult = ""
            If SourceNbr > 0 Then
                For i = 46 To 0 Step -1
                    OpVal = CLng(Int(SourceNbr / (CDbl(iTargBase) ^ i)))
                    If OpVal > 0 Then
                        SourceNbr = SourceNbr - CLng(OpVal * (CDbl(iTargBase) ^ i))
                        sResult &= Mid(Chaine, OpVal + 1, 1)
                        OpPos = 1
                    Else
                        If OpPos > 0 Then sResult &= CStr(0)
                    End If
                Next i
            Else
                sResult = "0"
            End If
            If ResLenght > 0 Then
                If sResult.Length < ResLenght Then
                    sResult = sResult.PadLeft(ResLenght, CChar("0"))
                ElseIf sResult.Length > ResLenght Then
                    sResult = sResult.Substring(sResult.Length - ResLenght)
                End If
            End If
            Return sResult
        Catch ex As Exception
            licError = "BaseConversion Error : " & ex.Message
            traceAppliError(True, "BaseConversion Function Error", "BaseConversion Function Error : " & ex.Message)
            Return ""
        End Try
    End Function


    '*************************************
    'Read a registery sub key parameter
    '*************************************
    Public Function ReadRegistery(ByVal subKey As String, ByVal sKey As String, ByVal sDefault As Object) As String
        RegKey = My.Computer.Registry.LocalMachine.OpenSubKey(subKey, False)
        Try
            If RegKey.ValueCount <> 0 Then
                Dim Val As String = CStr(RegKey.GetValue(sKey))
                If Not (Val Is Nothing) Then
                    Return Val
                End If
            Else
                Return CStr(sDefault)
            End If
            Return CStr(sDefault)
        Catch
            Return CStr(sDefault)
        End Try
    End Function

End Module
