Imports Microsoft.VisualBasic
Friend Module LicenceCrypt

    Private Const gModulo As Integer = 480
    Private Const CLEF As String = "A45RGT5FER6745GHTOGFSDOPK56453235K"
    Private Const NBROTATIONSMAX As Long = 13

    Private Const gValues As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    Private Function GetMult(ByVal pNum As Integer) As Integer
        Dim GetMult1 As Integer
        Select Case pNum
            Case 1
                GetMult1 = 10
            Case 2
                GetMult1 = 13
            Case 3
                GetMult1 = 9
            Case 4
                GetMult1 = 11
            Case 5
                GetMult1 = 14
            Case 6
                GetMult1 = 12
            Case 7
                GetMult1 = 3
            Case 8
                GetMult1 = 2
            Case 9
                GetMult1 = 7
            Case 10
                GetMult1 = 6
            Case 11
                GetMult1 = 5
            Case 12
                GetMult1 = 4
            Case 13
                GetMult1 = 8
            Case 14
                GetMult1 = 15
            Case 15
                GetMult1 = 1
        End Select
        Return GetMult1
    End Function

    Public Function CheckKey(ByVal sKey As String) As Boolean

        On Error GoTo err_

        CheckKey = False

        If Len(sKey) = 0 Then
            Exit Function
        End If

        If GetCheckSum(sKey) Mod gModulo = 0 Then
            If Mid(sKey, 1, 1) = "D" Then
                Exit Function
            End If
            CheckKey = True
        End If

        Exit Function
err_:
        CheckKey = False

    End Function

    Private Function GetCheckSum(ByVal sKey As String) As Long
        Dim i As Integer

        On Error GoTo err_

        GetCheckSum = 0

        For i = 1 To Len(sKey)
            GetCheckSum = GetCheckSum + GetMult(i) * CLng("&h" & Mid(sKey, i, 1))
        Next

        Exit Function
err_:
        GetCheckSum = -1
    End Function

    Public Function GenerateKey() As String
        Dim lNum1, lNum2 As Long, i As Integer

        Do
            GenerateKey = ""
            GenerateKey = "G"

            For i = 2 To 12
                GenerateKey = GenerateKey & Hex(15 * Rnd())
            Next

            For i = 13 To 15
                lNum1 = (gModulo - GetCheckSum(GenerateKey) Mod gModulo)
                lNum2 = lNum1 \ GetMult(i)
                If lNum2 > 15 Then
                    lNum2 = 15
                End If

                GenerateKey = GenerateKey & Hex(lNum2)
            Next

        Loop While GetCheckSum(GenerateKey) Mod gModulo <> 0

    End Function

    Public Function Crypter(ByVal pChaine As String)

        Dim lChaine As String = pChaine
        Dim lCouc As Long
        Dim lLen As Long
        Dim i As Long, lLenChaineValues As Long

        lLen = Len(pChaine)
        lLenChaineValues = Len(gValues)

        For i = 1 To NBROTATIONSMAX

            For lCouc = 1 To lLen
                If InStr(gValues, Mid(pChaine, lCouc, 1)) Then
                    Mid(lChaine, lCouc, 1) = Mid(gValues, ((InStr(gValues, Mid(pChaine, lCouc, 1)) + InStr(gValues, Mid(CLEF, (lCouc Mod Len(CLEF)) + 1, 1)) * lLen) Mod lLenChaineValues) + 1, 1)
                Else
                    Mid(lChaine, lCouc, 1) = Mid(pChaine, lCouc, 1)
                End If
            Next

            pChaine = lChaine

        Next

        Crypter = lChaine

    End Function

    Public Function Decrypter(ByVal pChaine As String)

        Dim lChaine As String = pChaine
        Dim lCouc As Long
        Dim lLen As Long
        Dim i As Long
        Dim lLenChaineValues As Long
        Dim lChar As Long

        lLen = Len(pChaine)
        lLenChaineValues = Len(gValues)
        For i = 1 To NBROTATIONSMAX

            For lCouc = 1 To lLen
                If InStr(gValues, Mid(pChaine, lCouc, 1)) Then
                    lChar = (InStr(gValues, Mid(pChaine, lCouc, 1)) + lLenChaineValues - 1 - (InStr(gValues, Mid(CLEF, (lCouc Mod Len(CLEF)) + 1, 1)) * lLen Mod lLenChaineValues + 1)) Mod lLenChaineValues + 1
                    Mid(lChaine, lCouc, 1) = Mid(gValues, lChar)
                Else
                    Mid(lChaine, lCouc, 1) = Mid(pChaine, lCouc, 1)
                End If
            Next

            pChaine = lChaine
        Next

        Decrypter = lChaine

    End Function
End Module
