''' <summary>
''' Encrypts and decrypts strings with RC4 under a key derived from an MD5 hash of a password, using
''' CryptoAPI and a fixed named key container that EncryptDecrypt creates on first use and reopens
''' afterwards. EncryptData retries with the password plus a growing counter until the ciphertext
''' has no CR, LF, NUL or tab. It then prefixes the counter as eight characters shifted against a
''' fixed table, and DecryptData reads that prefix back to rebuild the same password. A failure at
''' any CryptoAPI step raises an error through HandleError. GetCSPDetails reports the provider and
''' container names, and getSalt returns random bytes as a string; both acquire and release their
''' own context.
''' </summary>
Module MDLFW_TMSCRYPT
    ''' <summary>
    ''' Provider handle used only by getSalt, which acquires and releases it within each call.
    ''' </summary>
    Private cryptContext As Integer
    Public Const MY_PASSWORD As String = "<ENCRYPTION_PASSWORD>"

    Private Const MS_DEF_PROV As String = "Microsoft Base Cryptographic Provider v1.0"

    Private Const SERVICE_PROVIDER As String = "Microsoft Base Cryptographic Provider v1.0"
    ''' <summary>
    ''' Named container shared by EncryptDecrypt and GetCSPDetails, so both work on the same key set
    ''' on the machine.
    ''' </summary>
    Private Const KEY_CONTAINER As String = "Metallica"

    Private Const PROV_RSA_FULL As Integer = 1
    Private Const PP_NAME As Integer = 4
    Private Const PP_CONTAINER As Integer = 6
    Private Const CRYPT_NEWKEYSET As Integer = 8

    ''' <summary>
    ''' 3 * 2^13 = 24576 (&amp;H6000).
    ''' </summary>
    Private Const ALG_CLASS_DATA_ENCRYPT As Integer = (3 * 2 ^ 13)
    ''' <summary>
    ''' 4 * 2^13 = 32768 (&amp;H8000).
    ''' </summary>
    Private Const ALG_CLASS_HASH As Integer = (4 * 2 ^ 13)
    Private Const ALG_TYPE_ANY As Integer = 0
    ''' <summary>
    ''' 4 * 2^9 = 2048 (&amp;H800).
    ''' </summary>
    Private Const ALG_TYPE_STREAM As Integer = (4 * 2 ^ 9)
    Private Const ALG_SID_RC4 As Integer = 1
    Private Const ALG_SID_MD5 As Integer = 3

    ''' <summary>
    ''' &amp;H8000 Or 0 Or 3 = &amp;H8003 (32771), the MD5 algorithm id.
    ''' </summary>
    Private Const CALG_MD5 As Integer = (ALG_CLASS_HASH Or ALG_TYPE_ANY Or ALG_SID_MD5)
    ''' <summary>
    ''' &amp;H6000 Or &amp;H800 Or 1 = &amp;H6801 (26625), the RC4 algorithm id.
    ''' </summary>
    Private Const CALG_RC4 As Integer = (ALG_CLASS_DATA_ENCRYPT Or ALG_TYPE_STREAM Or ALG_SID_RC4)
    Private Const ENCRYPT_ALGORITHM As Integer = CALG_RC4 ' RC4 Stream Encryption.

    ''' <summary>
    ''' Eight-character table that EncryptNumber and DecryptNumber use as the base code for each
    ''' counter digit position.
    ''' </summary>
    Private Const NUMBER_ENCRYPT_PASSWORD As String = "´o¸sçPQ]"

    Private Declare Function CryptAcquireContext Lib "advapi32.dll" Alias "CryptAcquireContextA" ( _
            ByRef phProv As Integer, _
            ByVal pszContainer As String, _
            ByVal pszProvider As String, _
            ByVal dwProvType As Integer, _
           ByVal dwFlags As Integer) As Integer

    Private Declare Function CryptGetProvParam Lib "advapi32.dll" ( _
            ByVal hProv As Integer, _
            ByVal dwParam As Integer, _
           ByRef pbData As Byte, _
            ByRef pdwDataLen As Integer, _
            ByVal dwFlags As Integer) As Integer

    Private Declare Function CryptCreateHash Lib "advapi32.dll" ( _
            ByVal hProv As Integer, ByVal Algid As Integer, _
            ByVal hKey As Integer, ByVal dwFlags As Integer, _
            ByRef phHash As Integer) As Integer

    Private Declare Function CryptHashData Lib "advapi32.dll" ( _
            ByVal hHash As Integer, _
            ByVal pbData As String, _
            ByVal dwDataLen As Integer, _
            ByVal dwFlags As Integer) As Integer

    Private Declare Function CryptDeriveKey Lib "advapi32.dll" ( _
            ByVal hProv As Integer, _
            ByVal Algid As Integer, _
            ByVal hBaseData As Integer, _
            ByVal dwFlags As Integer, _
            ByRef phKey As Integer) As Integer

    Private Declare Function CryptDestroyHash Lib "advapi32.dll" _
            (ByVal hHash As Integer) As Integer
    Private Declare Function CryptEncrypt Lib "advapi32.dll" ( _
            ByVal hKey As Integer, _
            ByVal hHash As Integer, _
            ByVal Final As Integer, _
            ByVal dwFlags As Integer, _
            ByVal pbData As String, _
            ByRef pdwDataLen As Integer, _
            ByVal dwBufLen As Integer) As Integer

    Private Declare Function CryptDestroyKey Lib "advapi32.dll" _
                (ByVal hKey As Integer) As Integer

    Private Declare Function CryptReleaseContext Lib _
        "advapi32.dll" (ByVal hProv As Integer, _
                        ByVal dwFlags As Integer) As Integer

    Private Declare Function CryptDecrypt Lib "advapi32.dll" ( _
            ByVal hKey As Integer, _
            ByVal hHash As Integer, _
            ByVal Final As Integer, _
            ByVal dwFlags As Integer, _
            ByVal pbData As String, _
            ByRef pdwDataLen As Integer) As Integer


    Private Declare Function CryptGenRandom Lib "advapi32.dll" ( _
          ByVal hProv As Integer, _
            ByVal dwLen As Integer, _
           ByVal pbBuffer As String) As Integer
     Function EncryptData(ByVal Data As String, ByVal Password As String) As String

        Dim Counter As Integer = 0
        Dim Pass As String
        Dim Tmp As String

        ' Counter starts at 0, so the first attempt uses the password with "0" appended.
        Pass = Password & CStr(Counter)

        Tmp = EncryptDecrypt(Data, Pass, True)

        ' Loops while the ciphertext holds any of these four characters. Each retry changes the
        ' derived key by bumping the suffix, giving the password plus "1", then "2", and so on.
        Do While InStr(1, Tmp, vbCr, CompareMethod.Text) > 0 Or InStr(1, Tmp, vbLf, CompareMethod.Text) > 0 Or InStr(1, Tmp, vbNullChar, CompareMethod.Text) > 0 Or InStr(1, Tmp, vbTab, CompareMethod.Text) > 0
            Counter = Counter + 1

            Pass = Password & CStr(Counter)

            Tmp = EncryptDecrypt(Data, Pass, True)

            ' 99999999 is the largest value the eight-digit prefix can hold, so the search stops
            ' there with an error.
            If Counter = 99999999 Then
                Err.Raise(vbObjectError + 999, "EncryptData", "Questo dato non può essere criptato con questo algoritmo.")
                EncryptData = ""
                Exit Function
            End If
        Loop

        ' The counter is written first. With Counter 12 the prefix encodes "00000012", and the
        ' ciphertext starts at the ninth character.
        EncryptData = EncryptNumber(Counter) & Tmp
    End Function
    Function DecryptData(ByVal Data As String, ByVal Password As String) As String
        Dim Counter As Integer

        ' The first eight characters give back the counter; the rest, from character 9, is the
        ' ciphertext.
        Counter = DecryptNumber(Mid(Data, 1, 8))
        '
        Dim Pass As String
        ' Rebuilds exactly the password that EncryptData used, for example Password & "12".
        Pass = Password & CStr(Counter)
        '
        DecryptData = EncryptDecrypt(Mid(Data, 9), Pass, False)
    End Function
     Function GetCSPDetails() As String

        Dim hProvider As Integer
        Dim sReturn As String
        Dim BuffSize As Integer
        Dim tmpPass As String
        Dim tmpProv As String

        tmpPass = KEY_CONTAINER
        tmpProv = MS_DEF_PROV

        ' Succeeds only when the container does not exist yet. If it already exists, HandleError
        ' raises and no details are returned.
        If CryptAcquireContext(hProvider, tmpPass, tmpProv, PROV_RSA_FULL, CRYPT_NEWKEYSET) = False Then
            HandleError("Error during CryptAcquireContext For a new key container." & vbCrLf & _
            "A container With this name probably already exists.")
        Else
            Dim ByteBuff() As Byte

            BuffSize = 1000
            ' ReDim(1000) gives 1001 elements. BuffSize is passed ByRef and is overwritten with
            ' the length the provider wrote, which ByteToStr then uses.
            ReDim ByteBuff(BuffSize)

            If Not hProvider = 0 Then
                If CryptGetProvParam(hProvider, PP_NAME, ByteBuff(0), BuffSize, 0) <> 0 Then
                    GetCSPDetails = "Cryptographic Service Provider name: " & ByteToStr(ByteBuff, BuffSize)
                End If
                ' Reset before the second query because the first call replaced BuffSize with the
                ' length of the name.
                BuffSize = 1000
                ReDim ByteBuff(BuffSize)

                If CryptGetProvParam(hProvider, PP_CONTAINER, ByteBuff(0), BuffSize, 0) <> 0 Then
                    GetCSPDetails = GetCSPDetails & vbCrLf & "Key Container name: " & ByteToStr(ByteBuff, BuffSize)
                End If

                If Not hProvider = 0 Then
                    Call CryptReleaseContext(hProvider, 0)
                End If
            End If
        End If
    End Function
    Private Function EncryptDecrypt(ByVal Data As String, ByVal Password As String, ByVal Encrypt As Boolean) As String
        Dim hProvider As Integer
        Dim hHash As Integer
        Dim hKey As Integer
        Dim tmpPass As String
        Dim tmpProv As String

        Dim BuffString As String
        Dim BuffSize As Integer

        tmpPass = KEY_CONTAINER
        tmpProv = MS_DEF_PROV


        ' First tries to create the container, and on failure opens the existing one with flags 0.
        ' The first run therefore creates it, and later runs reuse it.
        If CryptAcquireContext(hProvider, tmpPass, tmpProv, PROV_RSA_FULL, CRYPT_NEWKEYSET) = False Then
            tmpPass = KEY_CONTAINER
            tmpProv = MS_DEF_PROV

            If CryptAcquireContext(hProvider, tmpPass, tmpProv, PROV_RSA_FULL, 0) = False Then
                HandleError("Error during CryptAcquireContext For a new key container." & vbCrLf & _
                "A container With this name probably already exists.")
                Exit Function
            End If
        End If

        If CryptCreateHash(hProvider, CALG_MD5, 0, 0, hHash) = False Then
            HandleError("Error during CryptCreateHash!")
        End If

        ' Hashes Len(Password) characters of the marshalled password, so the same password always
        ' yields the same MD5 digest and therefore the same RC4 key.
        If CryptHashData(hHash, Password, Len(Password), 0) = False Then
            HandleError("Error during CryptHashData.")
        End If

        ' Derives the RC4 key from the hash. The steps must run in this order because each needs
        ' the handle made by the one before.
        If CryptDeriveKey(hProvider, ENCRYPT_ALGORITHM, hHash, 0, hKey) = False Then
            HandleError("Error during CryptDeriveKey!")
        End If

        BuffString = Data

        BuffSize = Len(Data)

        If Encrypt Then
            ' Final is 1 and no hash is used. RC4 is a stream cipher, so output length equals
            ' input length, and BuffSize serves as both data length and buffer capacity.
            If CryptEncrypt(hKey, 0, 1, 0, BuffString, BuffSize, BuffSize) = False Then
                HandleError("Error during CryptEncrypt.")
            End If
        Else
            ' Decryption applies the same RC4 keystream again, so the same password-derived key
            ' restores the plaintext.
            If CryptDecrypt(hKey, 0, 1, 0, BuffString, BuffSize) = False Then
                HandleError("Error during CryptDecrypt.")
            End If
        End If

        ' Keeps only the BuffSize characters that the API reports as output.
        EncryptDecrypt = Mid(BuffString, 1, BuffSize)

        ' The key, hash and provider are released in reverse order of creation.
        If Not hKey = 0 Then
            CryptDestroyKey(hKey)
        End If

        If Not hHash = 0 Then
            CryptDestroyHash(hHash)
        End If

        If Not hProvider = 0 Then
            CryptReleaseContext(hProvider, 0)
        End If

    End Function
    ''' <summary>
    ''' Writes the message to debug output and raises vbObjectError + 998, so the caller stops at
    ''' the first failing step.
    ''' </summary>
    Private Sub HandleError(ByVal Error_Renamed As String)
        Debug.Print(Error_Renamed)
        Err.Raise(vbObjectError + 998, "MDLFW_TMSCRYPT", Error_Renamed)
    End Sub
    Private Function ByteToStr(ByRef ByteArray() As Byte, ByVal lLength As Integer) As String
        Dim X As Integer

        ' Converts lLength bytes, starting at the array's lower bound, into one character each via
        ' Chr.
        For X = LBound(ByteArray) To LBound(ByteArray) + lLength - 1
            ByteToStr = ByteToStr & Chr(ByteArray(X))
        Next X
    End Function
    Private Function EncryptNumber(ByVal lNumber As Integer) As String
        Dim tmpString As String
        Dim I As Integer

        ' Zero-pads to eight digits; for example, 12 becomes "00000012".
        tmpString = lNumber.ToString("00000000")

        For I = 1 To 8
            ' Each character's code is the table character's code plus the digit at the same
            ' position, so a digit of 0 leaves the table character unchanged.
            EncryptNumber = EncryptNumber & Chr(Asc(Mid(NUMBER_ENCRYPT_PASSWORD, I, 1)) + Val(Mid(tmpString, I, 1)))
        Next I

    End Function
    Private Function DecryptNumber(ByVal sNumber As String) As Integer
        Dim I As Integer

        For I = 1 To 8
            ' Subtracts the table code to recover each digit and builds the number left to right.
            ' For digits 0,0,0,0,0,0,1,2 the running total reaches 1 and then 10 + 2 = 12.
            DecryptNumber = 10 * DecryptNumber + Asc(Mid(sNumber, I, 1)) - Asc(Mid(NUMBER_ENCRYPT_PASSWORD, I, 1))
        Next I
    End Function
    Function getSalt(ByRef saltLen As Integer) As String
        ' A zero or negative length returns an empty string without touching the provider.
        If saltLen <= 0 Then
            Return ""
        End If
        ' A container name of only a null character with flags 0 tries the default container
        ' first. If that fails, a new key set is created, and if both fail the result is "".
        Dim tmpName As String = vbNullChar
        Dim tmpProv As String = "Microsoft Base Cryptographic Provider v1.0" & vbNullChar
        ' Obtain key container name or set one up if first time.
        If (CryptAcquireContext(cryptContext, tmpName, tmpProv, PROV_RSA_FULL, 0) = 0) Then
            If (CryptAcquireContext(cryptContext, tmpName, tmpProv, PROV_RSA_FULL, CRYPT_NEWKEYSET) = 0) Then
                Return ""
            End If
        End If
        ' Pre-fills saltLen characters so the buffer handed to CryptGenRandom already has the
        ' requested length; the random bytes replace them.
        getSalt = New String(Chr(1), saltLen)
        ' The context is released before returning "" on failure and after filling on success, so
        ' cryptContext never stays open between calls.
        If (CryptGenRandom(cryptContext, saltLen, getSalt) = 0) Then
            CryptReleaseContext(cryptContext, 0)
            Return ""
        End If
        CryptReleaseContext(cryptContext, 0)
    End Function
End Module
