Imports System.Security.Cryptography
Imports System.IO
Imports System.Text


Namespace QuadaFen
Module Security
    ''' <summary>
    ''' The ASCII bytes of this string become the cipher key, so it must be 16, 24 or 32 single-byte
    ''' characters. Both encrypt and decrypt read it, so changing it makes license keys and stored
    ''' registry dates that were already issued undecryptable.
    ''' </summary>
    Public MyKeyValue As String = "PLACEHOLDER_KEY!"
    ''' <summary>
    ''' The ASCII bytes become the initialization vector, which must be 16 bytes to match Rijndael's
    ''' default 128-bit block.
    ''' </summary>
    Public MyIVValue As String = "PLACEHOLDER_IV!!"
    ' 0 trial, 1 released, 2 upgrade build; LicenseMode 0, 2, 3, 5 and 6 block the exports.
    Public Const VersionIsTrialReleasedUpgrade As Integer = 1
    Public LicenseMode As Integer
    ''' <summary>
    ''' Both IsLicenseStillValid overloads overwrite this on every call with the key's date in
    ''' yyyy-MM-dd form.
    ''' </summary>
    Public LicensedDate As String = ""
    ''' <summary>
    ''' Upgrade builds pass this to the string overload of IsLicenseStillValid, so it must be in
    ''' yyyyMMdd form.
    ''' </summary>
    Public UpgradeDate As String
    Public EngineeringMode As Boolean = False


    Function encrypt(ByVal stuff As String) As String

        'This function encrypts the clear text stuff passed in
        Dim EncryptedStuff As Byte() = Nothing
        ' RijndaelManaged defaults to CBC mode with PKCS7 padding, and decrypt relies on these
        ' same defaults to reverse the output.
        Using MyRijndael As New RijndaelManaged
            ' Any exception is swallowed, such as a key of the wrong length, which leaves
            ' EncryptedStuff as Nothing so the function returns an empty string.
            Try
                ' Set the key and initialization vector - obtained from the default values above
                MyRijndael.Key = System.Text.Encoding.ASCII.GetBytes(MyKeyValue)
                MyRijndael.IV = System.Text.Encoding.ASCII.GetBytes(MyIVValue)

                'Do encryption, using the stream class
                Using encryptStream As New System.IO.MemoryStream()
                    Using cryptStream As New System.Security.Cryptography.CryptoStream(encryptStream, MyRijndael.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
                        Using sw As New StreamWriter(cryptStream)
                            sw.Write(stuff)
                        End Using
                        ' The bytes are read only after the writer is disposed, because disposing
                        ' it closes the CryptoStream, which writes the final padded block. ToArray
                        ' still works on a closed MemoryStream.
                        EncryptedStuff = encryptStream.ToArray
                    End Using
                End Using
            Catch ex As Exception

            Finally
                ' Clear the RijndaelManaged object.
                If MyRijndael IsNot Nothing Then
                    ' Clear zeroes the key material before the Using block disposes the object.
                    MyRijndael.Clear()
                End If
            End Try
        End Using

        ' PKCS7 padding rounds up to whole 16-byte blocks, so any input of 0 to 15 UTF-8 bytes
        ' encrypts to 16 bytes, which is 24 Base64 characters.
        If EncryptedStuff IsNot Nothing Then
            encrypt = Convert.ToBase64String(EncryptedStuff)
        Else
            encrypt = String.Empty
        End If
    End Function

    ''' <summary>
    ''' This reverses encrypt: Base64 decoding, then a decrypting CryptoStream read through a
    ''' StreamReader. Bad Base64, a wrong key or bad padding throws inside the Try and yields an
    ''' empty string, which CheckLicense treats as an invalid key.
    ''' </summary>
    Function decrypt(ByVal stuff As String) As String
        'This function decrypts the encrypted stuff passed in
        Dim DecryptedText As String = ""
        Using MyRijndael As New RijndaelManaged
            Try
                ' Set the key and initialization vector - obtained from the default values above
                MyRijndael.Key = System.Text.Encoding.ASCII.GetBytes(MyKeyValue)
                MyRijndael.IV = System.Text.Encoding.ASCII.GetBytes(MyIVValue)

                'Do decryption, using the stream class
                Using decryptStream As New System.IO.MemoryStream(System.Convert.FromBase64String(stuff))
                    Using cryptStream As New System.Security.Cryptography.CryptoStream(decryptStream, MyRijndael.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Read)
                        Using reader As New StreamReader(cryptStream)
                            DecryptedText = reader.ReadToEnd
                        End Using
                    End Using
                End Using
            Catch ex As Exception

            Finally
                ' Clear the RijndaelManaged object.
                If MyRijndael IsNot Nothing Then
                    MyRijndael.Clear()
                End If
            End Try
        End Using
        decrypt = DecryptedText
    End Function

    ''' <summary>
    ''' The decrypted key holds a type letter at position 1, an eight-digit yyyyMMdd date at
    ''' positions 2 to 9, and the user name from position 10 on. Which branch runs is fixed by the
    ''' constant VersionIsTrialReleasedUpgrade, so only one branch is live in a given build.
    ''' </summary>
    Public Function CheckLicense(ByVal UserName As String, ByVal LicenseKey As String) As Integer


        'returns 0 - full version
        'returns 1 - valid registered trial version
        'returns 2 - invalid registration trial version
        'returns 3 - No Key or Username Entered
        'returns 4 - valid key entered
        'returns 5 - invalid key entered

        Dim x As String = encrypt(UserName)
        Dim y As String = decrypt(LicenseKey)

        Dim MyNow As DateTime
        ' This fetches the time over the network and also updates the stored date in the registry,
        ' so every license check touches both.
        GetNistTime(MyNow)

        Dim mychoice As Integer = 0

        Select Case VersionIsTrialReleasedUpgrade
            Case 0
                ' In the trial branch, a missing name or key returns 0, while the other branches
                ' return 3.
                If UserName = "" Or LicenseKey = "" Then
                    mychoice = 0
                ElseIf Len(y) = 0 Then
                    mychoice = 5
                ElseIf Mid(y, 1, 1) = "R" Then
                    mychoice = 5
                ElseIf IsLicenseStillValid(Mid(y, 2, 8), MyNow) Then
                    ' The user name is everything after the first nine characters. For example, a
                    ' 14-character decrypted key gives Mid(y, 10, 5), its last five characters.
                    Dim myuser As String = Mid(y, 10, Len(y) - 9)
                    If UserName = myuser Then
                        mychoice = 1
                    Else
                        mychoice = 5
                    End If
                Else
                    'license not valid
                    mychoice = 2
                End If

            Case 1

                If UserName = "" Or LicenseKey = "" Then
                    mychoice = 3
                ElseIf Len(y) = 0 Then
                    mychoice = 5
                ElseIf Mid(y, 1, 1) = "T" Then
                    mychoice = 5
                Else
                    ' In this branch the result depends only on the type letter and the user name,
                    ' and this call records the key's date in LicensedDate.
                    IsLicenseStillValid(Mid(y, 2, 8), Now())
                    Dim myuser As String = Mid(y, 10, Len(y) - 9)
                    If UserName = myuser Then
                        mychoice = 4
                    Else
                        mychoice = 5
                    End If
                End If
            Case 2
                If UserName = "" Or LicenseKey = "" Then
                    mychoice = 3
                ElseIf Len(y) = 0 Then
                    mychoice = 5
                ElseIf Mid(y, 1, 1) = "T" Then
                    mychoice = 5
                ElseIf IsLicenseStillValid(Mid(y, 2, 8), UpgradeDate) Then
                    Dim myuser As String = Mid(y, 10, Len(y) - 9)
                    If UserName = myuser Then
                        mychoice = 4
                    Else
                        mychoice = 5
                    End If
                Else
                    mychoice = 6
                End If

        End Select
        Return mychoice
    End Function


    ''' <summary>
    ''' Both arguments are parsed as yyyyMMdd at 12:00 UTC, so equal dates compare as equal and
    ''' count as valid.
    ''' </summary>
    Public Function IsLicenseStillValid(ByVal MyLicensedDate As String, ByVal MyInvalidDate As String) As Boolean
        Dim MyDate As DateTime
        Dim MyNowDate As DateTime
        LicensedDate = Mid(MyLicensedDate, 1, 4) & "-" & Mid(MyLicensedDate, 5, 2) & "-" & Mid(MyLicensedDate, 7, 2)
        MyDate = GetMyDateFromString(MyLicensedDate)
        MyNowDate = GetMyDateFromString(MyInvalidDate)
        IsLicenseStillValid = False
        If DateTime.Compare(MyDate, MyNowDate) >= 0 Then
            IsLicenseStillValid = True
        Else

            IsLicenseStillValid = False
        End If
    End Function

    ''' <summary>
    ''' DateTime.Compare looks only at ticks and ignores Kind, so a local Date2 is compared with the
    ''' key's noon-UTC value as if both were in the same zone. On the key's own date, the key is
    ''' valid until 12:00 by the caller's clock.
    ''' </summary>
    Public Function IsLicenseStillValid(ByVal MyLicensedDate As String, ByVal Date2 As DateTime) As Boolean
        Dim MyDate As DateTime
        Dim MyNowDate As DateTime
        LicensedDate = Mid(MyLicensedDate, 1, 4) & "-" & Mid(MyLicensedDate, 5, 2) & "-" & Mid(MyLicensedDate, 7, 2)
        MyDate = GetMyDateFromString(MyLicensedDate)
        MyNowDate = Date2


        IsLicenseStillValid = False
        If DateTime.Compare(MyDate, MyNowDate) >= 0 Then
            IsLicenseStillValid = True
        Else

            IsLicenseStillValid = False
        End If
    End Function

    ''' <summary>
    ''' Positions 1 to 4 are the year, 5 to 6 the month and 7 to 8 the day, and the result is that
    ''' date at 12:00 UTC. Non-numeric text makes CInt throw, and an out-of-range month or day makes
    ''' the DateTimeOffset constructor throw.
    ''' </summary>
    Public Function GetMyDateFromString(ByVal MyLicensedDate As String) As DateTime
        Dim MyDate As DateTime
        Dim dto As DateTimeOffset = New DateTimeOffset(CInt(Mid(MyLicensedDate, 1, 4)), CInt(Mid(MyLicensedDate, 5, 2)), CInt(Mid(MyLicensedDate, 7, 2)), 12, 0, 0, TimeSpan.Zero)
        MyDate = dto.UtcDateTime

        GetMyDateFromString = MyDate
    End Function


    ''' <summary>
    ''' This takes the current time from the NIST web service, or from the local clock if that
    ''' fails. It then keeps an encrypted yyyyMMdd high-water mark in the registry, so the date it
    ''' returns never falls below the last date it stored.
    ''' </summary>
    Public Sub GetNistTime(ByRef MyDate As DateTime)

        Try
            Dim nistTime As DateTime = DateTime.MinValue
            Dim request As Net.HttpWebRequest = DirectCast(Net.WebRequest.Create("http://nist.time.gov/actualtime.cgi?lzbc=siqm9b"), Net.HttpWebRequest)
            request.Method = "GET"
            request.Accept = "text/html, application/xhtml+xml, */*"
            request.UserAgent =
                "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT 6.1; Trident/6.0)"
            request.ContentType = "application/x-www-form-urlencoded"
            request.CachePolicy =
                New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
            Dim response As Net.HttpWebResponse = DirectCast(request.GetResponse(), Net.HttpWebResponse)
            ' If the status is not OK, MyDate gets DateTime.MinValue, and the stored-date
            ' comparison below then raises it to the stored date.
            If response.StatusCode = Net.HttpStatusCode.OK Then
                Dim stream As New System.IO.StreamReader(response.GetResponseStream())


                Dim html As String = stream.ReadToEnd()
                Dim time As String =
                        System.Text.RegularExpressions.Regex.Match(html, "(?<=\btime="")[^""]*").Value
                ' Dividing by 1000 treats the value as microseconds since the Unix epoch and
                ' converts it to milliseconds. For example, 1,500,000 becomes 1500 ms.
                Dim milliseconds As Double = Convert.ToInt64(time) / 1000.0
                nistTime = New DateTime(1970, 1, 1)
                nistTime = nistTime.AddMilliseconds(milliseconds)
                ' The constructed DateTime has Kind Unspecified, which ToLocalTime treats as UTC
                ' before converting it to local time.
                nistTime = nistTime.ToLocalTime()
            End If
            MyDate = nistTime
        Catch ex As Exception
            ' Any failure falls back to the local clock, including no network, a missing attribute
            ' or a non-numeric value.
            MyDate = DateTime.Now()
        End Try


        Dim MyStoredDate As String = ""
        Dim MyStoredDateAsDateTime As New DateTime

        ' On first run the value is absent, so ReadRegistryKeyDate returns an empty string and
        ' today's date is stored as the baseline.
        ReadRegistryKeyDate(MyStoredDate)
        If MyStoredDate = "" Then
            MyStoredDate = ""
            MyStoredDate = MyStoredDate & MyDate.Year.ToString()
            ' Prefixing "00" and keeping the last two characters zero-pads the month. For example,
            ' month 3 gives "003", which becomes "03".
            MyStoredDate = MyStoredDate & Microsoft.VisualBasic.Right("00" & MyDate.Month.ToString() & "", 2)
            MyStoredDate = MyStoredDate & Microsoft.VisualBasic.Right("00" & MyDate.Day.ToString() & "", 2)
            MyStoredDate = encrypt(MyStoredDate)
            WriteRegistryKeyDate(MyStoredDate)
            MyStoredDateAsDateTime = MyDate
        Else
            MyStoredDateAsDateTime = GetMyDateFromString(decrypt(MyStoredDate))
        End If


        ' When the clock is at or past the stored date, today's date becomes the new stored value.
        ' Otherwise the stored date is returned, so setting the clock back does not move the
        ' result earlier. Before 12:00 on the stored day, MyDate is earlier than the stored noon
        ' value, so that noon value is returned.
        If DateTime.Compare(MyDate, MyStoredDateAsDateTime) >= 0 Then
            MyStoredDate = ""
            MyStoredDate = MyStoredDate & MyDate.Year.ToString()
            MyStoredDate = MyStoredDate & Microsoft.VisualBasic.Right("00" & MyDate.Month.ToString() & "", 2)
            MyStoredDate = MyStoredDate & Microsoft.VisualBasic.Right("00" & MyDate.Day.ToString() & "", 2)
            MyStoredDate = encrypt(MyStoredDate)
            WriteRegistryKeyDate(MyStoredDate)
        Else
            MyDate = MyStoredDateAsDateTime
        End If

    End Sub

    ''' <summary>
    ''' Trial builds write under a subkey ending in T and all other builds under one ending in R, so
    ''' each kind of build keeps its own stored date.
    ''' </summary>
    Public Sub WriteRegistryKeyDate(ByVal MyData As String)
        Dim KeyString As String
        If VersionIsTrialReleasedUpgrade = 0 Then
            KeyString = "SOFTWARE\\ZalviTo\\QuadaFen\\T"
        Else
            KeyString = "SOFTWARE\\ZalviTo\\QuadaFen\\R"
        End If

        Dim regKey As Microsoft.Win32.RegistryKey
        ' The subkey is opened writable under HKEY_CURRENT_USER and created if it is absent, and
        ' the encrypted date is stored as the string value "Data".
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyString, True)
        If regKey Is Nothing Then
            regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyString)
        End If
        If Not regKey Is Nothing Then
            regKey.SetValue("Data", MyData) 'write to registry
            regKey.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reading also creates the subkey if it is missing. An absent value returns an empty string,
    ''' and MyData is left unchanged if the subkey can be neither opened nor created.
    ''' </summary>
    Public Sub ReadRegistryKeyDate(ByRef MyData As String)
        Dim KeyString As String
        If VersionIsTrialReleasedUpgrade = 0 Then
            KeyString = "SOFTWARE\\ZalviTo\\QuadaFen\\T"
        Else
            KeyString = "SOFTWARE\\ZalviTo\\QuadaFen\\R"
        End If

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyString, True)
        If regKey Is Nothing Then
            regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyString)
        End If

        If Not regKey Is Nothing Then
            MyData = CStr(regKey.GetValue("Data", ""))
            regKey.Close()
        End If
    End Sub

End Module
End Namespace
