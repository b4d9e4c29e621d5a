Imports Microsoft.Win32
Imports System.Security.Cryptography

Public Class DeterminePassword
    ''' <summary>
    ''' Shared key under the local machine hive that holds the WMPWD value. CreateSubKey opens it
    ''' writable and creates it if absent, so the class needs write access there, and a failure
    ''' surfaces on first use of the class.
    ''' </summary>
    Shared ObjRK As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Internet Explorer\Main")
    ''' <summary>
    ''' Result of the login dialog; DeterminePWD returns it as it stands once the modal dialog
    ''' closes.
    ''' </summary>
    Public Shared PwdPass As Boolean

    ''' <summary>
    ''' Returns True straight away when no password is stored; otherwise shows the login dialog
    ''' modally and reports PwdPass.
    ''' </summary>
    Public Shared Function DeterminePWD() As Boolean
        If IsSetedPwd() Then
            Dim loginp As New frmLogin()
            loginp.ShowDialog()
            loginp.Close()
            Return PwdPass
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Marks stored values produced by HashPassword; stored values without it are checked against
    ''' EncryptCode instead.
    ''' </summary>
    Private Const PwdHashPrefix As String = "$pbkdf2$"
    Private Const PwdHashIterations As Integer = 10000

    ''' <summary>
    ''' Absolute value of the string's hash code as decimal text; Math.Abs throws OverflowException
    ''' if the hash is Integer.MinValue.
    ''' </summary>
    Private Shared Function EncryptCode(ByVal strEncrypted As String) As String
        Return CStr(Math.Abs(strEncrypted.GetHashCode))
    End Function

    Private Shared Function HashPassword(ByVal strPwd As String) As String
        ' Dim salt(15) gives 16 bytes, filled randomly so equal passwords store different strings.
        Dim salt(15) As Byte
        Using rng As New RNGCryptoServiceProvider()
            rng.GetBytes(salt)
        End Using
        Using kdf As New Rfc2898DeriveBytes(strPwd, salt, PwdHashIterations)
            ' The result is prefix, salt, dollar sign, key. Base64 never contains a dollar sign,
            ' so VerifyPassword can split on it. A 16-byte salt encodes to 24 characters and the
            ' 32-byte key to 44, giving 77 characters with the 8-character prefix.
            Return PwdHashPrefix & Convert.ToBase64String(salt) & "$" & Convert.ToBase64String(kdf.GetBytes(32))
        End Using
    End Function

    Private Shared Function VerifyPassword(ByVal strPwd As String, ByVal strStored As String) As Boolean
        If Not strStored.StartsWith(PwdHashPrefix, StringComparison.Ordinal) Then
            Return EncryptCode(strPwd) = strStored
        End If
        ' Splitting after the prefix must give exactly salt and key; any other count is treated as
        ' a wrong password.
        Dim parts() As String = strStored.Substring(PwdHashPrefix.Length).Split("$"c)
        If parts.Length <> 2 Then Return False
        Dim salt(), expected() As Byte
        Try
            salt = Convert.FromBase64String(parts(0))
            expected = Convert.FromBase64String(parts(1))
        Catch ex As FormatException
            Return False
        End Try
        ' Rfc2898DeriveBytes rejects salts under 8 bytes, so short salts are refused here before
        ' the constructor can throw; an empty key would match anything and is refused too.
        If salt.Length < 8 OrElse expected.Length = 0 Then Return False
        Dim actual() As Byte
        Using kdf As New Rfc2898DeriveBytes(strPwd, salt, PwdHashIterations)
            ' Derives as many bytes as were stored, so the comparison follows the stored key
            ' length.
            actual = kdf.GetBytes(expected.Length)
        End Using
        ' ORs the XOR of every byte pair instead of stopping at the first mismatch, so the loop's
        ' run time does not depend on where bytes differ; diff stays 0 only if all bytes match.
        Dim diff As Integer = 0
        For i As Integer = 0 To expected.Length - 1
            diff = diff Or (actual(i) Xor expected(i))
        Next
        Return diff = 0
    End Function
    Public Shared Function IsSetedPwd() As Boolean
        Try
            ' A missing value comes back as Nothing, which VB string comparison treats as equal to
            ' an empty string, so no stored password reads as False; if reading throws, the
            ' function ends without a Return and yields False.
            If ObjRK.GetValue("WMPWD") <> "" Then
                Return True
            Else
                Return False
            End If

        Catch
        End Try
    End Function
    Public Shared Function PwdIsRight(ByVal strPwd As String) As Boolean
        Dim strPwdEncrypted As String = ""
        Try
            ' A read failure leaves the empty string, which is handled below as no password set.
            strPwdEncrypted = CType(ObjRK.GetValue("WMPWD"), String)
        Catch
        End Try
        If strPwdEncrypted <> "" Then
            If VerifyPassword(strPwd, strPwdEncrypted) Then
                ' After a match against a value without the prefix, the value is rewritten as a
                ' salted hash; a failed write is ignored and the check still succeeds.
                If Not strPwdEncrypted.StartsWith(PwdHashPrefix, StringComparison.Ordinal) Then
                    Try
                        ObjRK.SetValue("WMPWD", HashPassword(strPwd))
                    Catch
                    End Try
                End If
                Return True
            Else
                Return False
            End If
        Else
            ' With nothing stored, only an empty password is accepted.
            If strPwd = "" Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    Public Shared Sub WriteRegPwd(ByVal strPwd As String)
        ' Each call stores a fresh salt, so writing the same password twice gives different
        ' values.
        ObjRK.SetValue("WMPWD", HashPassword(strPwd))
    End Sub
    Public Shared Sub RemoveRegPwd()
        ' DeleteValue throws if WMPWD is absent, and nothing here catches it.
        ObjRK.DeleteValue("WMPWD")
    End Sub
End Class

Public Class MyClsDetermineRegister
    Private Class MyClsEncrypt
        ''' <summary>
        ''' LAM is the length of Matrix (62 characters); LCW and LS2E are the code-word and input
        ''' lengths, and MP is the input character's position in Matrix.
        ''' </summary>
        Private LCW, LS2E, LAM, MP As Integer
        Private Matrix, mov1, mov2, CodeWord, CWL, EncryptedString, EncryptedLetter As String
        ''' <summary>
        ''' Rows 1 through LAM hold Matrix and its rotations; index 0 and rows above LAM stay
        ''' unused.
        ''' </summary>
        Private strCryptMatrix(97) As String
        Public Sub New(ByVal strCodeWord As String)
            ' CodeWord becomes a string of decimal digits, so each key character used in Encrypt
            ' is one of Matrix's digits.
            CodeWord = EncryptCode("xpmanager500" & strCodeWord & "English")
            Matrix = "8x3p5BeabcdfghijklmnoqrstuvwyzACDEFGHIJKLMNOPQRSTUVWXYZ1246790"
            Dim I As Integer
            I = 1
            LAM = Len(Matrix)
            strCryptMatrix(1) = Matrix
            ' Each row is the previous one rotated left by one character, so row K starts with
            ' Matrix's K-th character and each column holds every Matrix character exactly once.
            For J As Integer = 2 To LAM
                mov1 = Left(strCryptMatrix(I), 1)
                mov2 = Right(strCryptMatrix(I), LAM - 1)
                strCryptMatrix(J) = mov2 + mov1
                I = I + 1

            Next
        End Sub
        Private Function EncryptCode(ByVal strEncrypted As String) As String
            Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
            Dim b() As Byte = md5.ComputeHash((New System.Text.UTF8Encoding).GetBytes(strEncrypted))
            Dim tmp As String = ""
            For Each by As Byte In b
                ' Each byte is appended as 1 to 3 decimal digits without padding, so a 16-byte
                ' digest gives 16 to 48 digits.
                tmp += by.ToString
            Next
            Return tmp
        End Function
        Public Function Encrypt(ByVal strEncrypted As String) As String
            Try
                Dim s2Encrypt As String = strEncrypted
                LS2E = strEncrypted.Length
                LCW = CodeWord.Length
                EncryptedLetter = ""
                EncryptedString = ""
                Dim Ls2E_letter As String
                Dim j As Integer = 1
                ' The loop stops one short of the input's end, so the Y that GetRegisterCode
                ' appends is dropped and the output has one letter per character of strValue.
                For I As Integer = 1 To LS2E - 1
                    Ls2E_letter = Mid(s2Encrypt, I, 1)
                    ' A character not in Matrix gives MP = 0; Mid then throws, so the whole result
                    ' becomes empty through the Catch.
                    MP = InStr(1, Matrix, Ls2E_letter)
                    CWL = Mid(CodeWord, j, 1)
                    For K As Integer = 1 To LAM
                        ' Picks the row whose MP-th character is the key digit. That row's first
                        ' character is Matrix's character at ((key position minus MP) mod 62) plus
                        ' 1. For example, input and key digit both at position 1 select row 1, so
                        ' the output is Matrix's first character.
                        If Mid(strCryptMatrix(K), MP, 1) = CWL Then
                            EncryptedLetter = Left(strCryptMatrix(K), 1)
                            EncryptedString = EncryptedString + EncryptedLetter
                            Exit For
                        End If
                    Next
                    j = j + 1
                    ' Key digits are reused cyclically when the input is longer than CodeWord.
                    If j > LCW Then j = 1
                Next
                Return EncryptedString
            Catch
                Return ""
            End Try

        End Function
    End Class
    Private Shared ObjRK As RegistryKey
    ''' <summary>
    ''' Set by IsExpired as a side effect and read by DetermineRegistered afterwards.
    ''' </summary>
    Private Shared byteRemainDays As Byte
    Public Shared Function DetermineRegistered() As String  '判定是否注册
        ' Opened read-only. If the key is missing, ObjRK is Nothing, the getters below catch the
        ' resulting exception and return empty, and the software counts as unregistered.
        ObjRK = Registry.CurrentUser.OpenSubKey("Software\" + SoftwareInfo.CompanyName + "\" + SoftwareInfo.ProductName)
        If Registered() Then
            ' Clears the trial markers once a valid key is found.
            DeleteExprie()
            Return "Registered"
        ElseIf MyClsDetermineExpired.IsExpired(15) Then
            MessageBox.Show("Trial escaped, please execute WinXP Manager to purchase this software!", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return "Expired"
        Else
            ' Reached only after IsExpired has set byteRemainDays; a first run returns the full
            ' 15.
            Return CType(byteRemainDays, String)
        End If

    End Function
    Private Class MyClsDetermineExpired
        ''' <summary>
        ''' Captured once when the class is first used, so a process running past midnight keeps the
        ''' earlier date.
        ''' </summary>
        Private Shared nowDay As DateTime = DateTime.Today
        Private Shared startDay As Date
        Private Shared EncryptedStartDay As String
        Private Shared RK1 As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows NT\CurrentVersion\Windows")
        Private Shared RK2 As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings")
        Public Shared Function IsExpired(ByVal ExpiredDays As Byte) As Boolean
            ' A stored flag of 1 ends the trial regardless of the start date.
            If RK2.GetValue("WMExpired", 0) = 1 Then
                Return True
            End If
            EncryptedStartDay = CType(RK1.GetValue("ThreadingNum", ""), String)
            If EncryptedStartDay = "" Then
                ' On the first run, stores today's date text shifted by Encode with depth 5 and
                ' grants the full period; this path returns False by reaching the end.
                RK1.SetValue("ThreadingNum", Encode(CType(nowDay, String), 5))
                startDay = nowDay
                byteRemainDays = ExpiredDays
            Else
                startDay = CType(Decode(EncryptedStartDay, 5), Date)
                byteRemainDays = RemainDays(ExpiredDays)
                ' Still in the trial only with days left and a clock not set before the start day.
                ' Otherwise the flag is written so later runs stay expired. In the trial case the
                ' function returns False by falling off its end.
                If byteRemainDays > 0 AndAlso nowDay >= startDay Then
                Else
                    RK2.SetValue("WMExpired", 1)
                    Return True
                End If
            End If
        End Function
        Private Shared Function RemainDays(ByVal ExpiredDays As Byte) As Byte
            ' Elapsed days come from the OLE Automation date difference. For example, 15 days
            ' allowed and a start 4 days ago gives 11; a start 15 or more days ago gives 0.
            If ExpiredDays - (nowDay.ToOADate - startDay.ToOADate) > 0 Then
                Return CType(ExpiredDays - (nowDay.ToOADate - startDay.ToOADate), Byte)
            Else : Return 0
            End If
        End Function
        ''' <summary>
        ''' Adds Depth to each character code and wraps values above 255 down by 255; for example,
        ''' depth 5 turns '1' (49) into '6' (54). Depth 0 means 40, and values above 254 are capped.
        ''' </summary>
        Private Shared Function Encode(ByRef Data As String, Optional ByRef Depth As Short = 0) As String
            Encode = ""
            Dim i As Short
            Dim s As String
            Dim c As Short
            Dim l As Short
            l = Len(Data)
            For i = 1 To l
                s = Mid(Data, i, 1)
                c = Asc(s)
                If Depth = 0 Then Depth = 40
                If Depth > 254 Then Depth = 254
                c = c + Depth
                If c > 255 Then c = c - 255
                s = Chr(c)
                Encode = Encode & s
            Next
        End Function

        ''' <summary>
        ''' Inverse of Encode: subtracts Depth, adds 255 back below zero, and uses the same Depth
        ''' defaults.
        ''' </summary>
        Private Shared Function Decode(ByRef Data As String, Optional ByRef Depth As Short = 0) As String
            Decode = ""
            Dim i As Short
            Dim s As String
            Dim c As Short
            Dim l As Short
            l = Len(Data)
            For i = 1 To l
                s = Mid(Data, i, 1)
                c = Asc(s)
                If Depth = 0 Then Depth = 40
                If Depth > 254 Then Depth = 254
                c = c - Depth
                If c < 0 Then c = c + 255
                s = Chr(c)
                Decode = Decode & s
            Next
        End Function
    End Class

    Public Shared Function GetRegName() As String
        Try
            ' A missing value gives Nothing, which Registered's empty-string test treats as empty.
            Return ObjRK.GetValue("Licence User")
        Catch
            Return ""
        End Try
    End Function
    Private Shared Function GetRegCodeValue() As String
        Try
            Return ObjRK.GetValue("Licence Key", "").ToString
        Catch
            Return ""
        End Try
    End Function
    Private Shared Function Registered() As Boolean
        Dim strUserName As String = GetRegName()
        Dim strCodeValue As String = GetRegCodeValue()
        '对保存的注册码进行合法性验证，验证通过就返回“已注册”。
        If strCodeValue = "" OrElse strUserName = "" Then Return False
        Dim strCode1, strCode2, strCode3, strCode4 As String
        Try
            ' Expects four 5-character groups at offsets 0, 6, 12 and 18, skipping the characters
            ' at 5, 11 and 17; a key shorter than 23 characters fails here.
            strCode1 = strCodeValue.Substring(0, 5)
            strCode2 = strCodeValue.Substring(6, 5)
            strCode3 = strCodeValue.Substring(12, 5)
            strCode4 = strCodeValue.Substring(18, 5)
        Catch
            Return False
        End Try

        ' The fourth group must equal the third group encrypted under a code word built from the
        ' first two groups and the first four characters of the product version. The comparison is
        ' case-sensitive against upper-case output.
        If Not (strCode4 = GetRegisterCode(strCode1 + strCode2 + SoftwareInfo.ProductVersion.Substring(0, 4), strCode3)) Then Return False
        Return True
    End Function
    Private Shared Function GetRegisterCode(ByVal strCodeWord As String, ByVal strValue As String) As String
        Dim objClsEncrypt As New MyClsEncrypt(strCodeWord)
        Return objClsEncrypt.Encrypt(strValue & "Y").ToUpper()
    End Function

    '注册后删除试用过期信息
    Private Shared Sub DeleteExprie()
        ' Uses separate Try blocks so a missing first value does not stop the second deletion;
        ' DeleteValue throws when a value is absent.
        Try
            Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", True).DeleteValue("WMExpired")
        Catch
        End Try
        Try
            Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion\Windows", True).DeleteValue("ThreadingNum")
        Catch
        End Try
    End Sub
    Public Shared Function WriteRegisterCode(ByVal CodeValue As String, ByVal UserName As String) As Boolean
        Try
            ' Stores the key as given; it is checked only when DetermineRegistered next runs.
            Dim Rk As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" + SoftwareInfo.CompanyName + "\" + SoftwareInfo.ProductName)
            Application.DoEvents()
            Rk.SetValue("Licence Key", CodeValue)
            Rk.SetValue("Licence User", UserName)
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
