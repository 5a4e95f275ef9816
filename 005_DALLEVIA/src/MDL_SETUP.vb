' Shared support code for the setup program. It holds the installer's global state: paths, install
' mode, database login fields and the error flag. It also wraps Win32 calls for INI files, child
' processes, COM self-registration, registry writes and shell folders. Registration helpers either
' run a library's register or unregister export on a worker thread, or run an executable or
' REGEDIT as a child process. They wait in 20-second rounds and let the user retry or cancel, and
' failures set ErroriInstallazione and append a line to MainForm.Txt_ErroriInst. Main must run
' first, because it fills ApplicationPath, SetupDirectory and the other directories the rest
' builds on.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Module MDL_SETUP

    ''' <summary>
    ''' Display names used in message box titles and in the uninstall registry entry. Main replaces
    ''' both when the alternate edition folder exists under the application path.
    ''' </summary>
    Public LabelApplicazione As String = "Gamma Enterprise"
    Public LabelMsgboxApplicazione As String = "Gamma Enterprise Setup"

    ''' <summary>
    ''' Backup path and empty-backup name. Main switches these together with the labels, so all four
    ''' always describe the same edition.
    ''' </summary>
    Public RelPathBackupFile As String = "\Backup\GAMMACQ"
    Public BackupFileVuoto As String = "GAMMACQ"

    ''' <summary>
    ''' Set to True only by Main, when the alternate edition folder is found. Otherwise it keeps its
    ''' initial False.
    ''' </summary>
    Public GAMMA_SPRINT As Boolean = False

    '---------------------------------------------------------------------------
    'Sezione Dichiarazioni PubliC
    '---------------------------------------------------------------------------
    Public Const CKeyNameDirectorySource = "DirectorySource"
    Public Const CKeyNameDirectoryDestination = "DirectoryDestination"
    Public Const CKeyNameDirectoryCrystal = "DirectoryCrystal"
    Public Const SERVER_RELEASE As String = ""
    Public Const CREATE_NEW_CONSOLE = &H10
    Public Const NORMAL_PRIORITY_CLASS = &H20

    ''' <summary>
    ''' Passed to WaitForSingleObject by ExecCmd, so that wait has no time limit and returns only
    ''' when the child process ends.
    ''' </summary>
    Public Const INFINITE = -1
    ''' <summary>
    ''' RegisterActiveXEXE sets this flag so the API honours wShowWindow = SW_HIDE and the
    ''' registering process starts without a visible window.
    ''' </summary>
    Public Const STARTF_USESHOWWINDOW = 1
    Public Const SW_SHOWNORMAL = 1
    Public Const SW_HIDE As Short = 0
    Public Const MAX_PATH As Integer = 260

    Public Const ERROR_FILE_NO_ASSOCIATION = 31
    ' Nessuna associazione file/programma
    Public Const ERROR_FILE_NOT_FOUND = 2
    ' File non trovato
    Public Const ERROR_PATH_NOT_FOUND = 3
    ' Percorso non trovato.
    Public Const ERROR_FILE_SUCCESS = 32
    ' è andato tutto bene
    Public Const ERROR_BAD_FORMAT = 11
    ' Errore di Windows nell'aprire il documento

    Public Const S_OK As Integer = 0

    Public Const gstrQUOTE = """"
    ''' <summary>
    ''' Export names that RegisterUnRegisterActiveXComponent looks up with GetProcAddress in the
    ''' loaded library. Comparing against PROC_REG also picks the wording of the error line.
    ''' </summary>
    Public Const PROC_REG As String = "DllRegisterServer"
    Public Const PROC_UNREG As String = "DllUnregisterServer"
    Public Const WH_SHELL As Short = 10

    ''' <summary>
    ''' As VB hex literals these are Integer values, negative because the top bit is set. That
    ''' matches the Integer hKey parameters of the registry declarations below.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT = &H80000000
    Public Const HKEY_CURRENT_USER = &H80000001
    Public Const HKEY_LOCAL_MACHINE = &H80000002
    Public Const HKEY_USERS = &H80000003
    ''' <summary>
    ''' String value type. SetKeyValue and RiavviaInstaller pass the literal 1 for the same type.
    ''' </summary>
    Public Const REG_SZ As Short = 1

    Public Const PWD_KEY As String = "<PWD_KEY>"
    ''' <summary>
    ''' WaitForSingleObject results that ShelledAPP tells apart. 0 means the process ended,
    ''' WAIT_TIMEOUT means keep polling, and -1 means the wait itself failed.
    ''' </summary>
    Public Const WAIT_FAILED = -1
    Public Const WAIT_OBJECT_0 = 0
    Public Const WAIT_ABANDONED = &H80
    Public Const WAIT_TIMEOUT = &H102
    ''' <summary>
    ''' Access mask ShelledAPP requests when it opens the child process by its ID.
    ''' </summary>
    Public Const STANDARD_RIGHTS_ALL = &H1F0000

    ''' <summary>
    ''' Returned by DllRegisterServer when loading or registering the assembly throws.
    ''' </summary>
    Public Const SELFREG_E_TYPELIB As Integer = &H80040200

    '---------------------------------------------------------------------------
    'Sezione Variabili Globali del SETUP
    '---------------------------------------------------------------------------

    Public SetupDirectory As String
    Public SourceBuild As String
    Public versioneInstallata As String
    Public buildInstallata As String
    Public DestinationDirectory As String
    Public CrystalDirectory As String
    Public CrystalDirectoryServer As String
    Public ScriptDirectory As String
    ''' <summary>
    ''' InstallMode and PreviousPanel use enums declared on FRM_SETUP, so this module depends on
    ''' that form's types.
    ''' </summary>
    Public InstallMode As FRM_SETUP.tsEnumInstallType
    Public UninstallMode As Boolean
    Public OnExecution As Boolean
    Public ApplicationPath As String
    Public SQLServerDataPath As String
    Public BackupDataPhysicalFile As String
    Public BackupLogPhysicalFile As String
    Public PreviousPanel As FRM_SETUP.tsEnumPannelli
    Public Workstation As String
    Public SaLogin As String
    Public SaPassword As String
    Public SaWorkstation As String

    Public SovrascriviTutti As Boolean
    Public NonSovrascrivereNulla As Boolean
    ''' <summary>
    ''' Set to True by the registration helpers when a file could not be registered or the
    ''' registration process could not start. The matching text is appended to
    ''' MainForm.Txt_ErroriInst.
    ''' </summary>
    Public ErroriInstallazione As Boolean
    Public AvailableSpace As Double
    Public RequiredSpace As Double
    Public Unita As DriveInfo
    Public DriveCollection As Collection
    Public strCurrentInstLocation As String
    ''' <summary>
    ''' Created when the module loads, so callers can add to it without checking for Nothing first.
    ''' </summary>
    Public SourceDirectories As New List(Of String)

    Private mADOConnection As SqlClient.SqlConnection

    ''' <summary>
    ''' The registration helpers write their error lines into this form's Txt_ErroriInst, so it must
    ''' be assigned before any of them runs.
    ''' </summary>
    Public MainForm As FRM_SETUP

    Public checkAggiornaMenoRecenti As String = ""

    '---------------------------------------------------------------------------
    'Sezione Dichiarazioni API
    '---------------------------------------------------------------------------

    Public Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpSectionName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Long
    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Long
    ''' <summary>
    ''' The ANSI declarations that take String buffers ByVal have those buffers filled in place.
    ''' Callers therefore allocate them with Space() and then cut at the returned length or at the
    ''' first null.
    ''' </summary>
    Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer
    Declare Function GetProcAddress Lib "kernel32" (ByVal hModule As Integer, ByVal lpProcName As String) As Integer
    ''' <summary>
    ''' Two declarations of the same API. CreateProcess takes the application name as a String,
    ''' which RegisterVBL uses for REGEDIT's full path. CreateProcessA takes it as Integer, so 0 can
    ''' be passed and the program is taken from the command line.
    ''' </summary>
    Declare Function CreateProcess Lib "kernel32" Alias "CreateProcessA" (ByVal lpAppName As String, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As StartupInfo, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As Integer, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByRef lpStartupInfo As StartupInfo, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' RegisterUnRegisterActiveXComponent passes the export address from GetProcAddress as
    ''' lpStartAddress. The register or unregister function thus runs directly as the thread's start
    ''' routine.
    ''' </summary>
    Declare Function CreateThread Lib "kernel32" (ByRef lpThreadAttributes As Object, ByVal dwStackSize As Integer, ByVal lpStartAddress As Integer, ByVal lParameter As Integer, ByVal dwCreationFlags As Integer, ByRef lpThreadId As Integer) As Integer
    Declare Function CreateThread_ByValParam Lib "kernel32" Alias "CreateThread" (ByVal lpThreadAttributes As Integer, ByVal dwStackSize As Integer, ByVal lpStartAddress As Object, ByVal lpParameter As Integer, ByVal dwCreationFlags As Integer, ByRef lpThreadId As Integer) As Integer
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer
    Declare Function GetExitCodeThread Lib "kernel32" (ByVal hThread As Integer, ByRef lpExitCode As Integer) As Integer
    Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer
    Declare Sub ExitThread Lib "kernel32" (ByVal dwExitCode As Integer)
    Declare Function TerminateThread Lib "kernel32" (ByVal hThread As Integer, ByVal dwExitCode As Integer) As Integer
    Declare Sub ExitProcess Lib "kernel32" (ByVal uExitCode As Integer)
    Public Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Integer) As Integer
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Private Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Public Declare Function OSfCreateShellLink Lib "vb6stkit.dll" Alias "fCreateShellLink" (ByVal lpstrFolderName As String, ByVal lpstrLinkName As String, ByVal lpstrLinkPath As String, ByVal lpstrLinkArguments As String, ByVal fPrivate As Integer, ByVal sParent As String) As Integer
    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    Private Declare Function SHGetSpecialFolderLocation Lib "shell32.dll" (ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByRef pidl As ITEMIDLIST) As Integer
    Private Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Private Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    Private Declare Function RegEnumKey Lib "advapi32.dll" Alias "RegEnumKeyA" (ByVal hKey As Integer, ByVal dwIndex As Integer, ByVal lpName As String, ByVal cbName As Integer) As Integer
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer

    '---------------------------------------------------------------------------
    'Sezione UDT
    '---------------------------------------------------------------------------

    Public Enum SHFolder
        fldrPrograms = &H2
        fldrControls = &H3
        fldrPrinters = &H4
        fldrPersonal = &H5
        fldrFavorites = &H6
        fldrStartup = &H7
        fldrRecent = &H8
        fldrSendTo = &H9
        fldrBitBucket = &HA
        fldrStartMenu = &HB
        fldrDeskTopDir = &H10
        fldrDrives = &H11
        fldrNetWork = &H12
        fldrNetHood = &H13
        fldrFonts = &H14
        fldrTemplates = &H15
        fldrCommonStartMenu = &H16
        fldrCommonPrograms = &H17
        fldrCommonStartup = &H18
        fldrCommonDeskTopDir = &H19
        fldrCommonAppData = &H1A
    End Enum

    ''' <summary>
    ''' Receives the folder location from SHGetSpecialFolderLocation. GetSpecialFolder passes its
    ''' first Integer on to SHGetPathFromIDList.
    ''' </summary>
    Private Structure ITEMIDLIST
        Dim mkid As SHITEMID
    End Structure

    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure

    Private Structure SHITEMID
        Dim cb As Integer
        Dim abID As Byte
    End Structure

    ''' <summary>
    ''' Mirrors the Win32 STARTUPINFO record. Callers set cb to Len(sinfo) before CreateProcess and
    ''' leave the other fields zero, unless they want a hidden window as RegisterActiveXEXE does.
    ''' </summary>
    Public Structure StartupInfo
        Dim cb As Integer
        Dim lpReserved As String
        Dim lpDesktop As String
        Dim lpTitle As String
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
    ''' CreateProcess fills this with the new process and thread handles and IDs. Each caller here
    ''' closes both handles once its wait ends.
    ''' </summary>
    Public Structure PROCESS_INFORMATION
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessId As Integer
        Dim dwThreadId As Integer
    End Structure

    '----------------------------------------------------------------------------
    'Sezione Funzioni eseguibili via Shell
    'Funzioni che possono essere eseguite in ambiente Shell. Utilizzano funzioni
    'API
    '----------------------------------------------------------------------------

    Public Function ReadIniValue(ByVal IniFileName As String, ByVal SectionName As String, ByVal KeyName As String) As String
        Dim ReturnValue As Long
        If Not File.Exists(IniFileName) Then
            Return ""
        End If
        On Error GoTo ErrHandler
        ' 500 characters is the longest value read. A longer value comes back cut to what fits in
        ' the builder.
        Dim sBuffer As New StringBuilder(500)
        ReturnValue = GetPrivateProfileString(SectionName, KeyName, "", sBuffer, sBuffer.Capacity, IniFileName)
        ReadIniValue = Trim(sBuffer.ToString)
        Exit Function
ErrHandler:
        ShowError(Err, "ReadIniValue")
    End Function

    ''' <summary>
    ''' Passes the four values straight to WritePrivateProfileString. As with that API, the file is
    ''' created if it is missing.
    ''' </summary>
    Public Sub WriteIniValue(ByVal IniFileName As String, ByVal SectionName As String, ByVal KeyName As String, ByVal KeyValue As String)
        Dim ReturnValue As Long
        On Error GoTo ErrHandler
        ReturnValue = WritePrivateProfileString(SectionName, KeyName, KeyValue, IniFileName)
        Exit Sub
ErrHandler:
        ShowError(Err, "WriteIniValue")
    End Sub

    ''' <summary>
    ''' Out-of-process servers register themselves when run with /regserver, so EXE files go through
    ''' ExecCmd, which waits with no time limit. DLL and OCX files are registered in process by
    ''' calling their DllRegisterServer export.
    ''' </summary>
    Public Sub RegisterActiveXComponent(ByVal ActiveXFileName As String, ByVal ActiveXEXE As Boolean)
        On Error GoTo ErrHandler
        If ActiveXEXE Then
            ExecCmd(ActiveXFileName & " /regserver")
            Exit Sub
        End If
        RegisterUnRegisterActiveXComponent(ActiveXFileName, PROC_REG)
        Exit Sub
ErrHandler:
        ShowError(Err, "RegisterActiveXComponent")
    End Sub

    ''' <summary>
    ''' Mirror of RegisterActiveXComponent. It uses /unregserver for executables and the
    ''' DllUnregisterServer export for libraries.
    ''' </summary>
    Public Sub UnregisterActiveXComponent(ByVal ActiveXFileName As String, ByVal ActiveXEXE As Boolean)
        On Error GoTo ErrHandler
        If ActiveXEXE Then
            ExecCmd(ActiveXFileName & " /unregserver")
            Exit Sub
        End If
        RegisterUnRegisterActiveXComponent(ActiveXFileName, PROC_UNREG)
        Exit Sub
ErrHandler:
        ShowError(Err, "UnRegisterActiveXComponent")
    End Sub

    ''' <summary>
    ''' Runs the command line as a child process that inherits handles, waits for it with no time
    ''' limit and then reads its exit code. A nonzero code, such as 1 from a failing /regserver,
    ''' shows a warning naming the command. The method still returns normally, so the caller gets no
    ''' status.
    ''' </summary>
    Public Sub ExecCmd(ByVal CommandLineToExecute As String)
        Dim pinfo As PROCESS_INFORMATION
        Dim sinfo As StartupInfo
        ' cb must hold the structure size before CreateProcess reads the record.
        sinfo.cb = Len(sinfo)
        Dim ExitCode As Integer
        ' This result is overwritten first by the wait result and then by the exit code. Only the
        ' exit code decides whether the warning appears.
        ExitCode = CreateProcess(vbNullString, CommandLineToExecute, 0, 0, 1, NORMAL_PRIORITY_CLASS, 0, vbNullString, sinfo, pinfo)
        ' Aspetta che il processo termini.
        ExitCode = WaitForSingleObject(pinfo.hProcess, INFINITE)
        ' Ottiene il valore di ritorno del processo.
        GetExitCodeProcess(pinfo.hProcess, ExitCode)
        ' Both handles in PROCESS_INFORMATION belong to this method and are closed here after the
        ' exit code is read.
        CloseHandle(pinfo.hThread)
        CloseHandle(pinfo.hProcess)
        If ExitCode <> S_OK Then
            MsgBox("Exit code from " & CommandLineToExecute & " : " & ExitCode, MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Loads the library, looks up the named export and runs it as the start routine of a new
    ''' thread, then waits for that thread in 20-second rounds. A library that will not load, or
    ''' that lacks the export, makes the method return without setting ErroriInstallazione. Only a
    ''' failed thread creation is recorded as an error. Once the library has loaded, each path frees
    ''' it.
    ''' </summary>
    Public Sub RegisterUnRegisterActiveXComponent(ByVal ActiveXFileName As String, ByVal ProcedureName As String)
        On Error GoTo ErrHandler
        Dim hLibModule As Integer
        Dim hProcAddress As Integer
        Dim hThread As Integer
        Dim ThreadId As Integer
        Dim RetValue As Integer
        Dim ProcessCompletedSuccessFully As Boolean

        hLibModule = LoadLibrary(ActiveXFileName)
        If hLibModule = 0 Then
            Exit Sub
        End If

        hProcAddress = GetProcAddress(hLibModule, ProcedureName)
        If hProcAddress = 0 Then
            FreeLibrary(hLibModule)
            Exit Sub
        End If
        ' An address of 1 is handled exactly like a missing export: the library is freed and
        ' nothing runs.
        If hProcAddress = 1 Then
            FreeLibrary(hLibModule)
            Exit Sub
        End If
        ' Running the export on its own thread lets the wait below time out, instead of the setup
        ' hanging on a registration that never returns.
        hThread = CreateThread(0, 0, hProcAddress, 0, 0, ThreadId)
        If hThread = 0 Then
            ErroriInstallazione = True
            If ProcedureName = PROC_REG Then
                MainForm.Txt_ErroriInst.Text += "File " & ActiveXFileName & " non registrato." & vbCrLf
            Else
                MainForm.Txt_ErroriInst.Text += "File " & ActiveXFileName & " non deregistrato." & vbCrLf
            End If
            FreeLibrary(hLibModule)
            Exit Sub
        End If

        ProcessCompletedSuccessFully = False
        Do Until ProcessCompletedSuccessFully
            ' A result of 0 means the thread ended within 20 seconds. Any other value, timeout or
            ' failure, goes to the user prompt.
            RetValue = WaitForSingleObject(hThread, 20000)

            If RetValue = 0 Then
                CloseHandle(hThread)
                FreeLibrary(hLibModule)
                ProcessCompletedSuccessFully = True
            Else
                Dim userResponse As MsgBoxResult
                userResponse = MsgBox("Timeout nella registrazione.", MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, LabelMsgboxApplicazione)
                ' Retry ends the stuck thread, frees the library and calls this method again from
                ' the start, so each further timeout adds one nested call. Cancel does the same
                ' cleanup without a new attempt and records no error.
                If userResponse = MsgBoxResult.Retry Then
                    RetValue = GetExitCodeThread(hThread, RetValue)
                    TerminateThread(hThread, RetValue)
                    CloseHandle(hThread)
                    FreeLibrary(hLibModule)
                    ProcessCompletedSuccessFully = True
                    RegisterUnRegisterActiveXComponent(ActiveXFileName, ProcedureName)
                Else
                    RetValue = GetExitCodeThread(hThread, RetValue)
                    TerminateThread(hThread, RetValue)
                    CloseHandle(hThread)
                    FreeLibrary(hLibModule)
                    ProcessCompletedSuccessFully = True
                End If
            End If
        Loop
        Exit Sub
ErrHandler:
        ShowError(Err, "RegisterUnRegisterActiveXComponent")
    End Sub

    ''' <summary>
    ''' Returns the text after the last dot, in upper case: "Viewer.Ocx" gives "OCX" and "a.b.dll"
    ''' gives "DLL". Empty input or a name without a dot gives "". A trailing dot, as in "name.",
    ''' also gives "" because Mid past the end is empty.
    ''' </summary>
    Public Function GetFileExtension(ByVal FileName As String) As String
        On Error GoTo ErrHandler
        Dim CharCount As Integer
        If Len(FileName) = 0 Then
            GetFileExtension = ""
            Exit Function
        End If
        CharCount = InStrRev(FileName, ".", , CompareMethod.Text)
        If CharCount = 0 Then
            GetFileExtension = ""
            Exit Function
        Else
            GetFileExtension = UCase(Mid(FileName, CharCount + 1))
        End If
        Exit Function
ErrHandler:
        ShowError(Err, "GetFileExtension")
    End Function

    ''' <summary>
    ''' A few file names are decided before the extension test. The two named EXE files count as
    ''' components and unicows.dll does not. Any other file counts only when its extension is DLL or
    ''' OCX. Names are lower-cased and trimmed before the Select Case.
    ''' </summary>
    Public Function IsActiveXComponent(ByVal filename As String) As Boolean
        On Error GoTo ErrHandler
        'mah questo file sono costretto a non registrarlo perchè
        'il setup è in visual basic 6.0 e dentro il setup del SQL
        ' SERVER.exe fa schifo per colpa del setup del SQL server
        ' si va in errore
        ' lo termina e se per fortuna ci sara' stato un programma
        ' vb6/*exe compreso lui stesso
        ' anche se sto kaz setup viene prima di ogni vb6 va benissimo
        ' ma come ce lo metto? allora conviene toglierlo da ogni installazione
        ' stupendo
        Select Case filename.ToLower().Trim
            Case "unicows.dll"
                Return False
            Case "zHexUniControls42.ocx"
                Return False
            Case "fwuo_updatecheck.exe", "fwuo_printviewer.exe"
                Return True
        End Select
        Dim estensione As String
        estensione = GetFileExtension(filename).ToUpper
        If estensione = "DLL" OrElse estensione = "OCX" Then
            IsActiveXComponent = True
        Else
            IsActiveXComponent = False
        End If
        Exit Function
ErrHandler:
        ShowError(Err, "IsActiveXComponent")
    End Function

    ''' <summary>
    ''' Imports the file into the registry by running REGEDIT.EXE from the Windows directory with
    ''' /s, which suppresses REGEDIT's prompts. If the process cannot start, Retry calls this method
    ''' again and Cancel adds the file to the error list. An import still running after 20 seconds
    ''' is ended once the user answers, and Retry starts it over.
    ''' </summary>
    Public Sub RegisterVBL(ByRef FilePath As String)
        Dim sinfo As StartupInfo
        Dim pinfo As PROCESS_INFORMATION
        On Error GoTo ErrHandler
        'ATTENZIONE: Verificare che i file .vbl siano inseriti
        'in Windows/ShellNew in quanto Windows/Explorer registra
        'i File VBL come New VisualBasic Project
        '-----------------------------------------------------
        Dim RetValue As Integer
        Dim ProcessCompletedSuccessFully As Boolean
        ' The program path comes from WindowsDirectory, which reads the windir environment
        ' variable.
        Dim FilePathAPI As String = WindowsDirectory() & "\REGEDIT.EXE"
        Dim cmdLine As String = " /s " & FilePath
        RetValue = CreateProcess(FilePathAPI, cmdLine, 0, 0, 0, NORMAL_PRIORITY_CLASS, 0, 0, sinfo, pinfo)
        If RetValue = 0 Then
            Dim userResponse As MsgBoxResult
            userResponse = MsgBox("Non è possibile creare il processo per la registrazione del VBL " & FilePath, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            If userResponse = MsgBoxResult.Retry Then
                RegisterVBL(FilePath)
            Else
                ErroriInstallazione = True
                MainForm.Txt_ErroriInst.Text += "File " & FilePath & " non registrato." & vbCrLf
            End If
            Exit Sub
        End If

        ProcessCompletedSuccessFully = False
        Do Until ProcessCompletedSuccessFully
            ' The same 20-second wait-and-prompt pattern as the thread-based registration, but
            ' here the child process is waited on.
            RetValue = WaitForSingleObject(pinfo.hProcess, 20000)
            If RetValue = 0 Then
                CloseHandle(pinfo.hProcess)
                CloseHandle(pinfo.hThread)
                ProcessCompletedSuccessFully = True
            Else
                Dim userResponse As MsgBoxResult
                userResponse = MsgBox("Timeout nella registrazione.", MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, LabelMsgboxApplicazione)
                If userResponse = MsgBoxResult.Retry Then
                    RetValue = GetExitCodeProcess(pinfo.hProcess, RetValue)
                    TerminateProcess(pinfo.hProcess, RetValue)
                    CloseHandle(pinfo.hProcess)
                    CloseHandle(pinfo.hThread)
                    ProcessCompletedSuccessFully = True
                    RegisterVBL(FilePath)
                Else
                    RetValue = GetExitCodeProcess(pinfo.hProcess, RetValue)
                    TerminateProcess(pinfo.hProcess, RetValue)
                    CloseHandle(pinfo.hProcess)
                    CloseHandle(pinfo.hThread)
                    ProcessCompletedSuccessFully = True
                End If
            End If
        Loop
        Exit Sub
ErrHandler:
        ShowError(Err, "RegisterVBL")
    End Sub

    ''' <summary>
    ''' Writes the file's registry entries itself instead of through REGEDIT. Each line holding "="
    ''' is split as "key = value", dropping one character on each side of the "=". For
    ''' "HKEY_CLASSES_ROOT\X = abc" the "=" is at position 21, so the key is Left 19,
    ''' "HKEY_CLASSES_ROOT\X", and the value is Mid from 23, "abc". Lines without "=" are skipped.
    ''' </summary>
    Public Sub RegisterVBLAdvanced(ByRef VBLFilePath As String)
        On Error GoTo ErrHandler
        Dim VBLFile As New FileInfo(VBLFilePath)
        If VBLFile Is Nothing Then
            MsgBox("File " & VBLFilePath & " non trovato o non trovato o non raggiungibile.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub
        End If
        Dim VBLReader As New StreamReader(VBLFilePath)
        Dim RowData As String
        Dim RowKeyName As String
        Dim RowKeyValue As String
        Dim CharacterIdx As Short
        Dim KeepStringPosition As Integer
        Dim KeyId As Integer
        While Not VBLReader.EndOfStream
            RowData = VBLReader.ReadLine
            CharacterIdx = InStr(1, RowData, "=", CompareMethod.Text)
            'VBL viene letto solo se sono empi minimi 3
            'caratteri "= nel file
            If CharacterIdx > 0 Then
                'Nel VBL c'è il valore della key
                RowKeyName = Left(RowData, CharacterIdx - 2)
                RowKeyValue = Mid(RowData, CharacterIdx + 2)
                ' Mid(RowKeyName, 28) drops the 27 characters of "HKEY_CLASSES_ROOT\Licenses\".
                ' For "HKEY_CLASSES_ROOT\Licenses\ABC" the subkey "ABC" is deleted under Licenses
                ' before the key is created again below.
                If RowKeyName <> "HKEY_CLASSES_ROOT\Licenses" And RowKeyName <> "HKEY_CLASSES_ROOT" Then
                    KeepStringPosition = CreateKeyPath("HKEY_CLASSES_ROOT", "HKEY_CLASSES_ROOT\Licenses")
                    RegDeleteKey(KeepStringPosition, Mid(RowKeyName, 28))
                End If
                ' CreateKeyPath opens or creates every level down to RowKeyName. The value then
                ' goes into that key's default, unnamed value.
                KeyId = CreateKeyPath("HKEY_CLASSES_ROOT", RowKeyName)
                SetKeyValue(KeyId, "", RowKeyValue)
            End If
        End While
        VBLReader.Close()
        Exit Sub
ErrHandler:
        ShowError(Err, "RegisterVBLAdvanced")
    End Sub

    ''' <summary>
    ''' Runs "&lt;FilePath&gt; /regserver", or /unregserver when RegUnreg is False, in a hidden
    ''' window and waits in 20-second rounds. Completion is judged only by the process ending, and
    ''' its exit code is not read. Retry paths call the method again with the same mode.
    ''' </summary>
    Public Sub RegisterActiveXEXE(ByRef FilePath As String, Optional ByRef RegUnreg As Boolean = True)
        Dim sinfo As StartupInfo
        Dim pinfo As PROCESS_INFORMATION
        On Error GoTo ErrHandler
        Dim RetValue As Integer, ProcessCompletedSuccessFully As Boolean
        Dim sCmdLine As String
        If RegUnreg Then
            sCmdLine = "/regserver"
        Else
            sCmdLine = "/unregserver"
        End If
        sinfo.cb = Len(sinfo)
        sinfo.dwFlags = STARTF_USESHOWWINDOW
        sinfo.wShowWindow = SW_HIDE
        ' Application name 0 makes the API take the program from the command line, so FilePath
        ' must be the executable's path. A path containing spaces would need quotes around it.
        RetValue = CreateProcessA(0, FilePath & " " & sCmdLine, 0, 0, 1, NORMAL_PRIORITY_CLASS, 0, 0, sinfo, pinfo)
        If RetValue = 0 Then
            Dim userResponse As MsgBoxResult
            If RegUnreg Then
                userResponse = MsgBox("Non è possibile creare il processo per la registrazione dell'EXE " & FilePath, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Else
                userResponse = MsgBox("Non è possibile creare il processo per la deregistrazione dell'EXE " & FilePath, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            End If
            If userResponse = MsgBoxResult.Retry Then
                RegisterActiveXEXE(FilePath, RegUnreg)
            Else
                ErroriInstallazione = True
                MainForm.Txt_ErroriInst.Text += "File " & FilePath & " non registrato." & vbCrLf
            End If
            Exit Sub
        End If
        ProcessCompletedSuccessFully = False
        Do Until ProcessCompletedSuccessFully
            RetValue = WaitForSingleObject(pinfo.hProcess, 20000)
            If RetValue = 0 Then
                CloseHandle(pinfo.hProcess)
                CloseHandle(pinfo.hThread)
                ProcessCompletedSuccessFully = True
            Else
                Dim userResponse As MsgBoxResult
                If RegUnreg Then
                    userResponse = MsgBox("Timeout nella registrazione del file " & FilePath, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, LabelMsgboxApplicazione)
                Else
                    userResponse = MsgBox("Timeout nella deregistrazione del file " & FilePath, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, LabelMsgboxApplicazione)
                End If
                If userResponse = MsgBoxResult.Retry Then
                    RetValue = GetExitCodeProcess(pinfo.hProcess, RetValue)
                    TerminateProcess(pinfo.hProcess, RetValue)
                    CloseHandle(pinfo.hProcess)
                    CloseHandle(pinfo.hThread)
                    ProcessCompletedSuccessFully = True
                    RegisterActiveXEXE(FilePath, RegUnreg)
                Else
                    RetValue = GetExitCodeProcess(pinfo.hProcess, RetValue)
                    TerminateProcess(pinfo.hProcess, RetValue)
                    CloseHandle(pinfo.hProcess)
                    CloseHandle(pinfo.hThread)
                    ProcessCompletedSuccessFully = True
                End If
            End If
        Loop
        Exit Sub

ErrHandler:
        ShowError(Err, "RegisterActiveXEXE")
    End Sub

    Public Function SystemDirectory()
        On Error GoTo ErrHandler
        Dim sBuffer As String = Space(255)
        ' GetSystemDirectory returns how many characters it wrote into the 255-space buffer, and
        ' Left keeps exactly that many. For example it keeps 19 for "C:\Windows\system32".
        SystemDirectory = Left(sBuffer, GetSystemDirectory(sBuffer, 255))
        Exit Function
ErrHandler:
        ShowError(Err, "SystemDirectory")
    End Function

    ''' <summary>
    ''' Reads the windir environment variable instead of asking the API. InstallZipOCX and
    ''' RegisterVBL build their System32 and REGEDIT paths from it.
    ''' </summary>
    Public Function WindowsDirectory()
        Return Environ("windir")
    End Function

    Public Function ComputerName() As String
        On Error GoTo ErrHandler
        Return My.Computer.Name
ErrHandler:
        ShowError(Err, "ComputerName")
    End Function

    ''' <summary>
    ''' Walks the path one segment at a time, creating each missing directory. For "C:\A\B",
    ''' GetFirstDir gives "C:", then "\A" from the rest "\A\B", then "\B", so MarkPath grows to
    ''' "C:", "C:\A" and "C:\A\B". The loop stops when MarkPath equals Path. The result is the
    ''' DirectoryInfo of the last level, or Nothing after an error.
    ''' </summary>
    Public Function CreatePath(ByRef Path) As System.IO.DirectoryInfo
        On Error GoTo ErrHandler
        Dim MarkPath
        Dim RemainingPath
        Do
            ' MarkPath starts as Nothing, which Len counts as 0, so the first round takes the
            ' whole path. Later rounds take only the part not yet handled.
            RemainingPath = Mid(Path, Len(MarkPath) + 1)
            MarkPath += GetFirstDir(RemainingPath)
            If Not Directory.Exists(MarkPath) Then
                CreatePath = Directory.CreateDirectory(MarkPath)
            Else
                CreatePath = New System.IO.DirectoryInfo(MarkPath)
            End If
        Loop Until MarkPath = Path
        Exit Function
ErrHandler:
        CreatePath = Nothing
        ShowError(Err, "CreatePath")
    End Function

    ''' <summary>
    ''' Returns the first segment of a path, keeping its leading backslash: "\A\B" gives "\A" and
    ''' "C:\A" gives "C:". The scan starts at the second character, so a leading backslash belongs
    ''' to the segment instead of ending it at once. A UNC path counts server and share as one
    ''' segment: "\\srv\share\x" gives "\\srv\share", the 11 characters before the third backslash.
    ''' </summary>
    Public Function GetFirstDir(ByRef Path)
        On Error GoTo ErrHandler
        Dim CharCount As Short
        If IsNothing(Path) Then
            GetFirstDir = Nothing
        End If
        'Windows Network Path (\\Server\Path)
        If Left(Path, 2) = "\\" Then
            CharCount = 3
            While Mid(Path, CharCount, 1) <> "\"
                CharCount += 1
            End While
            CharCount += 1
            While Mid(Path, CharCount, 1) <> "\"
                CharCount += 1
            End While
            GetFirstDir = Left(Path, CharCount - 1)
            Exit Function
        End If
        CharCount = 2
        ' The length test stops the scan one past the end, so the last segment, with no backslash
        ' after it, is returned whole.
        While Mid(Path, CharCount, 1) <> "\" And Len(Path) + 1 > CharCount
            CharCount += 1
        End While
        GetFirstDir = Left(Path, CharCount - 1)
        Exit Function
ErrHandler:
        ShowError(Err, "GetFirstDir")
    End Function

    ''' <summary>
    ''' Chooses a connection string from the driver label in vDSN and opens a SqlConnection with it.
    ''' An empty vDatabase returns Nothing without trying to connect. Under On Error Resume Next a
    ''' failed Open raises nothing: the connection object is still returned, closed, and Workstation
    ''' is still set. IsUpgradable treats such a closed connection as upgradable.
    ''' </summary>
    Public Function OpenADOConnect(ByVal vDSN As String, ByVal vServer As String, ByVal vDatabase As String, ByVal vUID As String, ByVal vPWD As String) As SqlClient.SqlConnection
        'GESTIONE CONNESSIONE AL DATABASE
        'Spostato su MDL_SETUP in modo che tutte le DLL ed il setup possano
        'condividere la stessa variabile globale per la gestione delle connessioni
        On Error Resume Next
        Dim ConnectionString As String
        Dim LocalConnection As SqlClient.SqlConnection = Nothing
        If vDatabase = "" Then
            Exit Function
        End If
        Select Case vDSN
            Case "Microsoft SQL Server 7/2000"
                ConnectionString = "Provider=MSDATASHAPE;Data Provider=SQLOLEDB;server=" & vServer & _
                             ";uid=" & vUID & ";pwd=" & vPWD & _
                             ";database=" & vDatabase
            Case "Microsoft SQL Server 6.x"
                ConnectionString = "DSN=GAMMAVB_ADO;SERVER=" & vServer & _
                         ";DATABASE=" & vDatabase & _
                         ";UID=" & vUID & ";PWD=" & vPWD & ";OLE DB Services=-1"
            Case "IBM DB2 ODBC DRIVER"
                'Non definito
            Case "ACUCOBOL DBMAKER 3.5"
                ConnectionString = "DSN=GAMMASV;DATABASE=" & vDatabase & ";UID=SYSADM;PWD="
            Case "SQL AnyWhere 6.x"
                ConnectionString = "DSN=GAMMASV_ANYW;DATABASE=" & vDatabase & ";UID=SYSADM;PWD="
            Case "Microsoft SQL Server 2005"
                ConnectionString = "Data Source=" & vServer & ";Initial Catalog=" & vDatabase & _
                        ";User ID=" & vUID & ";Password=" & vPWD & ";"
        End Select

        LocalConnection = Nothing
        LocalConnection = New SqlClient.SqlConnection(ConnectionString)
        LocalConnection.Open()
        ' Records the server name the connection was made to, for other parts of the setup.
        Workstation = vServer
        OpenADOConnect = LocalConnection
        Exit Function
ErrHandler:
        ShowError(Err, "OpenADOConnect")
    End Function

    ''' <summary>
    ''' Reads the version recorded for SaWorkstation and the server's version row, and returns True
    ''' when the workstation's version is lower. Versions compare as text under Option Compare Text,
    ''' which orders them correctly only for equal-width, zero-padded values: "03.09.05" &lt;
    ''' "03.10.00" is True. A workstation with no row counts as "00.00.00".
    ''' </summary>
    Public Function IsUpgradable(ByRef Connessione As SqlClient.SqlConnection) As Boolean
        On Error GoTo ErrHandler
        If Connessione Is Nothing Then
            'Riga inserita per non creare un bug in caso di modifica al parametro
            'PRODUCTION.
            'PRODUCTION=true fa partire l'aggiornamento senza verificare se è
            'installato un server, impedendo l'aggiornamento via file bat
            Return True
        End If

        ' A closed connection, such as one OpenADOConnect failed to open, also counts as
        ' upgradable, without any query.
        If Connessione.State = ConnectionState.Closed Then
            IsUpgradable = True
            Exit Function
        End If

        Dim SelectQuery = "SELECT * FROM FW97_RELEASE WHERE FW97_MACCHINA = @Macchina"
        Dim SelectCmd As New SqlClient.SqlCommand(SelectQuery, Connessione)
        ' A Nothing SaWorkstation is sent as "", so the query still runs and matches only rows
        ' with an empty machine name.
        SelectCmd.Parameters.AddWithValue("@Macchina", If(SaWorkstation, ""))
        Dim RDR As SqlClient.SqlDataReader = SelectCmd.ExecuteReader
        Dim CurrentWorkstationVersion
        If Not RDR.Read Then
            CurrentWorkstationVersion = "00.00.00"
        Else
            CurrentWorkstationVersion = RDR("FW97_VERSIONE").ToString
        End If
        ' The reader must be closed before GetServerVersion runs its own command on the same
        ' connection. A SqlConnection allows one open reader at a time unless multiple active
        ' result sets are enabled.
        RDR.Close()

        Dim AppInfoVersion = GetServerVersion(Connessione)

        ' For example, workstation "02.05.00" against server "02.06.01" gives True. Equal strings
        ' give False, so an up-to-date workstation is not upgraded again.
        IsUpgradable = CurrentWorkstationVersion < AppInfoVersion

        Exit Function
ErrHandler:
        ShowError(Err, "IsUpgradable")
    End Function

    ''' <summary>
    ''' Deletes this workstation's release row. Afterwards IsUpgradable reads "00.00.00" for it and
    ''' so reports an upgrade whenever the server row holds a higher version.
    ''' </summary>
    Public Sub DeleteDatabaseEntry(ByRef Connessione As SqlClient.SqlConnection)
        On Error GoTo ErrHandler
        Dim SelectQuery = "DELETE FROM FW97_RELEASE WHERE FW97_MACCHINA = @Macchina"
        Dim SelectCmd As New SqlClient.SqlCommand(SelectQuery, Connessione)
        SelectCmd.Parameters.AddWithValue("@Macchina", If(SaWorkstation, ""))
        SelectCmd.ExecuteNonQuery()
        Exit Sub
ErrHandler:
        ShowError(Err, "DeleteDatabaseEntry")
    End Sub

    ''' <summary>
    ''' The server version is taken from the first row flagged FW97_FLGTIPO = 1 that the query
    ''' returns. With no such row the result is "00.00.00", and with no connection it is "".
    ''' </summary>
    Public Function GetServerVersion(ByRef Connessione As SqlClient.SqlConnection) As String
        On Error GoTo ErrHandler
        If Connessione Is Nothing Then
            GetServerVersion = ""
            Exit Function
        End If

        Dim SelectQuery = "SELECT * FROM FW97_RELEASE WHERE FW97_FLGTIPO = 1"
        Dim SelectCmd As New SqlClient.SqlCommand(SelectQuery, Connessione)
        Dim RDR As SqlClient.SqlDataReader = SelectCmd.ExecuteReader

        If Not RDR.Read Then
            GetServerVersion = "00.00.00"
        Else
            GetServerVersion = RDR("FW97_VERSIONE")
        End If
        RDR.Close()
        Exit Function
ErrHandler:
        ShowError(Err, "IsUpgradable")
    End Function

    ''' <summary>
    ''' Shows the error number, the description and the procedure name passed in, then clears Err.
    ''' Most methods here send their On Error handler to it and then leave. A function that failed
    ''' therefore returns its default value (Nothing, 0 or False) after the message.
    ''' </summary>
    Public Sub ShowError(ByRef Errore As ErrObject, ByRef Procedura As String)
        ' -----------------------------------------------------------------------------------
        '
        ' Descrizione     : In questo modulo riunisco gli eventi piu' utilizzati
        '                   per gestire gli errori e richieste di manutenzione
        '                   come l'accesso agli archivi di sistema
        '
        ' Note            : Teoricamente [ShowError] deve servire solo per il team Gamma Enterprise V2 e'
        '                   stata mantenuta solo per non far modificare tutte le dll in cui viene
        '                   ancora utilizzata.
        '
        ' -----------------------------------------------------------------------------------
        MsgBox("Errore: " & Err.Number & " " & Err.Description & " " & Procedura, MsgBoxStyle.Critical, "Errore interno")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' A NULL value in the database becomes "" through the &amp; "" concatenation, while a missing
    ''' row gives "00.00.00".
    ''' </summary>
    Public Function ReadVersion(ByRef Workstation As String, ByRef Database As String, ByRef ADOConnection As SqlClient.SqlConnection) As String
        ' -----------------------------------------------------------------------------------
        '
        ' Descrizione     : Restituisce la versione del programma letta dalla
        '                   tabella FW95_Settings, in formato nn.nn.nn
        '
        ' -----------------------------------------------------------------------------------

        On Error Resume Next

        Dim sSQL As String
        Dim mCmd As SqlClient.SqlCommand
        Dim mRST As SqlClient.SqlDataReader

        sSQL = "SELECT FW95_VALORE FROM FW95_SETTINGS WHERE FW95_CODICE = 'Versione'"

        mCmd = New SqlClient.SqlCommand(sSQL, ADOConnection)
        mRST = mCmd.ExecuteReader

        If mRST.Read() Then
            ReadVersion = mRST("FW95_VALORE") & ""
        Else
            ReadVersion = "00.00.00"
        End If

        mRST.Close()
        mRST = Nothing

        ' Se c'è stato un errore ripuliamo la variabile "err" altrimenti chi
        ' richiama questa procedura o quelle chiamate da questa continuerà a
        ' vedere questo errore anche se non è successo nulla
        Err.Clear()

    End Function

    ''' <summary>
    ''' Must run before the rest of the module is used, because it derives every base directory from
    ''' the executable's folder. The trailing backslash is removed so later concatenations such as
    ''' "\Script" do not double the separator.
    ''' </summary>
    Public Sub Main()
        On Error GoTo ErrHandler

        ApplicationPath = My.Application.Info.DirectoryPath

        If Right(ApplicationPath, 1) = "\" Then
            ApplicationPath = Left(ApplicationPath, Len(ApplicationPath) - 1)
        End If

        ' Finding the alternate edition's folder switches the labels, the backup names and
        ' GAMMA_SPRINT together.
        If Directory.Exists(ApplicationPath & "\Solradex Software\Gamma Sprint") Then
            GAMMA_SPRINT = True
            LabelApplicazione = "Gamma Sprint"
            LabelMsgboxApplicazione = "Gamma Sprint Setup"

            RelPathBackupFile = "\Backup\GAMMASPRINT"
            BackupFileVuoto = "GAMMASPRINT"
        End If

        strCurrentInstLocation = ApplicationPath

        CrystalDirectoryServer = strCurrentInstLocation & "\Windows\Crystal"

        ' SetupDirectory is built from LabelApplicazione, so it must come after the edition check
        ' above.
        SetupDirectory = strCurrentInstLocation & "\Solradex Software\" & LabelApplicazione

        ScriptDirectory = strCurrentInstLocation & "\Script"

        Exit Sub
ErrHandler:
        ' End stops the whole program after the message, so no later code runs with the
        ' directories unset.
        ShowError(Err, "Sub Main")
        End
    End Sub

    ''' <summary>
    ''' Creates the uninstall entry named after LabelApplicazione under HKEY_LOCAL_MACHINE and fills
    ''' in its values. DestinationDirectory must already be set, because the icon, the uninstall
    ''' command and the install location are all built from it.
    ''' </summary>
    Public Sub RegisterApplication()
        On Error GoTo ErrHandler
        Dim iKeyId As Integer
        Dim KeyPath As String
        Dim KeyName As String
        KeyPath = "HKEY_LOCAL_MACHINE"
        ' The standard Uninstall path, whose subkeys Windows lists as installed programs.
        KeyName = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione
        iKeyId = CreateKeyPath(KeyPath, KeyName)
        KeyName = "DisplayName"
        KeyPath = "SolraDex " & LabelApplicazione
        SetKeyValue(iKeyId, KeyName, KeyPath)
        KeyName = "DisplayIcon"
        KeyPath = DestinationDirectory & "\Framework\exe\Startup.exe, -1"
        SetKeyValue(iKeyId, KeyName, KeyPath)
        KeyName = "UninstallString"
        ' The uninstall command runs the setup executable with -u followed by the install
        ' directory.
        KeyPath = DestinationDirectory & "\Framework\exe\" & LabelApplicazione & _
                  " Setup.exe -u " & DestinationDirectory
        SetKeyValue(iKeyId, KeyName, KeyPath)
        KeyName = "DisplayVersion"
        ' Each part is padded to two digits: version 3.5.x.14 gives "03.05.14". Right keeps the
        ' last two characters, so a part of 100 or more loses its leading digits, 123 becoming
        ' "23". The third part is Revision, not Build.
        KeyPath = Right("00" & My.Application.Info.Version.Major, 2) & "." & _
                  Right("00" & My.Application.Info.Version.Minor, 2) & "." & _
                  Right("00" & My.Application.Info.Version.Revision, 2)
        SetKeyValue(iKeyId, KeyName, KeyPath)
        KeyName = "InstallDate"
        ' Today() is turned into text in the current culture's date format when it is assigned to
        ' the String.
        KeyPath = Today()
        SetKeyValue(iKeyId, KeyName, KeyPath)
        KeyName = "InstallLocation"
        SetKeyValue(iKeyId, KeyName, DestinationDirectory)

        RegCloseKey(iKeyId)
        Exit Sub
ErrHandler:
        KeyName = "RegisterApplication"
        ShowError(Err, KeyName)
    End Sub

    ''' <summary>
    ''' Deletes the subkey that RegisterApplication created, found by the same LabelApplicazione.
    ''' The label must therefore match the one in effect at install time.
    ''' </summary>
    Public Sub UnregisterApplication()
        On Error GoTo ErrHandler
        Dim iKeyId As Integer
        Dim KeyPath As String
        Dim KeyName As String
        KeyPath = "HKEY_LOCAL_MACHINE"
        KeyName = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall"
        iKeyId = CreateKeyPath(KeyPath, KeyName)
        RegDeleteKey(iKeyId, "SolraDex " & LabelApplicazione)
        Exit Sub
ErrHandler:
        KeyName = "UnregisterApplication"
        ShowError(Err, KeyName)
    End Sub

    ''' <summary>
    ''' Copies a subtree from HKEY_CLASSES_ROOT to HKEY_LOCAL_MACHINE, visiting subkeys by index.
    ''' For each subkey it copies only the default value, creates the matching destination key and
    ''' then recurses into it. A source subkey "InprocServer32" becomes
    ''' "&lt;dest&gt;\InprocServer32" with the same default value. Enumeration ends when RegEnumKey
    ''' returns nonzero past the last index.
    ''' </summary>
    Public Sub CopyRegistryKey(ByRef SourceRegistryPath As String, ByRef DestinationRegistryPath As String)
        Dim EnumKeyIdx, EnumKeyLen As Short
        EnumKeyIdx = 0
        Dim SubKey As String = Space(255)
        Dim KeyContent As String
        Dim SubKeyId As Integer
        Dim SourceKeyId, DestinationKeyId As Integer
        Dim KeyPath As String
        KeyPath = "HKEY_CLASSES_ROOT"
        SourceKeyId = CreateKeyPath(KeyPath, SourceRegistryPath)
        While RegEnumKey(SourceKeyId, EnumKeyIdx, SubKey, 255) = 0
            ' RegEnumKey writes a null-terminated name into the space-filled buffer, and the text
            ' before the null is the key name. The buffer is refilled with spaces before the next
            ' index.
            SubKey = Left(SubKey, InStr(SubKey, vbNullChar, CompareMethod.Text) - 1)

            'Apre le chiave del registro
            If RegOpenKey(SourceKeyId, SubKey, SubKeyId) = 0 Then
                'Estrae il valore della chiave nella sorgente
                KeyContent = Space(255)
                ' At most 255 bytes are read. The first null marks the end of the text, and when
                ' there is none the whole buffer is kept.
                RegQueryValueEx(SubKeyId, "", 0, 1, KeyContent, 255)
                If InStr(KeyContent, vbNullChar, CompareMethod.Text) <> 0 Then
                    KeyContent = Left(KeyContent, InStr(KeyContent, vbNullChar, CompareMethod.Text) - 1)
                End If
                'Imposta la chiave nella destinazione
                DestinationKeyId = CreateKeyPath("HKEY_LOCAL_MACHINE", DestinationRegistryPath & "\" & SubKey)
                SetKeyValue(DestinationKeyId, "", KeyContent)
                'Chiude la chiave del registro
                RegCloseKey(SubKeyId)
                ' The recursive call reopens the child from its full path, so depth follows the
                ' depth of the source tree.
                CopyRegistryKey(SourceRegistryPath & "\" & SubKey, DestinationRegistryPath & "\" & SubKey)
            End If
            EnumKeyIdx += 1
            SubKey = Space(255)
        End While
    End Sub

    ''' <summary>
    ''' Opens KeyPath one level at a time from the root named by FirstLevelKey, creating any missing
    ''' level, and returns the handle of the deepest key. For "HKEY_LOCAL_MACHINE\Software\X", the
    ''' root word (18 characters) is skipped and moves CharacterIdx to 20. "Software" then moves it
    ''' to 29 and "X" to 31, and the empty remainder ends the loop. A root other than the two listed
    ''' returns 0.
    ''' </summary>
    Private Function CreateKeyPath(ByRef FirstLevelKey As String, ByRef KeyPath As String) As Integer
        On Error GoTo ErrHandler

        Dim CurrentWord As String
        Dim CharacterIdx As Short
        Dim OpenKey As Integer
        Dim OpenKeyHandle As Integer
        CharacterIdx = 1
        Select Case FirstLevelKey
            Case "HKEY_LOCAL_MACHINE"
                OpenKey = HKEY_LOCAL_MACHINE
            Case "HKEY_CLASSES_ROOT"
                OpenKey = HKEY_CLASSES_ROOT
            Case Else
                Exit Function
        End Select

        CurrentWord = GetFirstKey(Mid(KeyPath, CharacterIdx))

        Do
            CharacterIdx = CharacterIdx + Len(CurrentWord) + 1
            If CurrentWord <> FirstLevelKey Then
                ' ERROR_FILE_NOT_FOUND (2) means the level does not exist yet, so it is created.
                ' Any other error stops the walk, and the handle reached so far is returned.
                Select Case RegOpenKey(OpenKey, CurrentWord, OpenKeyHandle)
                    Case ERROR_FILE_NOT_FOUND
                        OpenKey = CreateKey(OpenKey, CurrentWord)
                    Case S_OK
                        OpenKey = OpenKeyHandle
                    Case Else
                        MsgBox("Si è verificato un errore nell'apertura delle chiave del registro", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                        Exit Do
                End Select
            End If
            CurrentWord = GetFirstKey(Mid(KeyPath, CharacterIdx))
        Loop While CurrentWord <> ""
        Return OpenKey

ErrHandler:
        CreateKeyPath = 0
        ShowError(Err, "CreatePath")
    End Function

    ''' <summary>
    ''' Same segment scan as GetFirstDir, but a single leading backslash is dropped first, so
    ''' "\Software\X" gives "Software". Because KeyPath is ByRef, a variable passed in also loses
    ''' that backslash. An empty string gives "", which is how CreateKeyPath detects the end of the
    ''' path.
    ''' </summary>
    Public Function GetFirstKey(ByRef KeyPath) As String
        On Error GoTo ErrHandler
        Dim CharCount As Short
        If IsNothing(KeyPath) Then
            GetFirstKey = ""
        End If
        If Left(KeyPath, 1) = "\" Then
            KeyPath = Mid(KeyPath, 2, Len(KeyPath) - 1)
        End If
        'Windows Network Path (\\Server\Path)
        If Left(KeyPath, 2) = "\\" Then
            CharCount = 3
            While Mid(KeyPath, CharCount, 1) <> "\"
                CharCount += 1
            End While
            CharCount += 1
            While Mid(KeyPath, CharCount, 1) <> "\"
                CharCount += 1
            End While
            GetFirstKey = Left(KeyPath, CharCount - 1)
            Exit Function
        End If
        CharCount = 2
        While Mid(KeyPath, CharCount, 1) <> "\" And Len(KeyPath) + 1 > CharCount
            CharCount += 1
        End While
        GetFirstKey = Left(KeyPath, CharCount - 1)
        Exit Function
ErrHandler:
        ShowError(Err, "GetFirstKey")
    End Function

    ''' <summary>
    ''' Returns the handle written by RegCreateKey, which creates the subkey or opens it if it
    ''' already exists.
    ''' </summary>
    Private Function CreateKey(ByRef ExistingKeyHandle As Integer, ByRef SubKey As String) As Integer
        On Error GoTo ErrHandler
        Dim KeyHandle As Integer
        Dim RetValue As Integer
        RetValue = RegCreateKey(ExistingKeyHandle, SubKey, KeyHandle)
        Return KeyHandle
ErrHandler:
        ShowError(Err, "CreateKey")
    End Function

    ''' <summary>
    ''' Writes Value as a string value (type 1) under Name. An empty Name targets the key's default
    ''' value. The byte count is Len(Value), the ANSI character count without a terminating null.
    ''' </summary>
    Private Sub SetKeyValue(ByRef OpenKey As Integer, ByRef Name As String, ByRef Value As String)
        Dim RetValue As Integer
        On Error GoTo ErrHandler
        RetValue = RegSetValueEx(OpenKey, Name, 0, 1, Value, Len(Value))
        Exit Sub
ErrHandler:
        ShowError(Err, "SetKeyValue")
    End Sub

    ''' <summary>
    ''' Places a shortcut named strLinkName.lnk, pointing at strLinkPath, on the all-users desktop
    ''' and another in the all-users Programs menu, both with a normal window. GetSpecialFolder
    ''' returns the folders without a trailing backslash, which is why "\" is added here.
    ''' </summary>
    Public Sub CreateShellLink(ByVal strLinkPath As String, ByVal strGroupName As String, ByVal strLinkArguments As String, ByVal strLinkName As String, ByVal fPrivate As Boolean, ByRef sParent As String, Optional ByVal fLog As Boolean = True)
        Dim ShellLink As New cShellLink
        Call ShellLink.CreateLink("", GetSpecialFolder(SHFolder.fldrCommonDeskTopDir) & "\" & strLinkName & ".lnk", strLinkPath, "", "", 0, 0, cShellLink.SHOW.Normal)
        Call ShellLink.CreateLink("", GetSpecialFolder(SHFolder.fldrCommonPrograms) & "\" & strLinkName & ".lnk", strLinkPath, "", "", 0, 0, cShellLink.SHOW.Normal)
    End Sub

    ''' <summary>
    ''' Resolves a CSIDL folder to its path through a 255-character buffer and keeps the characters
    ''' before the first null. When either API call fails nothing is assigned, and the function
    ''' returns Nothing.
    ''' </summary>
    Public Function GetSpecialFolder(CSIDL As SHFolder) As String
        Dim r As Integer, sPath As String
        Dim pidl As ITEMIDLIST
        On Error GoTo ErrHandler
        'Obtiene el ID de la carpeta especial
        r = SHGetSpecialFolderLocation(0, CSIDL, pidl)
        If r = 0 Then
            'Si lo consigue lo rellena con espacios
            'y pide dicha ruta.
            sPath = Space$(255)
            r = SHGetPathFromIDList(pidl.mkid.cb, sPath)
            'Si solo devuelve la ruta hasta ese ID
            If r Then
                'Se elimina los espacios sobrantes
                Dim Temp As String = Left(sPath, Len(sPath))
                Temp = Temp & IIf(Right(Temp, 1) = "\", "", "\")
                sPath = ""
                Dim iChr As Short
                For iChr = 1 To 255
                    Dim chr As String
                    chr = Mid(Temp, iChr, 1)
                    If chr <> vbNullChar Then
                        sPath = sPath & chr
                    Else
                        Exit For
                    End If
                Next
                GetSpecialFolder = sPath
            End If
        End If
        Exit Function
ErrHandler:
        ShowError(Err, "GetSpecialFolder")
    End Function

    ''' <summary>
    ''' Trims the text, then removes one pair of double quotes only when it both starts and ends
    ''' with one. Quoted "C:\a b" with spaces around it becomes C:\a b, while a quote at only one
    ''' end is left in place.
    ''' </summary>
    Public Function strUnQuoteString(ByVal strQuotedString As String) As Object
        On Error GoTo strUnQuoteString_Error
        strQuotedString = Trim(strQuotedString)
        If Mid(strQuotedString, 1, 1) = gstrQUOTE Then
            If Right(strQuotedString, 1) = gstrQUOTE Then
                strQuotedString = Mid(strQuotedString, 2, Len(strQuotedString) - 2)
            End If
        End If
        strUnQuoteString = strQuotedString
        Exit Function
strUnQuoteString_Error:
        ShowError(Err, "strUnQuoteString")
    End Function

    ''' <summary>
    ''' Counts the files in TargetDirPath, and adds the counts of all subdirectories when Recursive
    ''' is True. Under On Error Resume Next, a folder that cannot be read adds nothing instead of
    ''' stopping the count. The total is held in a 16-bit value.
    ''' </summary>
    Public Function GetDirectoryFileCount(ByRef TargetDirPath As String, ByRef Recursive As Boolean) As Int16
        On Error Resume Next
        Dim FileCounter As Int16
        FileCounter = 0
        Dim FileDirectory As IO.DirectoryInfo
        FileDirectory = New IO.DirectoryInfo(TargetDirPath)
        If FileDirectory Is Nothing Then
            Exit Function
        End If
        Dim d As IO.DirectoryInfo
        FileCounter = FileDirectory.GetFiles.Length
        If Recursive Then
            For Each d In FileDirectory.GetDirectories()
                FileCounter += GetDirectoryFileCount(d.FullName, True)
            Next
        End If
        GetDirectoryFileCount = FileCounter
    End Function

    ''' <summary>
    ''' Nothing, DBNull and whitespace-only values all give ValIfNull, so NVL("  ", "N/D") returns
    ''' "N/D". Anything else comes back unchanged, including 0, because Trim(0) is "0": NVL(0, 1)
    ''' returns 0.
    ''' </summary>
    Public Function NVL(ByVal Valore, ByVal ValIfNull) As Object
        On Error GoTo ErrHandler

        If IsNothing(Valore) Or IsDBNull(Valore) Then
            NVL = ValIfNull

        ElseIf Trim(Valore) = "" Then
            NVL = ValIfNull
        Else
            NVL = Valore

        End If
        Exit Function

ErrHandler:
        MsgBox("NVL", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
        Err.Clear()
        Exit Function
    End Function

    ''' <summary>
    ''' Acts only when the control is not yet in System32. It then copies the three supporting
    ''' libraries and the control from the setup's runtime folder, overwriting any copies, and
    ''' registers the control in process. The error message names the source and destination of the
    ''' copy in progress.
    ''' </summary>
    Private Sub InstallZipOCX()
        Dim FileOrigine, FileDest As String
        On Error GoTo ErrHandler
        If Not Directory.Exists(WindowsDirectory()) Then
            MsgBox("Cartella di Windows '" & WindowsDirectory() & "' non riconosciuta.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub
        End If
        If Not File.Exists(WindowsDirectory() & "\System32\VBZip_Control.ocx") Then
            FileOrigine = SetupDirectory & "\Risorse\Runtime\Zipdll.dll"
            FileDest = WindowsDirectory() & "\System32\Zipdll.dll"
            File.Copy(FileOrigine, FileDest, True)
            FileDest = WindowsDirectory() & "\System32\Unzdll.dll"
            FileOrigine = SetupDirectory & "\\Risorse\Runtime\Unzdll.dll"
            File.Copy(FileOrigine, FileDest, True)
            FileDest = WindowsDirectory() & "\System32\Zipit.dll"
            FileOrigine = SetupDirectory & "\\Risorse\Runtime\Zipit.dll"
            File.Copy(FileOrigine, FileDest, True)
            FileDest = WindowsDirectory() & "\System32\VBZip_Control.ocx"
            FileOrigine = SetupDirectory & "\\Risorse\Runtime\VBZip_Control.ocx"
            File.Copy(FileOrigine, FileDest, True)
            RegisterActiveXComponent(WindowsDirectory() & "\System32\VBZip_Control.ocx", False)
        End If
        Exit Sub
ErrHandler:
        MsgBox("Errore: " & Err.Number & " - " & Err.Description & vbCrLf & " FileOrigine: " & FileOrigine & vbCrLf & " FileDest: " & FileDest & vbCrLf & " in InstallZipOCX", MsgBoxStyle.Critical, "Componenti non installati")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Adds a RunOnce value for the current user, so Windows starts this setup again with its
    ''' switch at the next logon. The command uses the executable's folder at the time of the call.
    ''' </summary>
    Private Sub RiavviaInstaller()
        'Chiamata solo da InstallDialogs.Install_Questions.Tasto_Avanti() quando si seleziona
        'di installare la versione di MSDE allegata al setup
        On Error GoTo ErrHandler
        Dim lpSecondKey As String
        Dim lpName As String
        Dim lpData As String
        Dim KeyId As Integer
        Dim RetValue As Integer
        lpSecondKey = "Software\Microsoft\Windows\CurrentVersion\Runonce"
        lpName = "Gamma Sprint Setup"
        lpData = My.Application.Info.DirectoryPath & "\Gamma Sprint Setup.exe -MSDE "
        RetValue = RegCreateKey(HKEY_CURRENT_USER, lpSecondKey, KeyId)
        RetValue = RegSetValueEx(KeyId, lpName, 0, 1, lpData, Len(lpData))
        RetValue = RegCloseKey(KeyId)
        Exit Sub

ErrHandler:
        ShowError(Err, "RiavviaInstaller")
    End Sub

    ''' <summary>
    ''' Removes the value RiavviaInstaller wrote, found by the same key and name, so the setup is
    ''' not started again.
    ''' </summary>
    Private Sub AnnullaRiavviaInstaller()
        'Chiamata solo da InstallDialogs.Install_MSDE.Tasto_Avanti() quando l'MSDE
        'allegato al setup è stato installato ed il server è partito corettamente
        On Error GoTo ErrHandler

        Dim lpSecondKey As String
        Dim lpName As String
        Dim RetValue As Integer
        Dim KeyId As Integer
        lpSecondKey = "Software\Microsoft\Windows\CurrentVersion\Runonce"
        lpName = "Gamma Sprint Setup"
        RetValue = RegOpenKey(HKEY_CURRENT_USER, lpSecondKey, KeyId)
        RetValue = RegDeleteValue(KeyId, lpName)
        RetValue = RegCloseKey(KeyId)

        Exit Sub
ErrHandler:
        ShowError(Err, "AnnullaRiavviaInstaller")
    End Sub

    ''' <summary>
    ''' Starts the command with Shell, which returns the process ID, then opens the process by that
    ''' ID. It polls every 10 ms and calls Application.DoEvents between polls so the form keeps
    ''' responding. It returns WAIT_OBJECT_0 (0) once the process has ended, or WAIT_FAILED (-1)
    ''' when the handle cannot be waited on.
    ''' </summary>
    Public Function ShelledAPP(ByVal ComandoShell As String) As Integer
        ' ---------------------------------------------------------------------
        ' Funzione : Questa funzione funziona come la Shell di VB ma attende
        '           il termine del processo senza bloccare l'applicativo.
        ' ---------------------------------------------------------------------
        ' Variabili e costanti locali
        ' ---------------------------------------------------------------------
        Dim intTaskID As Integer
        Dim lRes As Integer
        Dim hProcess As Integer
        On Error GoTo ErrHandler
        intTaskID = Shell(ComandoShell, AppWinStyle.NormalFocus, False, -1)
        hProcess = OpenProcess(STANDARD_RIGHTS_ALL, False, intTaskID)

        Do
            lRes = WaitForSingleObject(hProcess, 10)
            Select Case lRes
                Case WAIT_FAILED
                    Exit Do
                Case WAIT_OBJECT_0
                    Exit Do
                Case WAIT_TIMEOUT
                    Application.DoEvents()
            End Select
        Loop
        CloseHandle(hProcess)
        Application.DoEvents()
        Return lRes
ErrHandler:
        ShowError(Err, "ShelledAPP")
    End Function

    ''' <summary>
    ''' Registers a .NET assembly for COM with RegistrationServices. SetCodeBase records the file's
    ''' path, so COM clients load it from where it sits. Returns 0 on success and SELFREG_E_TYPELIB
    ''' for any exception.
    ''' </summary>
    Public Function DllRegisterServer(ByVal pfile As String) As Integer
        Try
            Dim assembly As Reflection.Assembly
            assembly = System.Reflection.Assembly.LoadFrom(pfile)

            Dim Regsrv As New RegistrationServices
            Regsrv.RegisterAssembly(assembly, AssemblyRegistrationFlags.SetCodeBase)

            assembly = Nothing
            Regsrv = Nothing
            Return 0
        Catch ex As Exception
            Return MDL_SETUP.SELFREG_E_TYPELIB
        End Try
    End Function

    ''' <summary>
    ''' Returns what UnregisterAssembly reports, or False when loading or unregistering throws.
    ''' </summary>
    Public Function DllUnregisterServer(ByVal pfile As String) As Boolean
        Try
            ' The assembly is loaded from its file path, as in DllRegisterServer, so it stays loaded
            ' in this AppDomain; the Executor domain is created and unloaded around the call.
            Dim executorDomain As AppDomain = AppDomain.CreateDomain("Executor")
            Dim asm As Reflection.Assembly = System.Reflection.Assembly.LoadFrom(pfile)

            Dim Regsrv As New RegistrationServices
            Dim ires As Boolean = Regsrv.UnregisterAssembly(asm)

            asm = Nothing
            Regsrv = Nothing
            AppDomain.Unload(executorDomain)
            Return ires
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Module-level versions of the VB Left and Right, which take precedence over them inside this
    ''' module. Right returns the whole string when it is shorter than c: Right("7", 2) is "7",
    ''' which is why callers prefix "00" before taking two characters.
    ''' </summary>
    Public Function Right(ByVal s As String, ByVal c As Short) As String
        If (s.Length >= c) Then
            Return s.Substring(s.Length - c, c)
        Else
            Return s
        End If
    End Function

    ''' <summary>
    ''' Clamps the count to the string length, so Left("ab", 5) is "ab". A Nothing string throws.
    ''' </summary>
    Public Function Left(ByVal s As String, ByVal c As Short) As String
        Return s.Substring(0, Math.Min(s.Length, CInt(c)))
    End Function

End Module
