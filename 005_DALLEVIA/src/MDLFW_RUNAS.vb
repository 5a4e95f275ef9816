Imports System.Runtime.InteropServices
Imports System.Security.Principal
''' <summary>
''' Starts a command line under another account and answers questions about the current Windows
''' user. RunAsUser reads the OS version with GetVersionExA and passes its five arguments unchanged
''' to one of two paths. W2KRunAsUser logs on and creates the process in a single
''' CreateProcessWithLogonW call. NT4RunAsUser first obtains a token with LogonUser and then calls
''' CreateProcessAsUser with it. Both return 0 on success or the Win32 error from Err.LastDllError,
''' and both close every handle that a successful call hands back, so the caller owns none
''' afterwards. VerifyIsUserAnAdmin, CurrentUser and fUserNTDomain work through the .NET Framework
''' rather than the declared APIs.
''' </summary>
Module MDLFW_RUNAS

    'Definizioni per verificare la corrente utente

    ' Parametri e campi start dei processi utente
    Private Structure PROCESS_INFORMATION
        ''' <summary>
        ''' Filled by the create-process calls with handles to the new process and its main thread,
        ''' plus their ids. Both callers close the two handles at once, which releases this
        ''' process's references but leaves the started process running.
        ''' </summary>
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessId As Integer
        Dim dwThreadId As Integer
    End Structure
    ''' <summary>
    ''' Left zeroed except cb, so the new process gets the default window, desktop and standard
    ''' handles. The API reads cb to learn the size of the structure it was given.
    ''' </summary>
    Private Structure STARTUPINFO
        Dim cb As Integer
        Dim lpReserved As Integer
        Dim lpDesktop As Integer
        Dim lpTitle As Integer
        Dim dwX As Integer
        Dim dwY As Integer
        Dim dwXSize As Integer
        Dim dwYSize As Integer
        Dim dwXCountChars As Integer
        Dim dwYCountChars As Integer
        Dim dwFillAttribute As Integer
        Dim dwFlags As Integer
        Dim wShowWindow As Short
        Dim cbReserved2 As Short
        Dim lpReserved2 As Integer
        Dim hStdInput As Integer
        Dim hStdOutput As Integer
        Dim hStdError As Integer
    End Structure
    ''' <summary>
    ''' Buffer for GetVersionExA. dwOSVersionInfoSize must hold the structure length before the
    ''' call, and RunAsUser reads only dwPlatformId and dwMajorVersion from the result.
    ''' </summary>
    Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        ''' <summary>
        ''' A fixed 128-element array, so the marshalled layout matches the ANSI structure that the
        ''' API fills.
        ''' </summary>
        <VBFixedString(128), _
        MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> _
            Dim szCSDVersion() As Char
    End Structure
    ''' <summary>
    ''' Makes the new process start with the default error mode instead of inheriting the caller's.
    ''' </summary>
    Private Const CREATE_DEFAULT_ERROR_MODE As Integer = &H4000000
    ''' <summary>
    ''' Used by W2KRunAsUser so the target user's profile is loaded before the process starts.
    ''' </summary>
    Private Const LOGON_WITH_PROFILE As Short = &H1
    Private Const LOGON_NETCREDENTIALS_ONLY As Short = &H2
    Private Const LOGON32_LOGON_INTERACTIVE As Short = 2
    Private Const LOGON32_PROVIDER_DEFAULT As Short = 0
    Private Const VER_PLATFORM_WIN32_NT As Short = 2

    'User api definitions
    Private Const NERR_SUCCESS As Integer = 0
    ''' <summary>
    ''' A value of -1 asks Net API calls to allocate a buffer as large as the data needs.
    ''' </summary>
    Private Const MAX_PREFERRED_LENGTH As Integer = -1
    Private Const ERROR_MORE_DATA As Integer = 234
    Private Const LB_SETTABSTOPS As Integer = &H192

    '****************************************************************************************
    '                A F I   F O R   W 2 K   S Y S T E M
    '****************************************************************************************
    Private Declare Function LogonUser Lib _
            "advapi32.dll" Alias "LogonUserA" _
        (ByVal lpszUsername As String, _
         ByVal lpszDomain As String, ByVal lpszPassword _
            As String, ByVal dwLogonType As Integer, _
            ByVal dwLogonProvider As Integer, _
        ByRef phToken As Integer) As Integer

    ''' <summary>
    ''' The token argument comes from LogonUser. lpApplicationName is passed as 0, so the program to
    ''' run is taken from the start of lpCommandLine.
    ''' </summary>
    Private Declare Function CreateProcessAsUser Lib _
            "advapi32.dll" Alias "CreateProcessAsUserA" _
        (ByVal hToken As Integer, _
        ByVal lpApplicationName As Integer,
        ByVal lpCommandLine As String,
        ByVal lpProcessAttributes As Integer,
        ByVal lpThreadAttributes As Integer,
        ByVal bInheritHandles As Integer,
        ByVal dwCreationFlags As Integer,
        ByVal lpEnvironment As Integer,
        ByVal lpCurrentDirectory As String,
        ByRef lpStartupInfo As STARTUPINFO,
        ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer

    ''' <summary>
    ''' Declared Unicode, so the String arguments are marshalled as wide strings; W2KRunAsUser
    ''' appends Chr(0) to each of them before the call.
    ''' </summary>
    Private Declare Unicode Function CreateProcessWithLogonW Lib _
        "advapi32.dll" _
        (ByVal lpUsername As String, _
         ByVal lpDomain As String, _
         ByVal lpPassword As String, _
         ByVal dwLogonFlags As Integer, _
         ByVal lpApplicationName As Integer, _
         ByVal lpCommandLine As String, _
         ByVal dwCreationFlags As Integer, _
         ByVal lpEnvironment As Integer, _
         ByVal lpCurrentDirectory As String, _
         ByRef lpStartupInfo As STARTUPINFO, _
         ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer

    '****************************************************************************************
    '            N T 4   U S E R   M A N A G E R   M O D U L E 
    '****************************************************************************************

    'User info structures
    Private Structure WKSTA_INFO_102        'Computer name and OS info structure
        ''' <summary>
        ''' Field order mirrors the level-102 workstation record returned through NetWkstaGetInfo's
        ''' bufptr; the string members are pointers held as Integer.
        ''' </summary>
        Dim wki102_platform_id As Integer
        Dim wki102_computername As Integer
        Dim wki102_langroup As Integer
        Dim wki102_ver_major As Integer
        Dim wki102_ver_minor As Integer
        Dim wki102_lanroot As Integer
        Dim wki102_logged_on_users As Integer
    End Structure


    Private Structure WKSTA_USER_INFO_0 'Computer user name
        Dim wkui0_username As Integer
    End Structure

    Private Structure WKSTA_USER_INFO_1
        Dim wkui1_username As Integer       'Computer user name (maybe =WKSTA_USER_INFO_0)
        Dim wkui1_logon_domain As Integer   'Computer user directory domain
        Dim wkui1_oth_domains As Integer    'Computer user trusted domains
        Dim wkui1_logon_server As Integer   'Computer user logon server
    End Structure

    'User info functions
    Private Declare Function apiWkStationUser Lib "Netapi32" Alias "NetWkstaUserGetInfo" ( _
                                            ByVal reserved As Integer, _
                                            ByVal Level As Integer, _
                                            ByRef bufptr As Integer) As Integer

    '---------- apiStrLenFromPtr() - Set the length of the string --------------

    Private Declare Function apiStrLenFromPtr Lib "kernel32" Alias "lstrlenW" ( _
                                            ByVal lpString As Integer) As Integer

    '---------- sapiCopyMemory() - Put the string pointed by Src into Dst ------

    Private Declare Sub sapiCopyMemory Lib "kernel32" Alias "RtlMoveMemory" ( _
                                            ByVal pDst As Object, _
                                            ByVal pSrc As String, _
                                            ByVal ByteLen As Long)

    '---------- NetWkstaGetInfo() - Get system name ----------------------------

    Private Declare Function NetWkstaGetInfo Lib "Netapi32" ( _
                                            ByVal servername As Integer, _
                                            ByVal Level As Integer, _
                                            ByRef bufptr As Integer) As Integer

    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" _
                                             (ByVal lpBuffer As String, _
                                              ByRef nSize As Integer) As Integer
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (pDst As IntPtr, _
   ByVal pSrc As String, ByVal ByteLen As Long)

    Private Declare Function lstrlenW Lib "kernel32.dll" ( _
            ByVal lpString As Integer) As Integer

    ''' <summary>
    ''' Returns False when no current identity is available. Otherwise it asks WindowsPrincipal
    ''' whether the current token belongs to the built-in Administrators role.
    ''' </summary>
    Public Function VerifyIsUserAnAdmin() As Boolean
        Dim IsAdmin As Boolean
        Dim id As WindowsIdentity = WindowsIdentity.GetCurrent()

        If (id IsNot Nothing) Then

            Dim principal As WindowsPrincipal = New WindowsPrincipal(id)

            IsAdmin = principal.IsInRole(WindowsBuiltInRole.Administrator)

        End If
        Return IsAdmin


    End Function
    Public Function CurrentUser() As String
        ' Trim strips surrounding spaces from the name reported by SystemInformation.UserName.
        CurrentUser = Trim(System.Windows.Forms.SystemInformation.UserName)
    End Function

    Public Function fUserNTDomain() As String
        ' Any error while reading the domain is turned into a vbNullString result by the handler
        ' below instead of propagating.
        On Error GoTo Err_Handler
        fUserNTDomain = Environment.UserDomainName
Exit_Point:
        Exit Function
Err_Handler:
        fUserNTDomain = vbNullString
        Resume Exit_Point
    End Function

    '-------------------------------------------------------------------------------
    '                      ** fStringFromPtr ** 
    '-------------------------------------------------------------------------------
    ' Purpose - gets a zero terminate string from a ByVal passed pointer
    '-------------------------------------------------------------------------------
    Private Function fStringFromPtr(ByRef lngPtr As Integer) As String
        '--------- Get string length
        Dim intLen As Integer
        Dim tmpStr() As Byte
        Dim uStr As String

        ' lstrlenW counts UTF-16 characters up to the terminating zero, so doubling gives the byte
        ' count; for example, 5 characters give 10 bytes.
        intLen = (apiStrLenFromPtr(lngPtr) * 2)
        ' For an empty string the array is never filled, and the function returns Nothing.
        If intLen > 0 Then
            '------- Populate the temp array
            ReDim tmpStr(intLen - 1)
            sapiCopyMemory(tmpStr(0), CStr(lngPtr), intLen)

            '------- Convert and return the string
            fStringFromPtr = System.Text.Encoding.Unicode.GetString(tmpStr)
        End If
    End Function
    '
    '****************************************************************************************
    '       F U N C T I O N S    F O R   E N T E R I N G   A S   A D M I N I S T R A T O R
    '****************************************************************************************
    '
    Function W2KRunAsUser(ByVal UserName As String, ByVal Password As String, ByVal DomainName As String, ByVal CommandLine As String, ByVal CurrentDirectory As String) As Integer

        Dim myStartInfo As STARTUPINFO
        ' cb is set from the structure's length before the call that reads it.
        myStartInfo.cb = Len(myStartInfo)
        Dim myProcInfo As PROCESS_INFORMATION
        Dim retval As Integer

        ' Logon and process creation happen in one call. The application name is 0, so the
        ' executable comes from CommandLine, and CurrentDirectory sets the child's working folder.
        retval = CreateProcessWithLogonW(UserName + Chr(0), DomainName + Chr(0), Password + Chr(0), LOGON_WITH_PROFILE, 0, CommandLine + Chr(0), CREATE_DEFAULT_ERROR_MODE, 0, CurrentDirectory + Chr(0), myStartInfo, myProcInfo)
        ' Any nonzero result counts as success. Both returned handles are closed without ending
        ' the child, and 0 is returned.
        If retval Then
            CloseHandle(myProcInfo.hThread)
            CloseHandle(myProcInfo.hProcess)
            Return 0
        Else
            ' Err.LastDllError holds the Win32 code recorded by the failed call, because Declare
            ' statements save the last error.
            Return Err.LastDllError
        End If
    End Function
    Function NT4RunAsUser(ByVal UserName As String, ByVal Password As String, ByVal DomainName As String, ByVal CommandLine As String, ByVal CurrentDirectory As String) As Integer


        Dim myStartInfo As STARTUPINFO
        Dim myProcInfo As PROCESS_INFORMATION
        Dim retval, ApiError As Integer
        Dim hToken As Integer
        ' On success, hToken receives a token handle that is closed below in both branches.
        retval = LogonUser(UserName, DomainName, Password, LOGON_NETCREDENTIALS_ONLY, LOGON32_PROVIDER_DEFAULT, hToken)
        If retval = 0 Then
            ApiError = Err.LastDllError
            ' Unlike the other path, a logon failure is also shown to the user in a message box
            ' before the code is returned.
            Call MsgBox("LogonUser() failed with error " & CStr(Err.LastDllError), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
        Else
            ' If we got a token for the specified user, then proceed to create the process
            myStartInfo.cb = Len(myStartInfo)
            ' Starts CommandLine under the token from LogonUser, with no inherited handles and
            ' default security attributes.
            retval = CreateProcessAsUser(hToken, 0, CommandLine, 0, 0, 0, CREATE_DEFAULT_ERROR_MODE, 0, CurrentDirectory, myStartInfo, myProcInfo)

            ' The token is closed on both outcomes, so no handle from LogonUser outlives the call.
            ' On success the process and thread handles are closed too, and 0 is returned.
            If retval = 0 Then
                ApiError = Err.LastDllError
                CloseHandle(hToken)
            Else
                CloseHandle(hToken)
                CloseHandle(myProcInfo.hThread)
                CloseHandle(myProcInfo.hProcess)
                ApiError = 0
            End If
        End If
        ' Returns 0 on success, or the Win32 error code from whichever step failed.
        NT4RunAsUser = ApiError
    End Function

    '
    '****************************************************************************************
    '           M A I N   F U N C T I O N    F O R   E N T E R I N G   A S   A D M I N      '
    '****************************************************************************************
    '
    Function RunAsUser(ByVal UserName As String, ByVal Password As String, ByVal DomainName As String, ByVal CommandLine As String, ByVal CurrentDirectory As String) As Integer

        Dim iRetVal As Integer, IsNT5 As Boolean
        Dim SysInfo As OSVERSIONINFO
        ' The size is set before GetVersionExA so the API knows which structure it receives.
        SysInfo.dwOSVersionInfoSize = Len(SysInfo)
        ' Fills the service-pack field with 128 characters to match the marshalled array length.
        SysInfo.szCSDVersion = Space(128)
        Call GetVersionExA(SysInfo)
        ' An NT platform with major version 5 or later picks the single-call path. For example,
        ' major version 6 gives True and major version 4 gives False; any non-NT platform id also
        ' falls through to NT4RunAsUser.
        IsNT5 = (SysInfo.dwPlatformId = VER_PLATFORM_WIN32_NT And SysInfo.dwMajorVersion >= 5)

        If IsNT5 Then
            iRetVal = W2KRunAsUser(UserName, Password, DomainName, CommandLine, CurrentDirectory)
        Else
            'WinNT 4.0
            iRetVal = NT4RunAsUser(UserName, Password, DomainName, CommandLine, CurrentDirectory)
        End If

        RunAsUser = iRetVal
    End Function


    Private Declare Function SetErrorMode Lib "kernel32.dll" ( _
            ByVal uMode As Integer) As Integer

    Private Declare Function GetVersionExA Lib "kernel32.dll" ( _
            ByRef lpVersionInformation As OSVERSIONINFO) As Short

    ''' <summary>
    ''' Used by both run-as paths to release the thread, process and token handles they receive.
    ''' </summary>
    Private Declare Function CloseHandle Lib "kernel32.dll" ( _
            ByVal hObject As Integer) As Integer

End Module
