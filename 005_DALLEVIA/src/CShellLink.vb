' Wraps the Windows shell link COM object to write and read .lnk shortcut files through its ANSI
' IShellLinkA interface and its IPersistFile interface. The constructor creates one link object
' that every later call reuses. CreateLink fills that object's fields and saves them to a path.
' GetLinkInfo loads a file and copies each field into private members, which the read-only
' properties expose. Hotkeys are packed into a Short with the modifier in the high byte and the
' key in the low byte, and MakeHotKey and GetHotKeyInfo convert in both directions.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports System.Text

Public Class cShellLink

    ''' <summary>
    ''' Four fields shaped like a GUID, used only as the out parameter of IPersistFile.GetClassID.
    ''' </summary>
    Public Class CLSID
        Public Data1 As Integer
        Public Data2 As Short
        Public Data3 As Short
        Public Data4(8) As Byte
    End Class

    ''' <summary>
    ''' COM binds these interfaces by vtable slot, so the methods must keep their declared order and
    ''' signatures; IPersistFile lets the same link object load from and save to a file path.
    ''' </summary>
    <ComImport()>
    <Guid("0000010b-0000-0000-C000-000000000046")>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Private Interface IPersistFile
        Sub GetClassID(ByRef pClassID As CLSID)
        Sub IsDirty()
        Sub Load(<MarshalAs(UnmanagedType.BStr)> pszFileName As String, dwMode As Integer)
        Sub Save(<MarshalAs(UnmanagedType.BStr)> pszFileName As String, fRemember As Integer)
        Sub SaveCompleted(<MarshalAs(UnmanagedType.BStr)> pszFileName As String)
        Sub GetCurFile(<Out> <MarshalAs(UnmanagedType.BStr)> ByRef ppszFileName As String)
    End Interface

    ''' <summary>
    ''' Native layout of the ANSI find-data record filled by GetPath; each FILETIME is held as one
    ''' 8-byte Long, and the field order must not change.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, charset:=CharSet.Ansi)>
    Structure WIN32_FIND_DATAA
        Dim dwFileAttributes As Integer
        Dim ftCreationTime As Long
        Dim ftLastAccessTime As Long
        Dim ftLastWriteTime As Long
        Dim nFileSizeHigh As Integer
        Dim nFileSizeLow As Integer
        Dim dwReserved0 As Integer
        Dim dwReserved1 As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> Dim cFileName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=14)> Dim cAlternate As String
    End Structure

    ''' <summary>
    ''' Text goes out as LPStr, and each getter writes into a caller-supplied StringBuilder whose
    ''' capacity is passed as cch.
    ''' </summary>
    <ComImport()>
    <Guid("000214EE-0000-0000-C000-000000000046")>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Private Interface IShellLinkA
        Sub GetPath(<Out> <MarshalAs(UnmanagedType.LPStr)> pszFile As StringBuilder, cch As Integer, ByRef pfd As WIN32_FIND_DATAA, fFlags As Integer)
        Sub GetIDList(ByRef ppidl As Integer)
        Sub SetIDList(pidl As Integer)
        Sub GetDescription(<Out> <MarshalAs(UnmanagedType.LPStr)> pszName As StringBuilder, cch As Integer)
        Sub SetDescription(<MarshalAs(UnmanagedType.LPStr)> pszName As String)
        Sub GetWorkingDirectory(<Out> <MarshalAs(UnmanagedType.LPStr)> pszDir As StringBuilder, cch As Integer)
        Sub SetWorkingDirectory(<MarshalAs(UnmanagedType.LPStr)> pszDir As String)
        Sub GetArguments(<Out> <MarshalAs(UnmanagedType.LPStr)> pszArgs As StringBuilder, cch As Integer)
        Sub SetArguments(<MarshalAs(UnmanagedType.LPStr)> pszArgs As String)
        Sub GetHotkey(ByRef pwHotkey As Short)
        Sub SetHotkey(wHotkey As Short)
        Sub GetShowCmd(ByRef piShowCmd As Integer)
        Sub SetShowCmd(iShowCmd As Integer)
        Sub GetIconLocation(<Out> <MarshalAs(UnmanagedType.LPStr)> pszIconPath As StringBuilder, cch As Integer, ByRef piIcon As Integer)
        Sub SetIconLocation(<MarshalAs(UnmanagedType.LPStr)> pszIconPath As String, iIcon As Integer)
        Sub SetRelativePath(<MarshalAs(UnmanagedType.LPStr)> pszPathRel As String, dwReserved As Integer)
        Sub Resolve(hwnd As IntPtr, fFlags As Integer)
        Sub SetPath(<MarshalAs(UnmanagedType.LPStr)> pszFile As String)
    End Interface

#Region "Enums"
    ' Shortcut Key Modifiers
    Enum MODIFIER
        NONE = &H0
        [SHIFT] = &H1
        CTRL = &H2
        [ALT] = &H4
        EXT = &H8
    End Enum

    ' Show Command
    Enum SHOW
        Maximized = &H3
        Normal = &H1
        Minimized = &H7
    End Enum
#End Region

#Region "Private Declares"
    ''' <summary>
    ''' Frees the item id list that SHGetSpecialFolderLocation allocates.
    ''' </summary>
    Private Declare Sub CoTaskMemFree Lib "ole32" (ByVal hMem As Integer)
    Private Declare Function SHGetPathFromIDList Lib "Shell32" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal szPath As System.Text.StringBuilder) As Integer
    Private Declare Function SHGetSpecialFolderLocation Lib "Shell32" (ByVal hwndOwner As IntPtr, ByVal nFolder As Integer, ByRef ppidl As Integer) As Integer
    Private Const MAX_PATH As Integer = 260
#End Region

#Region "Class Member variables"
    ''' <summary>
    ''' Single shell link object created in New; CreateLink and GetLinkInfo both act on it, so a
    ''' load replaces whatever an earlier CreateLink set.
    ''' </summary>
    Private link As IShellLinkA

    ''' <summary>
    ''' These buffers are filled only by GetLinkInfo and stay Nothing until it succeeds, so the
    ''' string properties must not be read before that.
    ''' </summary>
    Private m_sExeName As StringBuilder
    Private m_sExeArgs As StringBuilder
    Private m_sWorkDir As StringBuilder
    Private m_sDesc As StringBuilder
    Private m_sIconFile As StringBuilder
    Private m_lIconIdx As Integer
    Private m_lShowCmd As Integer
    Private m_iHotKey As Short
#End Region

    Public Sub New()
        ' Creates the shell link coclass from its CLSID and casts it to IShellLinkA, which queries
        ' the object for that interface.
        Dim linkType As Type = Type.GetTypeFromCLSID(New System.Guid("00021401-0000-0000-C000-000000000046"))
        link = CType(Activator.CreateInstance(linkType), IShellLinkA)
    End Sub

#Region "Class properties"

    Public ReadOnly Property ExeName As String
        Get
            Return m_sExeName.ToString
        End Get
    End Property

    Public ReadOnly Property ExeArgs As String
        Get
            Return m_sExeArgs.ToString
        End Get
    End Property

    Public ReadOnly Property WorkingDir As String
        Get
            Return m_sWorkDir.ToString
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return m_sDesc.ToString
        End Get
    End Property

    Public ReadOnly Property IconFile As String
        Get
            Return m_sIconFile.ToString
        End Get
    End Property

    Public ReadOnly Property IconIndex As Integer
        Get
            Return m_lIconIdx
        End Get
    End Property

    Public ReadOnly Property ShowCommand As Integer
        Get
            Return m_lShowCmd
        End Get
    End Property
#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Splits the packed hotkey: for &amp;H241, bModifier is 2 (CTRL) and bKey is &amp;H41.
    ''' </summary>
    Public Sub GetHotKeyInfo(ByRef bModifier As Byte, ByRef bKey As Byte)
        ' Used to get the ModKey/Key information from the Hotkey integer
        bModifier = CByte(m_iHotKey >> 8)
        bKey = CByte(m_iHotKey And 255)
    End Sub

    ''' <summary>
    ''' Inverse of GetHotKeyInfo: CTRL with key 65 gives (2 &lt;&lt; 8) Or 65 = 577, which is
    ''' &amp;H241.
    ''' </summary>
    Public Function MakeHotKey(ByVal eKeyMod As MODIFIER, ByVal bKey As System.Byte) As Short
        ' Adds the Modifier Key and Key to make a hotkey
        Return CShort((CInt(eKeyMod) << 8) Or bKey)
    End Function

    ''' <summary>
    ''' Returns Nothing when the folder id cannot be located or has no file-system path.
    ''' </summary>
    Public Function GetSystemFolderPath(ByVal hwnd As IntPtr, ByVal Id As Integer) As String
        ' Returns the folder path from the retrieved pidl
        Dim sPath As StringBuilder
        Dim pidl As Integer

        sPath = New StringBuilder(MAX_PATH)
        If SHGetSpecialFolderLocation(hwnd, Id, pidl) = 0 Then
            If SHGetPathFromIDList(pidl, sPath) <> 0 Then
                GetSystemFolderPath = sPath.ToString
            End If
            ' Freed only after a successful lookup, because only then does pidl hold an allocated
            ' list.
            CoTaskMemFree(pidl)
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the shortcut has been saved. An empty link or exe path, or any COM
    ''' exception, leaves the default False because the Catch swallows the error. IconIdx and
    ''' iHotKey default to 0, and the icon is taken from the target exe.
    ''' </summary>
    Public Function CreateLink(ByRef sLinkDesc As String,
                 ByRef sLinkFile As String,
                 ByRef sExeFile As String,
                 ByRef sWorkDir As String,
                 ByRef sExeArgs As String,
        Optional ByVal IconIdx As Integer = Nothing,
        Optional ByVal iHotKey As Short = Nothing,
        Optional ByVal eShow As SHOW = SHOW.Minimized) As Boolean

        ' Create a new Linkfile from scratch...can't really 
        ' use a template as the iLinks might not be free for 
        ' saving as.
        Try
            If sLinkFile.Length = 0 Or sExeFile.Length = 0 Then Exit Try
            Dim IPF As IPersistFile
            ' The cast queries the same COM object for IPersistFile, so Save writes the fields set
            ' just below.
            IPF = CType(link, IPersistFile)
            With link
                .SetPath(sExeFile)
                .SetIconLocation(sExeFile, IconIdx)
                .SetShowCmd(eShow)
                .SetHotkey(iHotKey)
                .SetWorkingDirectory(sWorkDir)
                .SetArguments(sExeArgs)
                .SetDescription(sLinkDesc)
            End With
            ' may need to remove Hwnd from Resolve method if we get errors
            link.Resolve(IntPtr.Zero, 0 Or &H4)
            ' Save must come after every setter, otherwise the file would not contain their
            ' values.
            IPF.Save(sLinkFile, False)
            CreateLink = True
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the file exists and every getter succeeds. An exception partway
    ''' through leaves the members already written updated and the rest at their earlier values.
    ''' </summary>
    Public Function GetLinkInfo(ByVal sLinkFile As String) As Boolean
        ' Retrieve the shortcut info and store it in the member variables
        ' There's no reset for each member so that would be up to you if
        ' you want to add one.
        Dim wfd As WIN32_FIND_DATAA
        Try
            If sLinkFile.Length = 0 Then Exit Try
            If System.IO.File.Exists(sLinkFile) Then
                Dim IPF As IPersistFile
                IPF = CType(link, IPersistFile)
                ' Loading replaces the link object's state with the file's contents before the
                ' getters run.
                IPF.Load(sLinkFile, 0)
                With link
                    ' Each buffer is recreated with MAX_PATH capacity because the getter writes up
                    ' to cch characters into it; wfd receives find data that is then discarded.
                    m_sExeName = New StringBuilder(MAX_PATH)
                    .GetPath(m_sExeName, MAX_PATH, wfd, 2)
                    m_sWorkDir = New StringBuilder(MAX_PATH)
                    .GetWorkingDirectory(m_sWorkDir, MAX_PATH)
                    m_sExeArgs = New StringBuilder(MAX_PATH)
                    .GetArguments(m_sExeArgs, MAX_PATH)
                    m_sDesc = New StringBuilder(MAX_PATH)
                    .GetDescription(m_sDesc, MAX_PATH)
                    .GetHotkey(m_iHotKey)
                    m_sIconFile = New StringBuilder(MAX_PATH)
                    .GetIconLocation(m_sIconFile, MAX_PATH, m_lIconIdx)
                    .GetShowCmd(m_lShowCmd)
                End With
                GetLinkInfo = True
            End If
        Catch
        End Try
    End Function

#End Region

End Class
