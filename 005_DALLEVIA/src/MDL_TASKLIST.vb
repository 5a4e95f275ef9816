Imports System.Runtime.InteropServices

''' <summary>
''' Win32 declarations for listing processes, reading their module paths and file icons, and ending
''' them.
''' </summary>
Module MDL_TASKLIST

    '----- Process32First API Declaration -----
    Public Declare Function Process32First Lib "kernel32" (ByVal hSnapshot As Integer, ByRef lppe As PROCESSENTRY32) As Integer
    '----- Process32Next API Declaration -----
    Public Declare Function Process32Next Lib "kernel32" (ByVal hSnapshot As Integer, ByRef lppe As PROCESSENTRY32) As Integer
    '----- EnumProcessModules API Declarations Added -----
    Public Declare Function EnumProcesses Lib "psapi.dll" (ByRef lpidProcess As Integer, ByVal cb As Integer, ByRef cbNeeded As Integer) As Integer
    ''' <summary>
    ''' The API writes into the string's existing buffer, so pass a string already padded to at
    ''' least nSize characters.
    ''' </summary>
    Public Declare Function GetModuleFileNameExA Lib "psapi.dll" (ByVal hProcess As Integer, ByVal hModule As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef ModuleName As String, ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' Handles here are 32-bit Integers; lphModule receives the first element of an array whose
    ''' size in bytes is cb.
    ''' </summary>
    Public Declare Function EnumProcessModules Lib "psapi.dll" (ByVal hProcess As Integer, ByRef lphModule As Integer, ByVal cb As Integer, ByRef cbNeeded As Integer) As Integer
    '----- CreateToolhelp32Snapshot API Declarations -----
    Public Declare Function CreateToolhelp32Snapshot Lib "kernel32" (ByVal dwFlags As Integer, ByVal th32ProcessID As Integer) As Integer
    'retrieve icon
    Public Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfoA" (ByVal pszPath As String, ByVal dwAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbSizeFileInfo As Integer, ByVal uFlags As Integer) As Integer
    Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    '----- TerminateProcess API Declaration -----
    Public Declare Function TerminateProcess Lib "kernel32" (ByVal hProcess As Integer, ByVal uExitCode As Integer) As Integer

    Public Declare Function GetCurrentProcessId Lib "kernel32" () As Integer

    '----- Used By CreateToolhelp32Snapshot Function -----
    Public Const TH32CS_SNAPPROCESS As Integer = &H2
    '----- Various ProcessAPI Constants -----
    Public Const PROCESS_QUERY_INFORMATION As Short = (&H400)
    ''' <summary>
    ''' GetModuleFileNameEx needs both this right and PROCESS_QUERY_INFORMATION on the handle.
    ''' </summary>
    Public Const PROCESS_VM_READ As Short = &H10
    Public Const STANDARD_RIGHTS_REQUIRED As Integer = &HF0000
    Public Const SYNCHRONIZE As Integer = &H100000
    ''' <summary>
    ''' &amp;HF0000 Or &amp;H100000 Or &amp;HFFF gives &amp;H1F0FFF.
    ''' </summary>
    Public Const PROCESS_ALL_ACCESS As Integer = (STANDARD_RIGHTS_REQUIRED Or SYNCHRONIZE Or &HFFF)
    Public Const hNull As Short = 0

    Public Structure Guid
        Public Data1 As Int32
        Public Data2 As Int16
        Public Data3 As Int16
        ''' <summary>
        ''' Upper bound 7 means eight bytes; the array is Nothing until Initialize runs.
        ''' </summary>
        <VBFixedArray(7)> Public Data4() As Byte

        'Use an Initialize method to properly initialize the array
        Public Sub Initialize()
            ReDim Data4(7)
        End Sub
    End Structure
    '============================

    '----- Used By GetProcessImageByProcessID Function -----
    Public Enum EGetIconTypeConstants
        egitSmallIcon = 1
        egitLargeIcon = 2
    End Enum

    Public Enum EShellGetFileInfoConstants
        SHGFI_ICON = &H100 ' get icon 
        SHGFI_DISPLAYNAME = &H200 ' get display name 
        SHGFI_TYPENAME = &H400 ' get type name 
        SHGFI_ATTRIBUTES = &H800 ' get attributes 
        SHGFI_ICONLOCATION = &H1000 ' get icon location 
        SHGFI_EXETYPE = &H2000 ' return exe type 
        SHGFI_SYSICONINDEX = &H4000 ' get system icon index 
        SHGFI_LINKOVERLAY = &H8000 ' put a link overlay on icon 
        SHGFI_SELECTED = &H10000 ' show icon in selected state 
        SHGFI_ATTR_SPECIFIED = &H20000 ' get only specified attributes 
        ''' <summary>
        ''' Zero adds nothing when combined with Or; a large icon is returned whenever
        ''' SHGFI_SMALLICON is absent.
        ''' </summary>
        SHGFI_LARGEICON = &H0 ' get large icon 
        SHGFI_SMALLICON = &H1 ' get small icon 
        SHGFI_OPENICON = &H2 ' get open icon 
        SHGFI_SHELLICONSIZE = &H4 ' get shell size icon 
        SHGFI_PIDL = &H8 ' pszPath is a pidl 
        SHGFI_USEFILEATTRIBUTES = &H10 ' use passed dwFileAttribute 
    End Enum

    '----- This is used with the EnumProcessModulesAPI Function -----
    Public Structure OSVERSIONINFO
        ''' <summary>
        ''' Must hold the structure's size before the structure is passed to the API.
        ''' </summary>
        Public dwOSVersionInfoSize As Integer
        Public dwMajorVersion As Integer
        Public dwMinorVersion As Integer
        Public dwBuildNumber As Integer
        Public dwPlatformId As Integer
        <VBFixedString(128), MarshalAs(UnmanagedType.ByValArray, sizeconst:=128)> Public szCSDVersion() As Char
    End Structure
    '----- This is used with the EnumProcessInfo Function -----
    Public Structure PROCESSENTRY32
        ''' <summary>
        ''' Set to the structure size before Process32First: nine Integers (36 bytes) plus 260
        ''' characters gives 296 bytes with one-byte characters.
        ''' </summary>
        Public dwSize As Integer
        Public cntUsage As Integer
        Public th32ProcessID As Integer
        Public th32DefaultHeapID As Integer
        Public th32ModuleID As Integer
        Public cntThreads As Integer
        Public th32ParentProcessID As Integer
        Public pcPriClassBase As Integer
        Public dwFlags As Integer
        <VBFixedString(260), MarshalAs(UnmanagedType.ByValArray, sizeconst:=260)> Public szExeFile() As Char
    End Structure
    '----- PictDesc Structure Used By OleCreatePictureIndirect -----
    Public Structure PictDesc
        Public cbSizeofStruct As Integer
        Public picType As Integer
        Public hImage As Integer
        Public xExt As Integer
        Public yExt As Integer
    End Structure
    '------ SHFILEINFO -----
    Public Structure SHFILEINFO
        Public hIcon As Integer ' used to hold the handle to the icon
        Public iIcon As Integer ' the icon index 
        Public dwAttributes As Integer
        ''' <summary>
        ''' 4 + 4 + 4 + 260 + 80 = 352 bytes, the size to pass as cbSizeFileInfo.
        ''' </summary>
        <VBFixedString(260), MarshalAs(UnmanagedType.ByValArray, sizeconst:=260)> Public szDisplayName() As Char 'szDisplayName
        <VBFixedString(80), MarshalAs(UnmanagedType.ByValArray, sizeconst:=80)> Public szTypeName() As Char
    End Structure

    ''' <summary>
    ''' Removes only the last character, so s must end in exactly one terminator; an empty s gives a
    ''' length of -1.
    ''' </summary>
    Function StrZToStr(ByRef s As String) As String
        StrZToStr = MDL_SETUP.Left(s, Len(s) - 1)
    End Function
    '=================================================
End Module
