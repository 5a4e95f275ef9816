' Holds one shared SQL Server connection for the setup and helpers that open, test and close it.
' OpenConnection builds the connection string from SaWorkstation, SaLogin and SaPassword,
' optionally with a database, and stores the open connection in Gcon_Connect. Callers pair it with
' CloseConnection, which the test functions and GetDefaultDataPath do themselves. IsTMSdatabase
' instead opens and closes its own connection.
Option Compare Text

Imports System.Data.SqlClient
Imports System.IO


Module MDLFW_CONNECTION
    ''' <summary>
    ''' Nothing means no connection is held; OpenConnection and CloseConnection are the only code
    ''' here that set it.
    ''' </summary>
    Public Gcon_Connect As SqlConnection


    ''' <summary>
    ''' With withErrorMessage False, failures are silent and only the return value reports them.
    ''' </summary>
    Public Function OpenConnection(ByVal withErrorMessage As Boolean, Optional ByVal vDatabase As String = "") As Boolean
        On Error GoTo err_open

        Dim MsgError As String
        Dim TypeMsgBox As MsgBoxStyle
        Dim IsMsg As Boolean

        ' A new connection is built only when none is held; an existing one is left as it is, and
        ' the function answers True for it.
        If Gcon_Connect Is Nothing Then
            Dim StrConnect As String

            StrConnect = GetStrConnection(vDatabase)

            If NVL(StrConnect, "") = "" Then
                TypeMsgBox = MsgBoxStyle.Critical
                MsgError = "Stringa di connessione non definita"
                IsMsg = True
                OpenConnection = False
            Else
                Gcon_Connect = New SqlConnection(StrConnect)

                Gcon_Connect.Open()
                OpenConnection = True
            End If
        Else
            OpenConnection = True
        End If

        If withErrorMessage And IsMsg Then
            MsgBox(MsgError, TypeMsgBox, "Avviso su connessione al server")
        End If

        Exit Function
err_open:
        OpenConnection = False
        ' Clearing the field after a failure lets the next call build a fresh connection instead
        ' of reusing a broken one.
        Gcon_Connect = Nothing
        If withErrorMessage Then
            MsgBox("Impossibile connettersi al server selezionato." & _
                   "Errore: Numero: " & Err.Number & _
                   " Descrizione: " & Err.Description, MsgBoxStyle.Critical, "Errore in fase di connessione al server SQL.")
        End If
        Err.Clear()
    End Function


    ''' <summary>
    ''' Opens and then always closes the shared connection, so Gcon_Connect is Nothing afterwards
    ''' whatever the result.
    ''' </summary>
    Public Function TestConnessione(ByVal withErrorMessage As Boolean) As Boolean
        TestConnessione = OpenConnection(withErrorMessage)

        CloseConnection()
    End Function

    ''' <summary>
    ''' Tests a specific database, but if a connection is already held it answers True without
    ''' opening one to vDatabase.
    ''' </summary>
    Public Function TestConnessioneDB(ByVal withErrorMessage As Boolean, ByVal vDatabase As String) As Boolean
        TestConnessioneDB = OpenConnection(withErrorMessage, vDatabase)

        CloseConnection()
    End Function


    ''' <summary>
    ''' Errors from Close are ignored, so the field is still reset.
    ''' </summary>
    Public Sub CloseConnection()
        On Error Resume Next
        If Not (Gcon_Connect Is Nothing) Then

            Gcon_Connect.Close()
            Gcon_Connect = Nothing

        End If
        Err.Clear()

    End Sub

    '----------------------------------------------------------------------------------------
    ' Funzione che viene richiamata dopo la GeneraScriptConfigurazione se non riesce a trovare
    ' la path di default per generare la cartellahhh dei dati e ritorna la path dove inserire le cartelle
    ' N.B. CI DEVONO ESSERE I PARAMETRI DI CONNESSIONE DI SISTEMA CORRETTI IN FW_PARAM.
    '----------------------------------------------------------------------------------------
    Public Function GetDefaultDataPath() As String
        ' Returns the folder that holds the master database file, taken from master..sysdatabases
        ' on the shared connection.
        On Error GoTo errore
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand
        Dim strSQL As String
        Dim DefaultDataPath As String

        ' When the connection cannot be opened, the function exits with Nothing rather than "".
        If OpenConnection(False) = False Then Exit Function
        strSQL = " SELECT FILENAME  "
        strSQL = strSQL + " FROM master..sysdatabases  "
        strSQL = strSQL + " WHERE name LIKE 'MASTER' "

        cmd = New SqlCommand(strSQL, Gcon_Connect)
        dr = cmd.ExecuteReader()
        DefaultDataPath = ""

        If dr.Read Then
            ' Takes everything before the last backslash. Example: "C:\Data\master.mdf" has its
            ' last backslash at 8, so Substring(0, 7) gives "C:\Data". A name with no backslash
            ' raises and returns "".
            DefaultDataPath = dr.Item("FILENAME").ToString.Substring(0, InStrRev(dr.Item("FILENAME").ToString, "\", -1, CompareMethod.Text) - 1)
        End If

        CloseConnection()
        Return DefaultDataPath
errore:
        CloseConnection()
        Return ""
    End Function

    ''' <summary>
    ''' SQL authentication string. Without vDatabase there is no Initial Catalog, so the login's
    ''' default database is used.
    ''' </summary>
    Private Function GetStrConnection(Optional ByVal vDatabase As String = "") As String

        If vDatabase = "" Then
            Return "Data Source=" + SaWorkstation + _
                                ";User ID=" & SaLogin & ";Password=" & SaPassword & ";"
        Else
            Return "Data Source=" + SaWorkstation + ";Initial Catalog=" & vDatabase & _
                                ";User ID=" & SaLogin & ";Password=" & SaPassword & ";"
        End If
    End Function

    ' non va qui .....
    Public Function IsTMSdatabase(ByVal vDatabase As String) As Boolean
        ' Opens a separate connection to vDatabase and checks sys.Tables for FW14_OBJSCRIPT,
        ' leaving the shared connection untouched.
        On Error GoTo errore
        ' apro la connesione per la query.
        Dim Conn As SqlConnection
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand
        Dim strSQL As String
        Dim StrConnect As String
        Dim bolReturn As Boolean

        StrConnect = GetStrConnection(vDatabase)
        Conn = New SqlConnection(StrConnect)
        Conn.Open()

        strSQL = " SELECT TOP 1 1  "
        strSQL = strSQL + "  FROM sys.Tables "
        strSQL = strSQL + " WHERE name = 'FW14_OBJSCRIPT' "

        cmd = New SqlCommand(strSQL, Conn)
        dr = cmd.ExecuteReader()

        ' Read returns True only when the query produced a row, meaning the table exists.
        bolReturn = dr.Read()

        dr.Close()
        dr = Nothing
        Conn.Close()
        Conn = Nothing
        Return bolReturn


errore:
        ' Any error, including a failed open, returns False after closing whatever connection was
        ' created.
        If Not Conn Is Nothing Then Conn.Close()
        Return False
    End Function

End Module
