Imports System.Reflection
Imports Ionic.Zip

''' <summary>The module upgrade and the checks around it, on a temporary installation and media.</summary>
Public Class UpgradeTests
    Implements IDisposable

    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "upg-" & System.Guid.NewGuid().ToString("N"))
    Private ReadOnly Inst As String
    Private ReadOnly Frm As New FRM_SETUP()
    Private ReadOnly Engine As New CLS_ENGINE()
    Private ReadOnly OldDir As String = Environment.CurrentDirectory
    Private Shared ReadOnly Stamp As New DateTime(2024, 3, 15, 9, 0, 0)

    Public Sub New()
        Inst = Path.Combine(Root, "inst", "SolraDex Software", "Gamma Enterprise")
        Directory.CreateDirectory(Path.Combine(Inst, "FRAMEWORK", "EXE"))
        Engine.MainForm = Frm
        DestinationDirectory = Inst
        GAMMA_SPRINT = False
        ErroriInstallazione = False
        Environment.CurrentDirectory = Root
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = OldDir
        Frm.Dispose()
        Directory.Delete(Root, True)
    End Sub

    Private Function Invoke(ByVal Name As String, ParamArray Args() As Object) As Object
        Return GetType(FRM_SETUP).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, Args)
    End Function

    Private Shared Sub WriteFile(ByVal FilePath As String, ByVal Text As String, ByVal Time As DateTime)
        Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
        File.WriteAllText(FilePath, Text)
        File.SetLastWriteTime(FilePath, Time)
    End Sub

    ''' <summary>A build folder whose FRAMEWORK module holds an EXE archive.</summary>
    Private Function Build(ByVal Name As String) As String
        Dim src As String = Path.Combine(Root, "media", "build " & Name, "SolraDex Software", "Gamma Enterprise")
        Directory.CreateDirectory(Path.Combine(src, "FRAMEWORK", "EXE"))
        Using zip As New ZipFile()
            For Each entry In New String() {"Nuovo.dll", "Fermo.txt", "Cambiato.txt", "Ora.txt", "Startup.ini"}
                zip.AddEntry(entry, "da " & Name).LastModified = Stamp
            Next
            zip.Save(Path.Combine(src, "FRAMEWORK", "EXE", "FRAMEWORK_EXE.zip"))
        End Using
        Return src
    End Function

    <Fact>
    Public Sub GetModuliFiltersByBranding()
        Dim csv As String = Path.Combine(My.Application.Info.DirectoryPath, "Moduli.csv")
        Dim shipped As String = File.ReadAllText(csv)
        Try
            File.WriteAllText(csv, "Comune;COMUNE;;0" & vbCrLf & "Enterprise;ENT;;1" & vbCrLf & "Sprint;SPR;;2" & vbCrLf)
            Dim moduli() As Modulo = Engine.GetModuli()
            Assert.Equal(New String() {"K1", "K2"}, moduli.Select(Function(m) m.Chiave))
            Assert.Equal(New String() {"COMUNE", "ENT"}, moduli.Select(Function(m) m.Cartella1))
            GAMMA_SPRINT = True
            Assert.Equal(New String() {"COMUNE", "SPR"}, Engine.GetModuli().Select(Function(m) m.Cartella1))
        Finally
            File.WriteAllText(csv, shipped)
        End Try
    End Sub

    <Fact>
    Public Sub VersioneMinima()
        File.WriteAllText(Path.Combine(Root, "VERSIONEUPGRADE"), "[Setup]" & vbCrLf & "VersioneMin=07.00.00" & vbCrLf & "VersioneMax=07.02.00" & vbCrLf & "BuildMin=0000000050" & vbCrLf & "VersioneFiscaleMin=20144" & vbCrLf)
        Frm.Txt_DirLocale.Text = Inst
        Dim check = Function(Versione As String, BuildInst As String) As Boolean
                        versioneInstallata = Versione
                        buildInstallata = BuildInst
                        Return Invoke("VerificaVersioneMinima")
                    End Function
        ' No fiscal version while the bounds ask for one.
        Assert.False(check("07.01.00.0045", "0000000100"))
        ' One digit is read as 2014x.
        File.WriteAllText(Path.Combine(Inst, "FRAMEWORK", "EXE", "versionefiscale"), "5;2015")
        Assert.True(check("07.01.00.0045", "0000000100"))
        Assert.False(check("06.09.00.0001", "0000000100"))
        Assert.False(check("07.03.00.0001", "0000000100"))
        ' An installed ini without the version gives an empty one: below the minimum.
        Assert.False(check("", "0000000100"))
        ' Same version as the minimum: the build decides.
        Assert.True(check("07.00.00.0001", "0000000050"))
        Assert.False(check("07.00.00.0001", "0000000049"))
        File.WriteAllText(Path.Combine(Inst, "FRAMEWORK", "EXE", "versionefiscale"), "3")
        Assert.False(check("07.01.00.0045", "0000000100"))
    End Sub

    <Fact>
    Public Sub ProductAndPath()
        Frm.Txt_DirLocale.Text = "D:\Programmi\SolraDex Software\Gamma Enterprise"
        Assert.True(Invoke("VerificaCongruenzaProdotto"))
        Assert.True(Invoke("VerificaPercorsoInstallazione"))
        Frm.Txt_DirLocale.Text = "D:\Programmi\Altro\Gamma Enterprise"
        Assert.True(Invoke("VerificaCongruenzaProdotto"))
        Assert.False(Invoke("VerificaPercorsoInstallazione"))
        Frm.Txt_DirLocale.Text = "D:\SolraDex Software\Gamma Enterprise\"
        Assert.False(Invoke("VerificaCongruenzaProdotto"))
    End Sub

    <Fact>
    Public Sub UpgradeModuloExtractsTheExeArchive()
        Dim src As String = Build("0000000100")
        Dim exe As String = Path.Combine(Inst, "FRAMEWORK", "EXE")
        WriteFile(Path.Combine(exe, "Fermo.txt"), "locale", Stamp)
        WriteFile(Path.Combine(exe, "Cambiato.txt"), "locale", Stamp.AddDays(-3))
        WriteFile(Path.Combine(exe, "Ora.txt"), "locale", Stamp.AddHours(-2))
        WriteFile(Path.Combine(exe, "Startup.ini"), "locale", Stamp.AddDays(-3))

        Engine.UpgradeModulo(src, "Framework")

        Assert.Equal("da 0000000100", File.ReadAllText(Path.Combine(exe, "Nuovo.dll")))
        Assert.Equal("locale", File.ReadAllText(Path.Combine(exe, "Fermo.txt")))
        Assert.Equal("da 0000000100", File.ReadAllText(Path.Combine(exe, "Cambiato.txt")))
        Assert.Equal("da 0000000100", File.ReadAllText(Path.Combine(exe, "Ora.txt")))
        Assert.Equal("locale", File.ReadAllText(Path.Combine(exe, "Startup.ini")))
        Assert.False(ErroriInstallazione)
    End Sub

    <Fact>
    Public Sub UpgradeModuloRisorse()
        Dim src As String = Path.Combine(Root, "media", "Gamma Enterprise")
        WriteFile(Path.Combine(src, "Risorse", "XMLTables", "Tabelle.xml"), "nuova", Stamp)
        WriteFile(Path.Combine(src, "Risorse", "Runtime", "runtime.cfg"), "nuovo", Stamp)
        WriteFile(Path.Combine(src, "Risorse", "Runtime", "aggiunto.cfg"), "nuovo", Stamp)
        WriteFile(Path.Combine(Inst, "Risorse", "Runtime", "runtime.cfg"), "locale", Stamp.AddDays(-1))

        Engine.UpgradeModulo(src, "RISORSE")

        Assert.Equal("nuova", File.ReadAllText(Path.Combine(Inst, "Risorse", "XMLTables", "Tabelle.xml")))
        Assert.Equal("locale", File.ReadAllText(Path.Combine(Inst, "Risorse", "Runtime", "runtime.cfg")))
        Assert.Equal("nuovo", File.ReadAllText(Path.Combine(Inst, "Risorse", "Runtime", "aggiunto.cfg")))

        WriteFile(Path.Combine(src, "Risorse", "XMLTables", "Tabelle.xml"), "cambiata", Stamp.AddDays(1))
        Engine.UpgradeModulo(src, "RISORSE")
        Assert.Equal("cambiata", File.ReadAllText(Path.Combine(Inst, "Risorse", "XMLTables", "Tabelle.xml")))
    End Sub

    <Fact>
    Public Sub SourcesAndInstallWithPendingOverwrite()
        Build("0000000090")
        Build("0000000100")
        Build("0000000110")
        strCurrentInstLocation = Path.Combine(Root, "media")
        buildInstallata = "0000000100"
        Frm.Txt_DirLocale.Text = Inst
        Invoke("VerificaRequisitiMinimiInstallazione")
        Assert.Equal(New String() {"build 0000000090", "build 0000000100"}, SourceDirectories.Select(Function(d) d.Split("\"c)(1)))
        ' Back to the install folder and another installation: only its builds are sources.
        buildInstallata = "0000000090"
        Invoke("VerificaRequisitiMinimiInstallazione")
        Assert.Equal(New String() {"build 0000000090"}, SourceDirectories.Select(Function(d) d.Split("\"c)(1)))

        WriteFile(Path.Combine(Inst, "FRAMEWORK", "EXE", "Vecchio.dll.PendingOverwrite"), "x", Stamp)
        Frm.GetType().GetField("Engine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Frm, Engine)
        Dim moduli() As Modulo = Engine.GetModuli()
        Invoke("CaricaModuli", New Object() {moduli})
        Invoke("CaricaModuli", New Object() {moduli})
        Assert.Equal(moduli.Select(Function(m) m.Chiave), Frm.Lvw_Moduli.Items.Cast(Of ListViewItem)().Select(Function(i) i.Name))
        Invoke("Install", New Object() {moduli})

        Assert.True(ErroriInstallazione)
        Assert.Contains("Vecchio.dll pending presente", Frm.Txt_ErroriInst.Text)
        Assert.True(File.Exists(Path.Combine(Inst, "FRAMEWORK", "EXE", "Nuovo.dll")))
        Assert.False(File.Exists(Path.Combine(Inst, "FRAMEWORK", "EXE", "setupincorso")))
    End Sub

    <Fact>
    Public Sub VerificaRuntimeLooksForTheProgramInTheRegistry()
        ' The README's test command points MONO_REGISTRY_PATH at Tests/Registry, which holds "SolraDex Runtime".
        ApplicationPath = Root
        File.WriteAllText(Path.Combine(Root, "CHECKSETUP"), "[CheckRuntime]" & vbCrLf & "Programs=Altro Programma;solradex runtime" & vbCrLf)
        Assert.False(Invoke("VerificaRuntime"))
        Assert.Equal(0, Frm.List5Sistema.Items.Count)
        File.WriteAllText(Path.Combine(Root, "CHECKSETUP"), "[CheckRuntime]" & vbCrLf & "Programs=Altro Programma" & vbCrLf)
        Assert.True(Invoke("VerificaRuntime"))
        Assert.Equal("- SolraDex Runtime non risulta installato", Frm.List5Sistema.Items(0).Text)
    End Sub

    <Fact>
    Public Sub FineWritesTheLog()
        Directory.CreateDirectory(Path.Combine(Inst, "Framework", "exe"))
        Frm.Show()
        DestinationDirectory = Inst
        Frm.Txt_ErroriInst.Text = "File X non copiato."
        Frm.ActivatePanel(FRM_SETUP.tsEnumPannelli.tsFine)
        Frm.Cmd_Fine.PerformClick()
        Assert.Equal("File X non copiato.", File.ReadAllText(Path.Combine(Inst, "Framework", "exe", "LogUpgrade" & Today.ToString("ddMMyyyy") & ".txt")))
    End Sub

End Class
