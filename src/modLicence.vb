Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Validates a product key and records whether the program is licensed. The key's first five
''' characters, plus a fixed salt, are hashed once with MD5 and then ten more times with SHA-512.
''' The key matches when its remaining four dash-separated groups equal slices of that digest. The
''' parameterless checkLicence validates the key stored under HKLM\SOFTWARE\JBMC without saving it
''' again, while the two-argument form can store a newly entered key there. Callers read the outcome
''' through isLicenced.
''' </summary>
Module modLicence

    Private Const REG_KEY_SOFTWARE As String = "SOFTWARE" 'ROOT
    Private Const REG_KEY_MY_APP As String = "JBMC" 'sub-key
    Private Const REG_KEY As String = "product_key" 'key for the product_key that is saved to the SOFTWARE\JBMC of the registry
    Private Const SALT As String = "JBMC_SALT_2012" 'used to generate the activation code

    Private _isLicenced As Boolean = False

    Public Property isLicenced() As Boolean
        Get
            Return _isLicenced
        End Get
        Set(ByVal value As Boolean)
            _isLicenced = value
        End Set
    End Property

    ''' <summary>
    ''' The outcome reaches callers through isLicenced, since this overload never assigns its own
    ''' return value; the registry is read up to three times per call.
    ''' </summary>
    Public Function checkLicence() As Boolean
        Try
            If Not String.IsNullOrEmpty(readProductKeyFromReg()) Then
                If (readProductKeyFromReg().Length = 29) Then
                    'a product key of length 29 is the expected length of the activation key
                    checkLicence(readProductKeyFromReg(), False)
                End If
            End If
        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try
    End Function


    ''' <summary>
    ''' A valid key is a five-character product code followed by four five-character digest groups
    ''' joined by dashes, so 5 + 4 × 6 = 29 characters.
    ''' </summary>
    Public Function checkLicence(ByVal productKey As String, ByVal saveToReg As Boolean) As Boolean
        Dim customerCode As String = ""
        Dim clear As String = ""
        Dim MD5 As String = ""
        Dim productCode As String = ""

        productCode = Left(productKey, 5)

        clear = productCode.ToLower() & SALT

        MD5 = getMD5Hash((clear))

        customerCode = ""
        ' The first round hashes the 32-character MD5 hex string; each later round hashes the
        ' previous 128-character SHA-512 hex string.
        For i As Integer = 1 To 10
            MD5 = getSHA512Hash(MD5)
        Next

        ' Mid is 1-based, so the groups take digest characters 1–5, 6–10, 11–15 and 16–20.
        customerCode = productCode & "-" & Mid(MD5, 1, 5) & "-" & Mid(MD5, 6, 5) & "-" & Mid(MD5, 11, 5) & "-" & Mid(MD5, 16, 5)

        ' Both sides are upper-cased, so the lowercase hex digest matches keys typed in any case;
        ' a mismatch leaves isLicenced as it was.
        If customerCode.ToUpper = productKey.ToUpper Then
            isLicenced = True
            If saveToReg Then
                saveKeyToRegistry(productKey.ToUpper)
            End If

            checkLicence = True
        Else

            checkLicence = False
        End If
    End Function

    ''' <summary>
    ''' Encoding.ASCII turns non-ASCII characters into '?' before hashing; each byte becomes two
    ''' lowercase hex digits.
    ''' </summary>
    Private Function getMD5Hash(ByVal strToHash As String) As String
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = md5Obj.ComputeHash(bytesToHash)
        Dim strResult As String = ""

        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next

        Return strResult
    End Function

    Private Function getSHA512Hash(ByVal strToHash As String) As String
        Dim sha512Obj As New SHA512Managed()
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = sha512Obj.ComputeHash(bytesToHash)
        Dim strResult As String = ""

        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next

        Return strResult
    End Function


    ''' <summary>
    ''' Any failure here is passed to modMain.ErrorProcess and the key stays unsaved, while
    ''' checkLicence still returns True.
    ''' </summary>
    Private Sub saveKeyToRegistry(ByVal key As String)
        Try
            Dim hklmKey As RegistryKey = Registry.LocalMachine.OpenSubKey(REG_KEY_SOFTWARE, True)
            ' The JBMC subkey is created if it is absent, then reopened for writing.
            hklmKey.CreateSubKey(REG_KEY_MY_APP)
            hklmKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\JBMC", True)
            hklmKey.SetValue(REG_KEY, key)
            hklmKey.Close()
        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try
    End Sub

    Private Function readProductKeyFromReg() As String
        Try
            Dim retval As String = ""
            Dim hklmKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\JBMC", True)
            ' If the JBMC subkey is missing, OpenSubKey gives Nothing and this call throws, which
            ' returns an empty string; if only the value is missing, the result is Nothing.
            retval = CStr(hklmKey.GetValue(REG_KEY))
            hklmKey.Close()
            Return retval
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module
