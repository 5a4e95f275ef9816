' Declares the fields of a Windows Forms setup dialog: its controls, the current setup panel, a
' SQL Server connection and script table, flags and version bounds used for requirement checks,
' and ANSI Win32 imports for choosing a folder and reading the Windows directory.
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Ionic.Zip
Imports System.Drawing.Drawing2D
Imports System.Security
Imports System.Security.Permissions
Imports System.Security.Principal

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets these controls' events be handled with Handles clauses in the rest of the
    ''' partial class.
    ''' </summary>
    Friend WithEvents Banner As System.Windows.Forms.PictureBox
    Friend WithEvents Lbl_Commento As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    Dim Gstr_IniFileName As String
    'Variabile globale per contenere lo stato del setup
    Public PannelloCorrente As tsEnumPannelli

    Private Engine As CLS_ENGINE
    Private RstScript As DataTable
    Private CurrentDBConnection As SqlConnection
    Private PrimaVolta As Boolean
    Private IsOSserver As Boolean

    ''' <summary>
    ''' Shadows hides any inherited member named FormScaricato, so handlers bind to this event.
    ''' </summary>
    Public Shadows Event FormScaricato As FormScaricatoEventHandler

    Private AlmenoUnDBAggiornato As Boolean
    Private SqlEngineInstalled As Boolean
    Private MSDEdirectory As String

    Private tsExeNames As List(Of String)

    Private ProcResult As Short
    Private openProcNumber As Short
    Private IsReqMinVer As Boolean
    Private IsMajorVer As Boolean
    Private IsValidPath As Boolean
    Private IsValidProduct As Boolean
    Private IsValidSystem As Boolean
    Private IsCloseTask As Boolean
    Private UtenteIsAdmin As Boolean

    Public strUtente As String

    Private IsValidReq As Boolean

    Private versioneFiscale As String
    Private checkVersioneMin As String
    Private checkVersioneMax As String
    Private checkBuildMin As String
    Private checkBuildMax As String
    Private checkVersioneFiscaleMin As String
    Private checkVersioneFiscaleMax As String

    Private MIN_REQ As String

    Private Version As String

    ''' <summary>
    ''' This is the BROWSEINFO flag that limits SHBrowseForFolder to file-system directories.
    ''' </summary>
    Const BIF_RETURNONLYFSDIRS As Short = &H1S

    ''' <summary>
    ''' The "A" aliases call the ANSI entry points, so VB strings are marshalled as ANSI.
    ''' </summary>
    Private Declare Function SHBrowseForFolder Lib "shell32.dll" Alias "SHBrowseForFolderA" (ByRef lpBrowseInfo As BROWSEINFO) As Integer
    ''' <summary>
    ''' The API writes the path into pszPath, so the caller must pass a string already sized large
    ''' enough to hold it.
    ''' </summary>
    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    ''' <summary>
    ''' Fills lpBuffer with up to nSize characters and returns the length written.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

End Class
