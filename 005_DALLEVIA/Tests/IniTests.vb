Public Class IniTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ini-" & System.Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "Framework", "exe"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub ReadAndWriteIniValues()
        Dim ini As String = Path.Combine(Folder, "prova.ini")
        File.WriteAllText(ini, "; commento" & vbCrLf & "[Setup]" & vbCrLf & "VersioneApp = 06.02.00.0045" & vbCrLf & "[Altro]" & vbCrLf & "Chiave=uno" & vbCrLf)

        Assert.Equal("06.02.00.0045", ReadIniValue(ini, "setup", "VersioneApp"))
        Assert.Equal("", ReadIniValue(ini, "Setup", "Manca"))
        Assert.Equal("", ReadIniValue(Path.Combine(Folder, "nessuno.ini"), "Setup", "VersioneApp"))

        WriteIniValue(ini, "Setup", "BuildSetup", "2024031501")
        WriteIniValue(ini, "Altro", "Chiave", "due")
        WriteIniValue(ini, "Nuova", "K", "v")
        Assert.Equal("2024031501", ReadIniValue(ini, "Setup", "BuildSetup"))
        Assert.Equal("due", ReadIniValue(ini, "Altro", "Chiave"))
        Assert.Equal("v", ReadIniValue(ini, "Nuova", "K"))
        Assert.Equal("06.02.00.0045", ReadIniValue(ini, "Setup", "VersioneApp"))

        ' A new file is created on write, found with a Windows path in any case.
        WriteIniValue(Folder & "\FRAMEWORK\EXE\nuovo.ini", "Setup", "K", "1")
        Assert.Equal("1", ReadIniValue(Path.Combine(Folder, "Framework", "exe", "nuovo.ini"), "Setup", "K"))
    End Sub

    Private Function Progressivo(ByVal Versione As String, ByVal Indicatore As String) As String()
        Dim ini As String = Path.Combine(Folder, "Framework", "exe", "Landatia.ini")
        File.WriteAllText(ini, "[Setup]" & vbCrLf & "VersioneApp=" & Versione & vbCrLf & "IndicatoreUpgrade=" & Indicatore & vbCrLf)
        DestinationDirectory = Folder
        Call New CLS_ENGINE().AggiornaProgressivoInstallazione()
        Return New String() {ReadIniValue(ini, "Setup", "VersioneApp"), ReadIniValue(ini, "Setup", "IndicatoreUpgrade")}
    End Function

    <Fact>
    Public Sub AggiornaProgressivoInstallazioneRules()
        Assert.Equal(New String() {"05.09.00.08", "1"}, Progressivo("05.09.00.07", ""))
        Assert.Equal(New String() {"06.02.00.0145", "4"}, Progressivo("06.02.00.0045", "3"))
        Assert.Equal(New String() {"06.02.00.0146", "1"}, Progressivo("06.02.00.0145", ""))
        Assert.Equal(New String() {"07.01.00.0046", "1"}, Progressivo("07.01.00.0045", ""))
        Assert.Equal(New String() {"06.02", "1"}, Progressivo("06.02", ""))
    End Sub

End Class
