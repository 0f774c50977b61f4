Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms
Imports System.Linq
Imports Microsoft.Win32

Module Security

    'Symmetric Encryption Test
    'Set our Key and IV
    Public MyKeyValue As String = "2136567991726421"
    Public MyIVValue As String = "2136567991726421"

    Public Function Encrypt(ByVal stuff As String) As String
        Dim tmp() As Byte = Nothing
        'Declare our Algorithm
        Using Key As New RijndaelManaged
            Try
                'Set our Key Value
                Key.Key = Encoding.ASCII.GetBytes(MyKeyValue)
                'Set our IV Value
                Key.IV = Encoding.ASCII.GetBytes(MyIVValue)
                'Call our memory stream to add our encrypted stream
                Using memoryStream As New MemoryStream
                    'Create our CryptoStream
                    Using cryptoStream As New CryptoStream(memoryStream, _
                        Key.CreateEncryptor(), _
                        CryptoStreamMode.Write)
                        'Declare our newStream
                        'Set our newStream to write to our CryptoStream
                        Using newStream As New StreamWriter(cryptoStream)
                            'Write our encrypted data
                            newStream.Write(stuff)
                        End Using
                        'reset the data array to the size of the stream
                        tmp = memoryStream.ToArray()
                    End Using
                End Using
            Catch ex As Exception

            Finally
                'Clear our stream
                If Key IsNot Nothing Then
                    Key.Clear()
                End If
            End Try
        End Using


        'Return our encrypted string
        If tmp IsNot Nothing Then
            Encrypt = Convert.ToBase64String(tmp)
        Else
            Encrypt = String.Empty
        End If

    End Function

    Public Function Decrypt(ByVal stuff As String) As String
        Dim unencrypted As String = ""
        Using Key As New RijndaelManaged
            Try
                'Set our Key Value
                Key.Key = Encoding.ASCII.GetBytes(MyKeyValue)
                'Set our IV Value
                Key.IV = Encoding.ASCII.GetBytes(MyIVValue)
                'Declare our Stream to Dercpt
                Using normalStream As New MemoryStream(Convert.FromBase64String(stuff))
                    'Declare our CryptoStream to Decrypt
                    Using cryptoStream As New CryptoStream(normalStream, _
                        Key.CreateDecryptor(), _
                        CryptoStreamMode.Read)
                        'Read the dencrypted string
                        Using decrypted As New StreamReader(cryptoStream)
                            unencrypted = decrypted.ReadToEnd()
                            'Set our function to the dencrypted string
                        End Using
                    End Using
                End Using
            Catch ex As Exception

            Finally
                'Clear our stream
                If Key IsNot Nothing Then
                    Key.Clear()
                End If
            End Try
        End Using
        Decrypt = unencrypted
    End Function


    Public Function OpenSSLDecrypt(encrypted As String) As String
        Dim s_salt_zeroed_iv As String = "01923dccf6c9f4b1ba2066ebf93292b6"

        Dim salt_zeroed_iv = System.Text.Encoding.UTF8.GetBytes(s_salt_zeroed_iv)
        If InStr(encrypted, "=") > 0 Then
            encrypted = Mid(encrypted, 1, InStr(encrypted, "="))
        End If

        If (salt_zeroed_iv.Length < 32) Then
            Dim key_iv_mix(31) As Byte ' ensure that the key is 256bit
            Buffer.BlockCopy(salt_zeroed_iv, 0, key_iv_mix, 0, salt_zeroed_iv.Length) ' faster to copy in bulk
            salt_zeroed_iv = key_iv_mix
        End If

        Dim Iv(15) As Byte ' The AES initialization vector is 16 bytes. 

        Dim sString As String
        sString = Replace(DecryptStringFromBytesAes(Convert.FromBase64String(encrypted), salt_zeroed_iv, Iv), Chr(3), "")
        Return (sString)
    End Function


    Private Function DecryptStringFromBytesAes(cipherText As Byte(), key As Byte(), iv As Byte()) As String

        ' Check arguments.

        If cipherText Is Nothing OrElse cipherText.Length <= 0 Then

            Throw New ArgumentNullException("cipherText")

        End If

        If key Is Nothing OrElse key.Length <= 0 Then

            Throw New ArgumentNullException("key")

        End If

        If iv Is Nothing OrElse iv.Length <= 0 Then

            Throw New ArgumentNullException("iv")

        End If

        ' Declare the string used to hold
        ' the decrypted text.
        Dim plaintext As String = Nothing
        Dim cipher As RijndaelManaged = Nothing

        ' Create an Aes object
        ' with the specified key and IV.
        cipher = New RijndaelManaged()
        cipher.Mode = CipherMode.CBC
        cipher.Padding = PaddingMode.None

        cipher.KeySize = 256
        cipher.BlockSize = 128
        cipher.Key = key
        cipher.IV = iv

        ' Create a decryptor to perform the stream transform.
        Dim decryptor As ICryptoTransform = cipher.CreateDecryptor(cipher.Key, cipher.IV)

        ' Create the streams used for decryption.
        Using msDecrypt = New MemoryStream(cipherText)

            Using csDecrypt = New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)

                Using srDecrypt = New StreamReader(csDecrypt)

                    ' Read the decrypted bytes from the decrypting stream
                    ' and place them in a string.
                    plaintext = srDecrypt.ReadToEnd()

                    srDecrypt.Close()
                End Using
            End Using
        End Using

        Return plaintext

    End Function


    Public Function CheckLicense(UserName As String, LicenseKey As String) As Integer
        Dim r As Integer = 0
        'Return 3 Missing Password (no password, or user name entered)
        'Return 4 key cracked, tis is still a valid key
        'Return 5 Bad Password Entered (one or other, or both parameters are bad)
        'Return 6 License key has expired
        'Return 9 Trial Version - Coming Soon
        Try
            r = CheckLicenseOld(UserName, LicenseKey)
        Catch ex As Exception
            Try
                r = CheckLicenseNew(UserName, LicenseKey)
            Catch
            End Try
        End Try
        Return r
    End Function

    Public Function CheckLicenseNew(UserName As String, LicenseKey As String) As Integer
        Dim o As String = Decrypt(LicenseKey)
        Try
            o = OpenSSLDecrypt(LicenseKey)
        Catch ex As Exception
        End Try

        Dim tempDate As DateTime

        If Len(o) > 0 Then
            o = Mid(o, 1, InStr(o, Chr(27)) - 1)
            o = o
        End If

        GetGoogleDate(tempDate)

        CheckLicenseNew = 0

        If UserName = "" Or LicenseKey = "" Then
            CheckLicenseNew = 3 'No password as user name entered

        ElseIf Len(o) = 0 Then
            CheckLicenseNew = 5 'Incorrect password for greated account

        ElseIf Mid(o, 1, 1) = "T" Then
            CheckLicenseNew = 9 'Trial version

        ElseIf Security.IsLicenseStillValid(Mid(o, 2, 8), Misc.UpgradeDate) Then
            Dim GreatedTerminals As String = Mid(o, 10, Len(o) - 9)
            If UserName = GreatedTerminals Then
                CheckLicenseNew = 4
            Else
                CheckLicenseNew = 5 'Incorrect password for greated account
            End If
        Else
            'License has expired
            CheckLicenseNew = 6 'Productvalid flag has expired.
        End If


    End Function

    Public Function CheckLicenseOld(UserName As String, LicenseKey As String) As Integer
        'Return 3 Missing Password (no password, or user name entered)
        'Return 4 key cracked, tis is still a valid key
        'Return 5 Bad Password Entered (one or other, or both parameters are bad)
        'Return 6 License key has expired
        'Return 9 Trial Version - Coming Soon

        Dim o As String = Decrypt(LicenseKey)
        If Len(o) = 0 Then
            Throw New Exception("Key is zero length")
        End If

        Dim tempDate As DateTime

        GetGoogleDate(tempDate)

        CheckLicenseOld = 0

        If UserName = "" Or LicenseKey = "" Then
            CheckLicenseOld = 3 'No password as user name entered

        ElseIf Len(o) = 0 Then
            CheckLicenseOld = 5 'Incorrect password for greated account

        ElseIf Mid(o, 1, 1) = "T" Then
            CheckLicenseOld = 9 'Trial version

        ElseIf Security.IsLicenseStillValid(Mid(o, 2, 8), Misc.UpgradeDate) Then
            Dim GreatedTerminals As String = Mid(o, 10, Len(o) - 9)
            If UserName = GreatedTerminals Then
                CheckLicenseOld = 4
            Else
                CheckLicenseOld = 5 'Incorrect password for greated account
            End If
        Else
            'License has expired
            CheckLicenseOld = 6 'Productvalid flag has expired.
        End If


    End Function

    Public Function IsLicenseStillValid(MyLicensedDate As String, MyInvalidDate As String) As Boolean
        Misc.LicensedDate = Mid(MyLicensedDate, 1, 4) + "-" + Mid(MyLicensedDate, 5, 2) + "-" + Mid(MyLicensedDate, 7, 2)
        Dim My_Date As Date = GetMyDateFromString(MyLicensedDate)
        Dim InvalidDate As Date = GetMyDateFromString(MyInvalidDate)
        If My_Date >= InvalidDate Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLicenseStillValid(MyLicensedDate As String, Date2 As Date) As Boolean
        Misc.LicensedDate = Mid(MyLicensedDate, 1, 4) + "-" + Mid(MyLicensedDate, 5, 2) + "-" + Mid(MyLicensedDate, 7, 2)
        Dim My_Date As Date = GetMyDateFromString(MyLicensedDate)
        If My_Date >= Date2 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetMyDateFromString(MyLicensedDate As String) As Date
        Dim MyNewDateString As New DateTimeOffset(CInt(Mid(MyLicensedDate, 1, 4)), CInt(Mid(MyLicensedDate, 5, 2)), CInt(Mid(MyLicensedDate, 7, 2)), 12, 0, 0, TimeSpan.Zero)
        Return MyNewDateString.UtcDateTime
    End Function

    Public Sub GetGoogleDate(ByRef MyDate As Date)
        Dim response As System.Net.WebResponse
        Dim request As System.Net.WebRequest
        Try
            request = System.Net.WebRequest.Create("http://www.google.com")
            response = request.GetResponse()
            MyDate = DateTime.ParseExact(response.Headers("Date"),
                                             "ddd, dd MMM yyyy HH:mm:ss 'GMT'",
                                             CultureInfo.InvariantCulture.DateTimeFormat, DateTimeStyles.AssumeUniversal)
        Catch ex As Exception
            MyDate = Now()
        End Try

        Dim MyEncryptedDate As String
        Dim MyRegistryDate As Date

        MyEncryptedDate = ""
        ReadRegistryKeyDate(MyEncryptedDate) 'get the registry key
        If MyEncryptedDate = "" Then
            MyEncryptedDate = ""
            MyEncryptedDate = MyEncryptedDate + MyDate.Year.ToString
            MyEncryptedDate = MyEncryptedDate + Microsoft.VisualBasic.Right("00" + MyDate.Month.ToString, 2)
            MyEncryptedDate = MyEncryptedDate + Microsoft.VisualBasic.Right("00" + MyDate.Day.ToString, 2)
            MyEncryptedDate = Encrypt(MyEncryptedDate)
            WriteRegistryKeyDate(MyEncryptedDate)
            MyRegistryDate = MyDate
        Else
            MyRegistryDate = GetMyDateFromString(Decrypt(MyEncryptedDate))
        End If

        'Inside the sub, use this logic to detect registry change.
        If MyDate >= MyRegistryDate Then
            MyEncryptedDate = ""
            MyEncryptedDate = MyEncryptedDate + MyDate.Year.ToString
            MyEncryptedDate = MyEncryptedDate + Microsoft.VisualBasic.Right("00" + MyDate.Month.ToString, 2)
            MyEncryptedDate = MyEncryptedDate + Microsoft.VisualBasic.Right("00" + MyDate.Day.ToString, 2)
            MyEncryptedDate = Encrypt(MyEncryptedDate)
            WriteRegistryKeyDate(MyEncryptedDate)
        Else
            'else you are loading the value from registry only.
            MyDate = MyRegistryDate
        End If

    End Sub


    Public Sub WriteRegistryKeyDate(MyData As String)
        Dim rkKey As RegistryKey
        Dim rsSubName As String = "SOFTWARE\\ZalviTo\\EmbroideryWare\\R"
        rkKey = Registry.CurrentUser.OpenSubKey(rsSubName, True)

        If rkKey Is Nothing Then
            rkKey = Registry.CurrentUser.CreateSubKey(rsSubName)
        End If
        If Not rkKey Is Nothing Then
            rkKey.SetValue("Data", MyData)
            rkKey.Close()
        End If

    End Sub
    Public Sub ReadRegistryKeyDate(ByRef MyData As String)

        Dim rkKey As RegistryKey
        Dim rsSubName As String = "SOFTWARE\\ZalviTo\\EmbroideryWare\\R"
        rkKey = Registry.CurrentUser.OpenSubKey(rsSubName, True)

        If rkKey Is Nothing Then
            rkKey = Registry.CurrentUser.CreateSubKey(rsSubName)
        End If
        If Not rkKey Is Nothing Then
            MyData = CStr(rkKey.GetValue("Data", ""))
            rkKey.Close()
        End If


    End Sub

End Module
