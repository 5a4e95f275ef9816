Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading.Tasks

''' <summary>
''' The connection, database list and database update against the SQL Server and sqlcmd
''' stand-ins of stubs/, which these tests start.
''' </summary>
Public Class DatabaseTests
    Implements IDisposable

    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "db-" & System.Guid.NewGuid().ToString("N"))
    Private ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs"))
    Private ReadOnly Server As Process
    Private ReadOnly Frm As New FRM_SETUP()
    Private ReadOnly Engine As New CLS_ENGINE()

    Public Sub New()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Server = Process.Start(New ProcessStartInfo("dotnet", """" & Path.Combine(Stubs, "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll") & """ " & port & " sa Segreta.1 """ & Path.Combine(Root, "data") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Server.StandardOutput.ReadLine()
        SaWorkstation = "127.0.0.1," & port
        SaLogin = "sa"
        SaPassword = "Segreta.1"
        Engine.MainForm = Frm
        Sql("", "CREATE DATABASE GAMMA")
        Sql("", "CREATE DATABASE NOVER")
        Sql("", "CREATE DATABASE ALTRO")
        Sql("GAMMA", "CREATE TABLE FW14_OBJSCRIPT (FW14_NOME varchar(50)); CREATE TABLE FW95_SETTINGS (FW95_CODICE varchar(20), FW95_VALORE varchar(20)); INSERT INTO FW95_SETTINGS VALUES ('Versione', '07.01.00')")
        Sql("NOVER", "CREATE TABLE FW14_OBJSCRIPT (FW14_NOME varchar(50)); CREATE TABLE FW95_SETTINGS (FW95_CODICE varchar(20), FW95_VALORE varchar(20))")
        ScriptDirectory = Path.Combine(Root, "Script")
        WriteScript(Path.Combine("FRAMEWORK", "003_conta.sql"), "PRINT 'conta'" & vbCrLf)
        WriteScript(Path.Combine("FRAMEWORK", "001_impostazioni.sql"), "PRINT 'Aggiornamento impostazioni'" & vbCrLf & "UPDATE FW95_SETTINGS SET FW95_VALORE = '07.02.00' WHERE FW95_CODICE = 'Versione'" & vbCrLf & "GO" & vbCrLf)
        WriteScript(Path.Combine("FRAMEWORK", "002_riempi.sql"), "PRINT 'riempi'" & vbCrLf)
        WriteScript(Path.Combine("R0702", "CONT", "010_cont.sql"), "CREATE TABLE CONT01 (CONT01_ID int)" & vbCrLf & "GO" & vbCrLf & "INSERT INTO CONT01 VALUES (1);" & vbCrLf & "INSERT INTO CONT01 VALUES (2)" & vbCrLf & "GO" & vbCrLf)
        WriteScript(Path.Combine("R0702", "CONT", "leggimi.txt"), "non uno script")
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Stubs, "sqlcmd") & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
        Server.Kill()
        Server.WaitForExit()
        Frm.Dispose()
        Directory.Delete(Root, True)
    End Sub

    Private Sub WriteScript(ByVal RelativePath As String, ByVal Text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(ScriptDirectory, RelativePath)))
        File.WriteAllText(Path.Combine(ScriptDirectory, RelativePath), Text)
    End Sub

    Private Function Sql(ByVal Database As String, ByVal Text As String) As String
        Using conn As New SqlConnection("Data Source=" & SaWorkstation & ";Initial Catalog=" & Database & ";User ID=sa;Password=Segreta.1;Pooling=false")
            conn.Open()
            Return CStr(New SqlCommand(Text, conn).ExecuteScalar() & "")
        End Using
    End Function

    <Fact>
    Public Sub ConnectionAndDatabases()
        Assert.True(TestConnessione(False))
        SaPassword = "sbagliata"
        Assert.False(TestConnessione(False))
        ' A failed open leaves no connection behind, and a held one answers True.
        Assert.False(OpenConnection(False))
        SaPassword = "Segreta.1"
        Assert.True(OpenConnection(False))
        Assert.True(OpenConnection(False))
        CloseConnection()

        Assert.True(IsTMSdatabase("GAMMA"))
        Assert.False(IsTMSdatabase("ALTRO"))
        ' ReadVersion and GetServerVersion close their readers, so the same connection serves the next read.
        Sql("GAMMA", "CREATE TABLE FW97_RELEASE (FW97_FLGTIPO int, FW97_VERSIONE varchar(20)); INSERT INTO FW97_RELEASE VALUES (1, '07.00.00')")
        Dim gamma As SqlConnection = OpenADOConnect("Microsoft SQL Server 2005", SaWorkstation, "GAMMA", SaLogin, SaPassword)
        Assert.Equal("07.01.00", ReadVersion(SaWorkstation, "GAMMA", gamma))
        Assert.Equal("07.01.00", ReadVersion(SaWorkstation, "GAMMA", gamma))
        Assert.Equal("07.00.00", GetServerVersion(gamma))
        Assert.Equal("07.01.00", ReadVersion(SaWorkstation, "GAMMA", gamma))
        Assert.Equal("00.00.00", ReadVersion(SaWorkstation, "NOVER", OpenADOConnect("Microsoft SQL Server 2005", SaWorkstation, "NOVER", SaLogin, SaPassword)))

        Dim count = GetType(FRM_SETUP).GetMethod("CaricaDatabase", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, Nothing)
        Assert.Equal(2S, count)
        Assert.Equal(New String() {"GAMMA 07.01.00", "NOVER 00.00.00"}, Frm.LST_DATABASE.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text))
    End Sub

    <Fact>
    Public Sub ScriptsUpdateTheDatabase()
        ' A script name longer than the table's 100 characters is left out; the read goes on.
        WriteScript(Path.Combine("ZLUNGO", New String("x"c, 101) & ".sql"), "PRINT 'lungo'")
        Dim reading = Task.Run(Function() Engine.GetRstScript())
        Assert.True(reading.Wait(30000))
        Dim rst As DataTable = reading.Result
        Assert.Equal(New String() {"FRAMEWORK/001_impostazioni.sql/", "FRAMEWORK/002_riempi.sql/", "FRAMEWORK/003_conta.sql/", "CONT/010_cont.sql/R0702"}, rst.Rows.Cast(Of DataRow)().Select(Function(r) r("FW96_MODULO") & "/" & r("FW96_NOMEFILE") & "/" & r("RELEASE")))

        Frm.Txt_ErrScript.Text = ""
        Assert.True(Engine.ExecuteSingleScript(SaWorkstation, "GAMMA", SaLogin, SaPassword, Path.Combine(ScriptDirectory, "FRAMEWORK", "001_impostazioni.sql"), "FRAMEWORK"))
        Assert.Contains("Aggiornamento impostazioni", Frm.Txt_ErrScript.Text)
        Assert.Contains("(1 rows affected)", Frm.Txt_ErrScript.Text)
        Assert.Equal("07.02.00", Sql("GAMMA", "SELECT FW95_VALORE FROM FW95_SETTINGS"))

        Engine.UpdateDatabaseFix(SaWorkstation, "NOVER", SaLogin, SaPassword, rst)
        Assert.Equal("2", Sql("NOVER", "SELECT COUNT(*) FROM CONT01"))
        Assert.Contains("file 010_cont.sql", Frm.Txt_ErrScript.Text)
        ' The check before the scripts (CheckFW96Build) has released the shared connection.
        Assert.True(TestConnessione(False))
    End Sub

End Class
