Option Strict Off
Imports System.Text
Module Module2

    ''' <summary>
    ''' Shifts each character code up by Depth, where 0 means 40 and Depth is capped at 254, and
    ''' wraps past 255 by subtracting 255; for example, 'A' (65) with depth 5 becomes 70 ('F'), and
    ''' 253 with depth 5 gives 258, which becomes 3. Depth is ByRef, so a caller variable holding 0
    ''' comes back as 40.
    ''' </summary>
    Private Function Encode(ByRef Data As String, Optional ByRef Depth As Short = 0) As String

        Dim strCharacter As String
        Dim CHRdata As Short

        For i As Short = 1 To Len(Data)

            strCharacter = Mid(Data, i, 1)

            CHRdata = CShort(Asc(strCharacter))

            If Depth = 0 Then Depth = 40
            If Depth > 254 Then Depth = 254
            CHRdata = CShort(CHRdata + Depth)
            If (CHRdata > 255) Then CHRdata = CShort(CHRdata - 255)
            strCharacter = Chr(CInt(CHRdata))

            Encode = Encode & strCharacter

        Next i
        Return Encode

    End Function

    ''' <summary>
    ''' Reverses Encode by shifting down and adding 255 when the result is negative; for example, 70
    ''' with depth 5 gives 65, and 3 gives -2, which becomes 253. Both calls must use the same
    ''' depth.
    ''' </summary>
    Private Function Decode(ByRef Data As String, Optional ByRef Depth As Short = 0) As String

        Dim strCharacter As String
        Dim CHRdata As Short

        For i As Short = 1 To Len(Data)

            strCharacter = Mid(Data, i, 1)

            CHRdata = CShort(Asc(strCharacter))

            If Depth = 0 Then Depth = 40
            If Depth > 254 Then Depth = 254
            CHRdata = CShort(CHRdata - Depth)
            If (CHRdata < 0) Then CHRdata = CShort(CHRdata + 255)
            strCharacter = Chr(CInt(CHRdata))

            Decode = Decode & strCharacter

        Next i
        Return Decode
    End Function

    Class MyClsRegister
        ''' <summary>
        ''' Opened read-only once, when the class is first used. If the key is absent, ObjRK is
        ''' Nothing, the GetValue calls below throw, and the getters fall through to return Nothing.
        ''' </summary>
        Private Shared ObjRK As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & Module1.ainfo.Company & "\Advanced System Cleaner")
        Public Shared Function GetRegCodeValue() As String
            Try
                Return CStr(ObjRK.GetValue("Code"))
            Catch
            End Try
        End Function

        Public Shared Function GetRegName() As String
            Try
                Return CStr(ObjRK.GetValue("UserName"))
            Catch
            End Try
        End Function

        ''' <summary>
        ''' Expects a key of four five-character groups starting at offsets 0, 6, 12 and 18; the
        ''' characters at 5, 11 and 17 are never read. For example, "AAAAA-BBBBB-CCCCC-DDDDD" gives
        ''' FileID "AAAAA", LangID "BBBBB", DateInfo "CCCCC" and Checksum "DDDDD". A key shorter
        ''' than 23 characters makes Substring throw and counts as unregistered. The user name is
        ''' only tested for being non-empty.
        ''' </summary>
        Public Shared Sub Registered()
            Dim RegCYK As String = GetRegName()
            Dim RegKey As String = GetRegCodeValue()
            If RegKey = "" Or RegCYK = "" Then
                blnRegistered = False
                Exit Sub
            End If
            Dim FileID As String
            Dim LangID As String
            Dim DateInfo As String
            Dim Checksum As String
            Try
                FileID = RegKey.Substring(0, 5)
                LangID = RegKey.Substring(6, 5)
                DateInfo = RegKey.Substring(12, 5)
                Checksum = RegKey.Substring(18, 5)
            Catch
                blnRegistered = False
                Exit Sub
            End Try

            ' The checksum is recomputed from FileID, LangID and the first four characters of the
            ' version as the codeword, applied to DateInfo, so a key only matches that version
            ' prefix; Version must be at least four characters long.
            Dim myCheckSum As String = GetRegisterCode(FileID & LangID & (Module1.ainfo.Version.Substring(0, 4)), DateInfo)
            If Checksum <> myCheckSum Then
                blnRegistered = False
                Exit Sub
            Else
                blnRegistered = True
            End If
        End Sub

        ''' <summary>
        ''' Encrypt skips the last character of its input, so appending "A" lets every DateInfo
        ''' character be enciphered. The result is uppercased because the comparison in Registered
        ''' is case-sensitive.
        ''' </summary>
        Private Shared Function GetRegisterCode(ByVal strCodeWord As String, ByVal strValue As String) As String
            Dim EncryptcClass As MyClsEncrypt = New MyClsEncrypt(strCodeWord)
            GetRegisterCode = EncryptcClass.Encrypt(strValue & "A").ToUpper
        End Function

        ''' <summary>
        ''' Clears trial bookkeeping once registration is confirmed; a value that is not present
        ''' makes DeleteValue throw, which is ignored.
        ''' </summary>
        Public Shared Sub DelExprie()
            Dim RK As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", True)
            Try
                RK.DeleteValue("ASCDays")
            Catch
            End Try
            Try
                RK.DeleteValue("Expire")
            Catch
            End Try
            RK.Close()
        End Sub
    End Class

    ''' <summary>
    ''' A table cipher over the 62 characters of Matrix, keyed by a digit string derived from an MD5
    ''' hash. New must build the rotated rows before Encrypt can use them.
    ''' </summary>
    Class MyClsEncrypt
        Private LCW As Integer
        Private LS2E As Integer
        Private LAM As Integer
        Private MP As Integer
        Private Matrix As String
        Private mov1 As String
        Private mov2 As String
        Private CodeWord As String
        Private CWL As String
        Private EncryptedString As String
        Private EncryptedLetter As String
        Private strCryptMatrix(97) As String

        ' The constructor function.
        Public Sub New(ByVal strCodeWord As String)
            Dim r As Integer
            ' 1st level encrypt the codeword 
            CodeWord = EncryptCode(strCodeWord & "AdvancedSystemCleaner")
            ' Matrix contains one of all the chars to be used 
            ' during encryption.
            Matrix = "8x3p5BeabcdfghijklmnoqrstuvwyzACDEFGHIJKLMNOPQRSTUVWXYZ1246790"
            Dim col As Integer = 1
            LAM = Len(Matrix)
            ' This section creates a new matrix for each character. 
            ' Each matrix has its first character moved 
            ' to the end.
            strCryptMatrix(col) = Matrix
            ' Row r is Matrix rotated left r-1 places, so row 1 is Matrix itself, row 2 starts
            ' with 'x', and rows fill indices 1 to 62 of the array.
            For r = 2 To LAM
                mov1 = Left(strCryptMatrix(col), 1)
                mov2 = Right(strCryptMatrix(col), LAM - 1)
                strCryptMatrix(r) = mov2 & mov1
                col += 1
            Next r
        End Sub

        ' Encrypt a string
        Private Function EncryptCode(ByVal strEncrypted As String) As String
            ' Encrypt the string using an MD5 encryptor.
            Dim md5 As System.Security.Cryptography.MD5CryptoServiceProvider = New System.Security.Cryptography.MD5CryptoServiceProvider
            Dim encoder As System.Text.UTF8Encoding = New UTF8Encoding()
            Dim EncrypteClass() As Byte = md5.ComputeHash(encoder.GetBytes(strEncrypted))

            Dim digit As Byte
            ' Each hash byte is appended in decimal, such as 7 as "7" and 200 as "200", so the
            ' codeword holds only digits and is 16 to 48 characters long.
            For Each digit In EncrypteClass
                EncryptCode &= digit
            Next
            'Done.
            EncryptCode = EncryptCode
        End Function

        Public Function Encrypt(ByVal strEncrypted As String) As String
            Dim strLetter1 As String
            Try
                Dim strSource As String = strEncrypted
                LS2E = strEncrypted.Length
                LCW = Me.CodeWord.Length
                Me.EncryptedLetter = ""
                Me.EncryptedString = ""

                Dim StrPos As Integer
                Dim CWPos As Integer = 1
                ' The loop stops at LS2E-1, so the final input character is never enciphered.
                For StrPos = 1 To LS2E - 1
                    ' Set the letter to encrypt
                    strLetter1 = Mid(strSource, StrPos, 1)
                    ' This is the position in the matricies
                    ' to find the correct letter to use.
                    MP = InStr(1, Matrix, strLetter1)
                    ' Here is where you pick what letter from the 
                    ' codeword will be used to encrypt the current
                    ' letter from the string.
                    CWL = Mid(CodeWord, CWPos, 1)
                    Dim I As Integer
                    For I = 1 To LAM
                        If Mid(strCryptMatrix(I), MP, 1) = CWL Then
                            ' We found the letter to use, 
                            ' Encrypt the letter and then exit the for
                            ' loop.
                            EncryptedLetter = Left(strCryptMatrix(I), 1)
                            EncryptedString = EncryptedString & EncryptedLetter
                            Exit For
                        End If
                    Next
                    ' add 1 to the position in the codeword so
                    ' you can get the next letter to use in the 
                    ' next encryption loop.
                    CWPos += 1
                    If CWPos > LCW Then CWPos = 1
                Next
                Return EncryptedString
            Catch
            End Try

        End Function
    End Class

    ''' <summary>
    ''' Trial state lives in the current user's Internet Settings key: ASCDays holds the first-run
    ''' date, Encoded with depth 5, and ASCExpire is a flag that, once set to 1, makes every later
    ''' check report expired.
    ''' </summary>
    Class MyClsExpired

        ''' <summary>
        ''' Captured once, when the class is first used, so a process left running across midnight
        ''' keeps the earlier day.
        ''' </summary>
        Private Shared nowDay As Date = Date.Today
        Private Shared oldDay As Date                                   '从注册表中读到的首次运行时间
        Private Shared RK As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings", True)
        Private Shared DwExpired As Byte                                '是否已过试用期
        Private Shared strDays As String                                '首次运行时间
        '首次运行时间和是否过期存在注册表中,在运行时还要检查是否修改了系统时间，系统时间的取日期改到比初始时间还早或比当前日期还晚都算过期

        '计算是否已过试用期
        Public Shared Function IsExpired(ByVal ExpiredDays As Byte) As Boolean
            '读取是否过期设置
            Try
                DwExpired = CByte(RK.GetValue("ASCExpire"))
            Catch
            End Try
            '获取注册表中第一次运行日期
            Try
                strDays = CStr(RK.GetValue("ASCDays"))
            Catch
            End Try
            Try
                ' The date goes through Date-to-String and CDate conversions, which both follow
                ' the current culture, so reading it back relies on the same date format as when
                ' it was written.
                oldDay = CDate(Decode(strDays, 5))
            Catch
            End Try
            ' The order matters: the stored flag wins first, then a missing first-run date records
            ' today, then a first-run date later than today sets the flag. For example, with 20
            ' days and a first run on day D, day D+20 is still allowed, while day D+21 sets the
            ' flag.
            If DwExpired = CByte(1) Then
                Return True
            ElseIf strDays = "" Then     '第一次运行时
                oldDay = nowDay
                RK.SetValue("ASCDays", Encode(nowDay, 5))
                Return False
            ElseIf oldDay > nowDay Then
                RK.SetValue("ASCExpire", 1)
                Return True
            ElseIf oldDay.AddDays(ExpiredDays) >= nowDay Then
                Return False
            Else                                      '过期了
                RK.SetValue("ASCExpire", 1)
                Return True
            End If

        End Function
        '计算剩余天数
        Public Shared Function RemainDays(ByVal ExpiredDays As Byte) As Byte

            ' Relies on oldDay having been set by IsExpired, so IsExpired must run first. Today
            ' has no time part, so the difference is whole days; a first run five days ago with 20
            ' gives 15. Calling it only while not expired keeps the result between 0 and 20.
            RemainDays = CByte(ExpiredDays - (nowDay.ToOADate - oldDay.ToOADate))

        End Function
    End Class
End Module
