Option Compare Text
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Module MDL_REGUTILITY


    Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    ''' <summary>
    ''' The String overload passes a preallocated buffer that the API fills in place. The ANSI entry
    ''' points mean strings are converted to the system code page.
    ''' </summary>
    Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    'GetDWORDValue functions
    Declare Function RegQueryValueExA Lib "advapi32.dll" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Integer, ByRef lpcbData As Integer) As Integer
    ''' <summary>
    ''' Same API as RegSetValueExA below. This overload sends string data, and the other sends a
    ''' single Integer by reference.
    ''' </summary>
    Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer

    'SetDWORDValue functions
    Declare Function RegSetValueExA Lib "advapi32.dll" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpData As Integer, ByVal cbData As Integer) As Integer

    'SetBinaryValue functions
    Declare Function RegSetValueExB Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByRef lpData As Byte, ByVal cbData As Integer) As Integer
    'Const's
    Private Const ERROR_FILE_NOT_FOUND As Short = 2
    Private Const ERROR_SUCCESS As Short = 0
    Private Const ERROR_BADDB As Short = 1009
    Private Const ERROR_BADKEY As Short = 1010
    Private Const ERROR_CANTOPEN As Short = 1011
    Private Const ERROR_CANTREAD As Short = 1012
    Private Const ERROR_CANTWRITE As Short = 1013
    Private Const ERROR_OUTOFMEMORY As Short = 14
    Private Const ERROR_INVALID_PARAMETER As Short = 87
    Private Const ERROR_ACCESS_DENIED As Short = 5
    Private Const ERROR_NO_MORE_ITEMS As Short = 259
    Private Const ERROR_MORE_DATA As Short = 234
    Private Const REG_NONE As Short = 0
    Private Const REG_SZ As Short = 1
    Private Const REG_EXPAND_SZ As Short = 2
    Private Const REG_BINARY As Short = 3
    Private Const REG_DWORD As Short = 4
    Private Const REG_DWORD_LITTLE_ENDIAN As Short = 4
    Private Const REG_DWORD_BIG_ENDIAN As Short = 5
    Private Const REG_LINK As Short = 6
    Private Const REG_MULTI_SZ As Short = 7
    Private Const REG_RESOURCE_LIST As Short = 8
    Private Const REG_FULL_RESOURCE_DESCRIPTOR As Short = 9
    Private Const REG_RESOURCE_REQUIREMENTS_LIST As Short = 10
    Private Const KEY_QUERY_VALUE = &H1
    Private Const KEY_SET_VALUE = &H2
    Private Const KEY_CREATE_SUB_KEY = &H4
    Private Const KEY_ENUMERATE_SUB_KEYS = &H8
    Private Const KEY_NOTIFY = &H10
    Private Const KEY_CREATE_LINK = &H20
    Private Const READ_CONTROL = &H20000
    Private Const WRITE_DAC = &H40000
    Private Const WRITE_OWNER = &H80000
    Private Const SYNCHRONIZE = &H100000
    Private Const STANDARD_RIGHTS_REQUIRED = &HF0000
    Private Const STANDARD_RIGHTS_READ = (READ_CONTROL)
    Private Const STANDARD_RIGHTS_WRITE = (READ_CONTROL)
    Private Const STANDARD_RIGHTS_EXECUTE = (READ_CONTROL)
    Structure FILETIME
        Dim lLowDateTime As Integer
        Dim lHighDateTime As Integer
    End Structure
    'Variables
    Const KEY_READ As Integer = KEY_QUERY_VALUE + KEY_ENUMERATE_SUB_KEYS + KEY_NOTIFY
    Const KEY_WRITE As Integer = KEY_SET_VALUE + KEY_CREATE_SUB_KEY
    Const KEY_EXECUTE As Integer = KEY_READ
    ''' <summary>
    ''' Because this is False, every ErrorMsg call is skipped. Getters report failure only through
    ''' "Error", and setters report nothing.
    ''' </summary>
    Const DisplayErrorMsg = False
    ''' <summary>
    ''' All public functions share these module-level handles and buffers and overwrite them on
    ''' every call, so no value carries meaning from one call to the next.
    ''' </summary>
    Dim hKey As Integer, MainKeyHandle As Integer, rtn As Integer, lBuffer As Integer, sBuffer As String, lBufferSize As Integer, lDataSize As Integer, ByteArray() As Byte


    Public Function SetDWORDValue(ByRef SubKey As String, ByRef Entry As String, ByRef Value As Integer)
        'Sets value for dword entry
        ParseKey(SubKey, MainKeyHandle)
        If MainKeyHandle <> 0 Then                                  'If Valid Mainkey
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_WRITE, hKey)           'Open subkey
            If rtn = ERROR_SUCCESS Then                             'If No error
                ' A DWORD is always 4 bytes, matching the Integer passed by reference.
                rtn = RegSetValueExA(hKey, Entry, 0, REG_DWORD, Value, 4)      'Save value
                If rtn <> ERROR_SUCCESS Then If DisplayErrorMsg Then ErrorMsg(rtn) 'If error display it
                rtn = RegCloseKey(hKey)                             'Close subkey
            Else                                                    'else
                If DisplayErrorMsg Then ErrorMsg(rtn) 'Display error
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns True only when the subkey opens with read access. A key that exists but refuses read
    ''' access also yields False.
    ''' </summary>
    Public Function KeyExists(ByRef SubKey As String, ByRef Entry As String) As Boolean
        ParseKey(SubKey, MainKeyHandle)
        If MainKeyHandle <> 0 Then                                  'If Valid Mainkey
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_READ, hKey)           'Open subkey
            If rtn = ERROR_SUCCESS Then                             'If No error
                rtn = RegCloseKey(hKey)                             'Close subkey
                Return (True)
            Else                                                    'else
                Return (False)
            End If
        Else
            Return (False)
        End If
    End Function
    ''' <summary>
    ''' Returns an Integer on success and the string "Error" on failure. When the root name is not
    ''' recognised, nothing is assigned and Nothing comes back, so callers must check the type
    ''' before using the result.
    ''' </summary>
    Public Function GetDWORDValue(ByRef SubKey As String, ByRef Entry As String)
        'Gets the Value for requseted DWORD Entry
        ParseKey(SubKey, MainKeyHandle)                                      'Parse key
        If MainKeyHandle <> 0 Then                                  'if mainkey then
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_READ, hKey)           'open subkey
            If rtn = ERROR_SUCCESS Then                             'if no error
                rtn = RegQueryValueExA(hKey, Entry, 0, REG_DWORD, lBuffer, 4)  'get value
                If rtn = ERROR_SUCCESS Then                         'If no error
                    rtn = RegCloseKey(hKey)                         'Close subkey
                    GetDWORDValue = lBuffer                         'return entry value
                Else                                                'else
                    GetDWORDValue = "Error"                         'return error message
                    If DisplayErrorMsg Then ErrorMsg(rtn) 'Display error
                    RegCloseKey(hKey)                               'Close subkey
                End If
            Else                                                    'else
                GetDWORDValue = "Error"                             'return error message
                If DisplayErrorMsg Then ErrorMsg(rtn) 'Display error
            End If
        End If
    End Function
    Public Function SetBinaryValue(ByRef SubKey As String, ByRef Entry As String, ByRef Value As String)
        'Sets binary value here
        ParseKey(SubKey, MainKeyHandle)                                  'Parse key
        If MainKeyHandle <> 0 Then                                  'if mainkey then
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_WRITE, hKey)          'open subkey
            If rtn = ERROR_SUCCESS Then                             'if no error
                Dim I                                               'Temp variable
                ' ByteArray runs from 0 to lDataSize, and the loop fills only 1 to lDataSize, so
                ' index 0 is never written. "AB" gives lDataSize 2, ByteArray(1) = 65 and
                ' ByteArray(2) = 66.
                lDataSize = Len(Value)                              'Get size
                ReDim ByteArray(lDataSize)                          'Redim bytearray for strings size

                For I = 1 To lDataSize
                    ByteArray(I) = Asc(Mid(Value, I, 1)) 'Convert letter to Ascii and stick in array
                Next I
                ' Element 1 is passed by reference as the start of the data, and lDataSize bytes
                ' are written as REG_BINARY.
                rtn = RegSetValueExB(hKey, Entry, 0, REG_BINARY, ByteArray(1), lDataSize) 'Save value
                If rtn <> ERROR_SUCCESS Then If DisplayErrorMsg Then ErrorMsg(rtn) 'If error display it
                rtn = RegCloseKey(hKey)                             'Close subkey
            Else                                                    'else
                If DisplayErrorMsg Then ErrorMsg(rtn) 'Display error
            End If
        End If
    End Function
    Public Function GetBinaryValue(ByRef SubKey As String, ByRef Entry As String)
        ParseKey(SubKey, MainKeyHandle)                                      'Parse key
        If MainKeyHandle <> 0 Then                                  'if mainkey then
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_READ, hKey)           'open subkey
            If rtn = ERROR_SUCCESS Then                             'if no error
                ' The result code of this first query is overwritten. Only the size it writes back
                ' into lBufferSize is used to size the second read.
                lBufferSize = 1                                     'Set size to 1
                rtn = RegQueryValueEx(hKey, Entry, 0, REG_BINARY, 0, lBufferSize) 'query value
                sBuffer = Space(lBufferSize)                        'set buffer space
                rtn = RegQueryValueEx(hKey, Entry, 0, REG_BINARY, sBuffer, lBufferSize) 'get value
                If rtn = ERROR_SUCCESS Then                         'If no error
                    rtn = RegCloseKey(hKey)                         'Close subkey
                    GetBinaryValue = sBuffer                        'Return value
                Else                                                'else
                    GetBinaryValue = "Error"                        'Return error message
                    If DisplayErrorMsg Then ErrorMsg(rtn) 'DIsplay error
                    RegCloseKey(hKey)                               'Close subkey
                End If
            Else                                                    'else
                GetBinaryValue = "Error"                            'Get error message
                If DisplayErrorMsg Then ErrorMsg(rtn) 'Display error
            End If
        End If
    End Function
    Public Function DeleteKey(ByRef KeyName As String)
        'Delete the Key here
        ParseKey(KeyName, MainKeyHandle)                                     'Parse key
        If MainKeyHandle <> 0 Then                                           'If valid key
            rtn = RegOpenKeyEx(MainKeyHandle, KeyName, 0, KEY_WRITE, hKey)  'Open key
            If rtn = ERROR_SUCCESS Then                                      'if no error
                rtn = RegDeleteKey(MainKeyHandle, KeyName)                  'Delete key pointed to
                rtn = RegCloseKey(hKey)                                     'Close key
            End If
        End If
    End Function
    ''' <summary>
    ''' Maps a root name to the predefined Windows root handles 0x80000000 to 0x80000006, written as
    ''' signed Integers. An unrecognised name returns 0, and callers treat 0 as "skip the
    ''' operation".
    ''' </summary>
    Public Function GetMainKeyHandle(ByRef MainKeyName As String) As Integer
        Select Case MainKeyName
            Case "HKEY_CLASSES_ROOT"
                GetMainKeyHandle = MDL_SETUP.HKEY_CLASSES_ROOT
            Case "HKEY_CURRENT_USER"
                GetMainKeyHandle = MDL_SETUP.HKEY_CURRENT_USER
            Case "HKEY_LOCAL_MACHINE"
                GetMainKeyHandle = MDL_SETUP.HKEY_LOCAL_MACHINE
            Case "HKEY_USERS"
                GetMainKeyHandle = MDL_SETUP.HKEY_USERS
            Case "HKEY_PERFORMANCE_DATA"
                GetMainKeyHandle = -2147483644
            Case "HKEY_CURRENT_CONFIG"
                GetMainKeyHandle = -2147483643
            Case "HKEY_DYN_DATA"
                GetMainKeyHandle = -2147483642
        End Select
    End Function
    Public Function ErrorMsg(ByRef lErrorCode As Integer) As String
        'Description:       Translate Returned value into a usable error code
        'Parameters:
        ' lErrorCode      [i] Value Returned from API Call.

        Dim ErrorText
        Select Case lErrorCode                                         'Determine error code
            Case ERROR_BADDB, 1015 'Bad DB
                ErrorText = "The Registry Database is corrupt!"
            Case ERROR_FILE_NOT_FOUND, ERROR_BADKEY 'Bad Key Name
                ErrorText = "Bad Key Name"
            Case ERROR_CANTOPEN 'Cant Open Key
                ErrorText = "Can't Open Key"
            Case ERROR_CANTREAD, 4 'Cant Read Key
                ErrorText = "Can't Read Key"
            Case ERROR_ACCESS_DENIED  'Access Denied
                ErrorText = "Access to this key is denied"
            Case ERROR_CANTWRITE 'Cant write key
                ErrorText = "Can't Write Key"
            Case ERROR_OUTOFMEMORY, 8 'Out of memory
                ErrorText = "Out of memory"
            Case ERROR_INVALID_PARAMETER 'Invalid Parameter
                ErrorText = "Invalid Parameter"
            Case ERROR_MORE_DATA '234
                ErrorText = "There is more data than the buffer has been allocated to hold."
            Case Else 'Unknown Error
                ErrorText = "Undefined Error Code:  " & Str(lErrorCode)
        End Select
        ErrorMsg = ErrorText
    End Function
    Public Function GetStringValue(ByRef SubKey As String, ByRef Entry As String)
        'Get the string value
        ParseKey(SubKey, MainKeyHandle)                                      'Parse key
        If MainKeyHandle <> 0 Then                                  'if mainkey then
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_READ, hKey)           'open subkey
            If rtn = ERROR_SUCCESS Then                             'if no error
                ' The query returns ERROR_MORE_DATA for any value longer than this 255-byte
                ' buffer, and the function then returns "Error".
                sBuffer = Space(255)                                'Set up variable
                lBufferSize = Len(sBuffer)                          'Set the buffer size
                rtn = RegQueryValueEx(hKey, Entry, 0, REG_SZ, sBuffer, lBufferSize) 'Get value
                If rtn = ERROR_SUCCESS Then                         'if no error
                    rtn = RegCloseKey(hKey)                         'Close subkey
                    sBuffer = RTrim(sBuffer)                        'Set buffersize
                    ' On success lBufferSize holds the bytes written including the terminating
                    ' null, so one is dropped. "abc" gives 4, then Left(..., 3). RTrim has already
                    ' removed the padding after the null, so leading and trailing spaces of the
                    ' stored value stay.
                    GetStringValue = Left(sBuffer, lBufferSize - 1) 'Return value
                Else                                                'else
                    GetStringValue = "Error"
                    If DisplayErrorMsg Then ErrorMsg(rtn) 'Display error
                    RegCloseKey(hKey)                               'Close subkey
                End If
            Else                                                    'else
                GetStringValue = "Error"
                If DisplayErrorMsg Then ErrorMsg(rtn) 'Display error
            End If
        End If
    End Function
    ''' <summary>
    ''' Splits a full path into a root handle and a subkey, and rewrites the caller's KeyName in
    ''' place because it is ByRef. "HKEY_CURRENT_USER\Software\X" sets the current-user handle and
    ''' leaves KeyName as "Software\X". A bare root name leaves KeyName as "".
    ''' </summary>
    Private Sub ParseKey(ByRef KeyName As String, ByRef Keyhandle As Integer)
        'This sub simply parses the key and sets global variables.
        Dim I As Int16                                                      'Tempory variable
        I = InStr(KeyName, "\")                                             'Find first '\' in the key

        ' Option Compare Text makes this prefix test case-insensitive. On a failed format check
        ' the message box runs and Keyhandle is set to 0, so the caller skips the operation;
        ' KeyName is left as it is.
        If (Left(KeyName, 5) <> "HKEY_") Or (Right(KeyName, 1) = "\") Then  'if first 5 letters dont spell HKEY_ or last letter is \ then
            MsgBox("Incorrect Format:" & Chr(10) & Chr(10) & KeyName)       'Simple error checking
            Keyhandle = 0
        ElseIf I = 0 Then                                                   'get the main key here.
            Keyhandle = GetMainKeyHandle(KeyName)                           'Set main key handle
            KeyName = ""                                                    'Reset key to blank
        Else                                                                'else Strip the key down further and return main key and subkey
            Keyhandle = GetMainKeyHandle(Left(KeyName, I - 1))              'Set main key
            KeyName = Right(KeyName, Len(KeyName) - I)                      'Set subkey
        End If
    End Sub
    ''' <summary>
    ''' RegCreateKey also opens a key that already exists, so calling this on an existing path
    ''' succeeds without changing it.
    ''' </summary>
    Public Function CreateKey(ByRef SubKey As String)

        ParseKey(SubKey, MainKeyHandle)                                     'Parse key
        If MainKeyHandle <> 0 Then                                  'if mainkey then
            rtn = RegCreateKey(MainKeyHandle, SubKey, hKey)        'Create new key
            If rtn = ERROR_SUCCESS Then rtn = RegCloseKey(hKey)             'If no error then Close key
        End If
    End Function
    Public Function SetStringValue(ByRef SubKey As String, ByRef Entry As String, ByRef Value As String)
        'Sets string value here
        ParseKey(SubKey, MainKeyHandle)                                      'Parse key
        If MainKeyHandle <> 0 Then                                  'if mainkey then
            rtn = RegOpenKeyEx(MainKeyHandle, SubKey, 0, KEY_WRITE, hKey)          'open subkey
            If rtn = ERROR_SUCCESS Then                             'if no error
                rtn = RegSetValueEx(hKey, Entry, 0, REG_SZ, Value, Len(Value)) 'save value
                If rtn <> ERROR_SUCCESS Then If DisplayErrorMsg Then ErrorMsg(rtn) 'if error display it
                rtn = RegCloseKey(hKey)                             'close subkey
            Else                                                    'else
                If DisplayErrorMsg Then ErrorMsg(rtn) 'Display error
            End If
        End If
    End Function
    ''' <summary>
    ''' Managed-API read that reports problems through ErrInfo instead of "Error". The key is opened
    ''' read-only.
    ''' </summary>
    Public Function GetRegValue(ByVal Hive As RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        Dim BaseKey As RegistryKey
        Dim SubKey As RegistryKey
        Dim RetVal As String

        Select Case Hive
            Case RegistryHive.ClassesRoot
                BaseKey = Registry.ClassesRoot

            Case RegistryHive.CurrentConfig
                BaseKey = Registry.CurrentConfig

            Case RegistryHive.CurrentUser
                BaseKey = Registry.CurrentUser

            Case RegistryHive.DynData
                BaseKey = Registry.DynData

            Case RegistryHive.LocalMachine
                BaseKey = Registry.LocalMachine

            Case RegistryHive.PerformanceData
                BaseKey = Registry.PerformanceData

            Case RegistryHive.Users
                BaseKey = Registry.Users

        End Select
        Try
            SubKey = BaseKey.OpenSubKey(Key)
            ' A missing subkey leaves RetVal as Nothing, and the Finally block then fills in
            ' ErrInfo.
            If Not SubKey Is Nothing Then _
                RetVal = CType(SubKey.GetValue(ValueName), String)
        Catch ex As Exception
            ErrInfo = ex.Message
        Finally
            ' In VB, Nothing equals "", so a missing value and an empty value both get this
            ' message. The message is set only when ErrInfo is still empty, so a non-empty string
            ' passed in by the caller is kept.
            If ErrInfo = "" And RetVal = "" Then _
                ErrInfo = "No value found for requested registry key"
            If Not SubKey Is Nothing Then SubKey.Close()
        End Try

        Return RetVal
    End Function

End Module
