' Runs the environment and version checks for the setup form and reports each failure as a line in
' the form's lists. The install folder typed in Txt_DirLocale drives most of them: it is checked
' against LabelApplicazione, probed for an existing installation, and read for version, build and
' fiscal version. VerificaInstallazioneEsistente must run before VerificaVersioneMinima, because
' it fills versioneInstallata and buildInstallata, which the range checks then compare with bounds
' read by GetValToCheck. Option Compare Text makes every string comparison here case-insensitive
' and lexical, never numeric. The picture-box handlers make the result lists behave like an
' accordion, showing at most one at a time.
Option Compare Text

Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    Private Structure BROWSEINFO
        Dim hOwner As Integer
        Dim pidlRoot As Integer
        Dim pszDisplayName As String
        Dim lpszTitle As String
        Dim ulFlags As Integer
        Dim lpfn As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure

    Public Delegate Sub FormScaricatoEventHandler()

    Public Enum tsEnumInstallType
        tsInstallClient = 0
        tsInstallServer = 1
        tsInstallUninstall = 2
        tsInstallDatabase = 3
    End Enum

    ''' <summary>
    ''' Panel identifiers; FRM_SETUP_KeyDown compares PannelloCorrente with
    ''' tsRequisitiMinimiInstallazione to decide whether its shortcut applies.
    ''' </summary>
    Public Enum tsEnumPannelli
        tsBenvenuto = 0
        tsScegliLocale = 1
        tsScegliScript = 2
        tsConnessione = 3
        tsScript = 4
        tsInstallaModuli = 5
        tsFine = 6
        tsPrerequisiti = 7
        tsRequisitiMinimiInstallazione = 8

    End Enum

    ' Inizio Aggiunte per verifiche ambiente.

    Private Function VerificaCongruenzaProdotto() As Boolean
        ' Returns True when the last segment of the install path equals LabelApplicazione,
        ' ignoring case; a path with no backslash is compared whole, and a trailing backslash
        ' leaves an empty segment.
        Dim PosUltimoSlash As Short
        Dim NomeDirInstallazione As String
        ' Example: "C:\Programs\App" has length 15 and its last backslash at 12, so Right takes 15
        ' - 12 = 3 characters, giving "App".
        PosUltimoSlash = InStrRev(Txt_DirLocale.Text, "\")
        NomeDirInstallazione = Microsoft.VisualBasic.Right(Txt_DirLocale.Text, Len(Txt_DirLocale.Text) - PosUltimoSlash)
        If UCase(LabelApplicazione) <> UCase(NomeDirInstallazione) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True when the last two path segments, joined by a backslash, equal a fixed folder
    ''' literal followed by LabelApplicazione. The function has no declared type, so it returns
    ''' Object.
    ''' </summary>
    Private Function VerificaPercorsoInstallazione()
        On Error GoTo ErrorHandler
        Dim PosUltimoSlash As Short
        Dim SecondoUltimoSlash As Short
        Dim NomeDirInstallazione As String
        PosUltimoSlash = InStrRev(Txt_DirLocale.Text, "\")
        ' The second search starts just before the last backslash. Example: "C:\P\Vendor\App"
        ' gives "Vendor\App". If the only backslash is the first character, the start becomes 0,
        ' InStrRev raises, and the handler returns False.
        SecondoUltimoSlash = InStrRev(Txt_DirLocale.Text, "\", PosUltimoSlash - 1)
        NomeDirInstallazione = Microsoft.VisualBasic.Right(Txt_DirLocale.Text, Len(Txt_DirLocale.Text) - SecondoUltimoSlash)
        If UCase("SolraDex Software\" + LabelApplicazione) <> UCase(NomeDirInstallazione) Then
            'msgbox solo su update e verrá effettuato un Path non conforme
            Return False
        Else
            Return True
        End If
        Exit Function
ErrorHandler:
        Return False
    End Function


    ''' <summary>
    ''' Returns True only when Startup.exe exists under FRAMEWORK\EXE. In that case it also fills
    ''' versioneInstallata and buildInstallata for the later range checks. When the folder itself is
    ''' missing, no Return is reached and the default False results.
    ''' </summary>
    Private Function VerificaInstallazioneEsistente() As Boolean
        If IO.Directory.Exists(Me.Txt_DirLocale.Text) Then
            If IO.File.Exists(Txt_DirLocale.Text & "\FRAMEWORK\EXE\Startup.exe") Then
                versioneInstallata = GetInstalledVersion(Txt_DirLocale.Text & "\FRAMEWORK\EXE")
                buildInstallata = GetInstalledBuild(Txt_DirLocale.Text & "\FRAMEWORK\EXE")
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks the installed version, build and fiscal version against the optional bounds. It does
    ''' not stop at the first failure: each one adds a line to List2 and clears ris, so the user
    ''' sees every failed bound at once.
    ''' </summary>
    Private Function VerificaVersioneMinima() As Boolean
        If versioneInstallata Is Nothing Then Return False
        Dim ris As Boolean = True

        ' Only the first eight characters of versioneInstallata take part in the range checks; a
        ' shorter or empty version takes part whole.
        Dim verProgressive As String = Microsoft.VisualBasic.Left(versioneInstallata.ToString, 8)
        ' Reloads versioneFiscale and the check bounds from disk, so the comparisons below always
        ' use the current install folder.
        GetValToCheck()

        ' 1) Solo se il file di check non è vuoto eseguo il test
        ' 2) - Se la versione installata è < della versione richiesta = Ko
        '    - Se la versione installata è > della versione richiesta = Ok
        '    - Se le versioni sono uguali allora
        '       A) - Se la build installata è < della build richiesta = Ko
        '       A) - Se la build installata è > della build richiesta = Ok

        ' Controllo la versione minima
        If checkVersioneMin <> "" Then
            ' The comparison is lexical, not numeric. With a bound of "20150101", an installed
            ' "20141231" fails because "2015" sorts after "2014"; values of different lengths can
            ' sort unexpectedly.
            If checkVersioneMin > verProgressive Then
                List2.Items.Add("La versione installata è minore della versione minima richiesta" & checkVersioneMin)
                ris = False
            ElseIf checkVersioneMin = verProgressive Then
                ' Builds are compared only when the versions are equal. As strings, a minimum of
                ' "120" against an installed "99" passes, because "1" sorts before "9".
                If checkBuildMin <> "" Then
                    If checkBuildMin > buildInstallata Then
                        List2.Items.Add("La build installata " & buildInstallata & " è minore della build minima richiesta " & checkBuildMin)
                        ris = False
                    End If
                End If
            End If
        End If

        ' Controllo la versione massima
        If checkVersioneMax <> "" Then
            ' Mirrors the minimum check: a lower maximum fails, and an equal one falls through to
            ' the build maximum.
            If checkVersioneMax < verProgressive Then
                List2.Items.Add("La versione installata è maggiore della versione massima richiesta" & checkVersioneMax)
                ris = False
            ElseIf checkVersioneMax = verProgressive Then
                If checkBuildMax <> "" Then
                    If checkBuildMax < buildInstallata Then
                        List2.Items.Add("La build installata " & buildInstallata & " è maggiore della build massima richiesta " & checkBuildMax)
                        ris = False
                    End If
                End If
            End If
        End If

        ' Controllo della versione fiscale
        If (checkVersioneFiscaleMin <> "" Or checkVersioneFiscaleMax <> "") And versioneFiscale = "" Then
            ' When a fiscal bound is set but no fiscal version was read, this single message
            ' replaces both per-bound comparisons.
            List2.Items.Add("La versione fiscale installata non trovata")
            ris = False
        Else

            If checkVersioneFiscaleMin <> "" Then
                If checkVersioneFiscaleMin > versioneFiscale Then
                    List2.Items.Add("La versione fiscale installata " & versioneFiscale & " è minore della versione fiscale minima richiesta " & checkVersioneFiscaleMin)
                    ris = False
                End If
            End If

            If checkVersioneFiscaleMax <> "" Then
                If checkVersioneFiscaleMax < versioneFiscale Then
                    List2.Items.Add("La versione fiscale installata " & versioneFiscale & "  è maggiore della versione fiscale massima richiesta " & checkVersioneFiscaleMax)
                    ris = False
                End If
            End If
        End If

        ' True only when every configured bound passed; with no bounds configured and a version
        ' present, it stays True.
        Return ris
    End Function

    ''' <summary>
    ''' Compares versioneInstallata with the release Version set by GetReleaseInfo; True means the
    ''' installed copy is older and can be updated.
    ''' </summary>
    Private Function VerificaVersione() As Boolean
        If versioneInstallata < Version Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' openProcNumber keeps the count from CaricaProcessi for later use; the check passes only when
    ''' it is zero.
    ''' </summary>
    Private Function VerificaTaskAperti() As Boolean
        openProcNumber = CaricaProcessi()
        Return openProcNumber = 0
    End Function

    Private Sub VerificaCredenziali()
        On Error GoTo ErrorHandler
        strUtente = MDLFW_RUNAS.fUserNTDomain() & "\" & MDLFW_RUNAS.CurrentUser()
        UtenteIsAdmin = MDLFW_RUNAS.VerifyIsUserAnAdmin()
        Exit Sub
ErrorHandler:
        ' Any failure in the lookup leaves UtenteIsAdmin True, so a failed query counts as having
        ' admin rights.
        UtenteIsAdmin = True
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Reads VersioneApp from the ini file in the given folder. An error returns Nothing, which
    ''' VerificaVersioneMinima treats as a failed check.
    ''' </summary>
    Private Function GetInstalledVersion(ByRef GammaPath As String) As String
        On Error GoTo ErrorHandler
        Return ReadIniValue(GammaPath & "\landatia.ini", "Setup", "VersioneApp")
        Exit Function
ErrorHandler:
        Err.Clear()
    End Function

    ''' <summary>
    ''' Unlike the version, a failed read yields a zero-filled build string, so the build
    ''' comparisons still have a value.
    ''' </summary>
    Private Function GetInstalledBuild(ByRef GammaPath As String) As String
        On Error GoTo ErrorHandler
        Return ReadIniValue(GammaPath & "\VERSIONESETUP", "Setup", "BuildSetup")
        Exit Function
ErrorHandler:
        Err.Clear()
        Return "0000000000"
    End Function


    ''' <summary>
    ''' Loads the release ini through Engine and copies its product version and prerequisite into
    ''' Version and MIN_REQ. Errors are cleared, so both keep their earlier values.
    ''' </summary>
    Private Sub GetReleaseInfo()
        On Error GoTo ErrorHandler
        Me.Engine.CaricaReleaseIni()
        Version = Me.Engine.VersioneProdottoRelease
        MIN_REQ = Me.Engine.PrerequisitoVersioneRelease

        Exit Sub
ErrorHandler:
        Err.Clear()
    End Sub


    ''' <summary>
    ''' This handler and its siblings hide every other result list and reset its header image to
    ''' index 3. The clicked header then toggles its own list, switching its image between 3 and 4,
    ''' so at most one list shows at a time.
    ''' </summary>
    Private Sub picList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picList.Click
        List2.Visible = False
        List3.Visible = False
        List4.Visible = False
        picLstComp.Image = ImageList1.Images(3)
        picListPath.Image = ImageList1.Images(3)
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images(3)
        picListUser.Image = ImageList1.Images(3)

        If List1.Visible = True Then
            List1.Visible = False
            picList.Image = ImageList1.Images(3)
        Else
            List1.Visible = True
            picList.Image = ImageList1.Images(4)
        End If
    End Sub

    Private Sub picLstComp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picLstComp.Click
        List1.Visible = False
        List3.Visible = False
        List4.Visible = False
        picList.Image = ImageList1.Images(3)
        picListPath.Image = ImageList1.Images(3)
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images(3)
        picListUser.Image = ImageList1.Images(3)
        If List2.Visible = True Then
            List2.Visible = False
            picLstComp.Image = ImageList1.Images(3)
        Else
            List2.Visible = True
            picLstComp.Image = ImageList1.Images(4)
        End If
    End Sub
    Private Sub picListPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picListPath.Click
        List1.Visible = False
        List2.Visible = False
        List4.Visible = False
        picList.Image = ImageList1.Images(3)
        picLstComp.Image = ImageList1.Images(3)
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images(3)
        picListUser.Image = ImageList1.Images(3)

        If List3.Visible = True Then
            List3.Visible = False
            picListPath.Image = ImageList1.Images(3)
        Else
            List3.Visible = True
            picListPath.Image = ImageList1.Images(4)
        End If
    End Sub

    Private Sub picListUser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picListUser.Click
        List1.Visible = False
        List2.Visible = False
        List3.Visible = False
        picList.Image = ImageList1.Images(3)
        picLstComp.Image = ImageList1.Images(3)
        picListPath.Image = ImageList1.Images(3)
        List5Sistema.Visible = False
        picListSistema.Image = ImageList1.Images(3)

        If List4.Visible = True Then
            List4.Visible = False
            picListUser.Image = ImageList1.Images(3)
        Else
            List4.Visible = True
            picListUser.Image = ImageList1.Images(4)
        End If
    End Sub

    ''' <summary>
    ''' Both install labels change colour on hover and return to black when the mouse leaves.
    ''' </summary>
    Private Sub _Lbl_Install_0_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Lbl_Install_0.MouseHover
        'rgb 160-60-60
        _Lbl_Install_0.ForeColor = System.Drawing.Color.FromArgb(160, 60, 60)

    End Sub

    Private Sub _Lbl_Install_0_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Lbl_Install_0.MouseLeave
        _Lbl_Install_0.ForeColor = System.Drawing.Color.Black
    End Sub
    Private Sub _Lbl_Install_1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Lbl_Install_1.MouseHover
        _Lbl_Install_1.ForeColor = System.Drawing.Color.FromArgb(160, 60, 60)
    End Sub

    Private Sub _Lbl_Install_1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Lbl_Install_1.MouseLeave
        _Lbl_Install_1.ForeColor = System.Drawing.Color.Black
    End Sub

    ''' <summary>
    ''' Loads versioneFiscale from the first line of the versionefiscale file, then the bounds from
    ''' the VERSIONEUPGRADE ini. Values for a missing file are left unchanged.
    ''' </summary>
    Private Sub GetValToCheck()
        Dim pathVersFisc As String = Me.Txt_DirLocale.Text & "\FRAMEWORK\EXE\versionefiscale"
        Dim pathVersSetup As String

        If IO.File.Exists(pathVersFisc) Then
            ' leggo il contenuto del file.
            Dim MyFile As IO.StreamReader = New IO.StreamReader(pathVersFisc)

            ' Peek returns -1 for an empty file, so no line is read and versioneFiscale keeps its
            ' previous value.
            If (MyFile.Peek() <> -1) Then
                versioneFiscale = Trim(MyFile.ReadLine())
                If versioneFiscale <> "" Then
                    ' Anything from the first ";" onward is dropped, so "5;x" becomes "5".
                    If versioneFiscale.IndexOf(";") > -1 Then versioneFiscale = versioneFiscale.Substring(0, versioneFiscale.IndexOf(";"))
                End If
                ' A single-character value gets the literal prefix, so "5" becomes "20145" and
                ' compares as a longer string.
                If versioneFiscale.Length = 1 Then
                    versioneFiscale = "2014" & versioneFiscale
                End If
            End If

            MyFile.Close()
            MyFile = Nothing
        End If

        ' controllo lo script pricipale.
        If IO.File.Exists("VERSIONEUPGRADE") Then
            ' The relative name is resolved against the process's current directory, not the
            ' install folder.
            pathVersSetup = IO.Path.GetFullPath("VERSIONEUPGRADE")

            checkVersioneMin = ReadIniValue(pathVersSetup, "Setup", "VersioneMin")
            checkVersioneMax = ReadIniValue(pathVersSetup, "Setup", "VersioneMax")
            checkBuildMin = ReadIniValue(pathVersSetup, "Setup", "BuildMin")
            checkBuildMax = ReadIniValue(pathVersSetup, "Setup", "BuildMax")
            checkVersioneFiscaleMin = ReadIniValue(pathVersSetup, "Setup", "VersioneFiscaleMin")
            checkVersioneFiscaleMax = ReadIniValue(pathVersSetup, "Setup", "VersioneFiscaleMax")
            checkAggiornaMenoRecenti = ReadIniValue(pathVersSetup, "Setup", "SoloFileMenoRecenti")
        End If
    End Sub

    ''' <summary>
    ''' Queries the WMI security center for antivirus products. It returns True only when none is
    ''' seen as enabled; per-product errors skip that product, and a query failure also yields True.
    ''' </summary>
    Private Function VerificaAntivirus() As Boolean
        Dim antiVirusChecker, objItem, objItems
        Const strComputer As String = "."
        Dim virusScan As String = ""
        Dim virusState As String
        Dim virusON As Boolean, virusAliasON As Boolean = False
        ' Windows versions below major 6 use the SecurityCenter namespace and the
        ' onAccessScanningEnabled flag. Later ones use SecurityCenter2 and productstate.
        Dim xpAlias As Boolean = Environment.OSVersion.Version.Major < 6

        Try
            ' Vista/win7 namespace will have the extra 2 in the path - rootSecurityCenter2
            antiVirusChecker = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\SecurityCenter" & IIf(xpAlias, "", "2"))
            objItems = antiVirusChecker.ExecQuery("Select * from AntiVirusProduct")

            For Each objItem In objItems
                Try
                    virusAliasON = False
                    virusScan = objItem.DisplayName.ToString()
                    If xpAlias Then
                        virusAliasON = (objItem.onAccessScanningEnabled = True)
                    Else
                        ' productstate is turned into hex, and characters 2 and 3 are compared
                        ' with two literal values to decide whether the product is active.
                        virusState = Hex(objItem.productstate.ToString())
                        '21 13 hex
                        virusAliasON = (Mid(virusState, 2, 2) = "10" Or Mid(virusState, 2, 2) = "11")
                    End If
                    If virusAliasON Then

                        List5Sistema.Items.Add(New ListViewItem("- L' antivirus " & virusScan & " risulta abilitato, è necessario disabilitarlo durante"))
                        List5Sistema.Items.Add(New ListViewItem("l’aggiornamento/installazione. Si consiglia inoltre di definire un’eccezione/esclusione"))
                        List5Sistema.Items.Add(New ListViewItem("nell’antivirus per il percorso di installazione di Gamma."))
                    End If
                    ' virusON latches once any product is active, so a later inactive product
                    ' cannot reset it.
                    If Not virusON Then virusON = virusAliasON
                Catch ex2 As Exception
                    ' we ignore any issues/errors that this raises.
                End Try
            Next objItem

        Catch ex As Exception
            ' we just ignore any issues/errors that this raises.
        End Try
        Return Not virusON
    End Function

    Private Sub picListSistema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picListSistema.Click
        List1.Visible = False
        List2.Visible = False
        List3.Visible = False
        List4.Visible = False
        List5Sistema.Visible = Not List5Sistema.Visible
        picList.Image = ImageList1.Images(3)
        picLstComp.Image = ImageList1.Images(3)
        picListUser.Image = ImageList1.Images(3)
        picListPath.Image = ImageList1.Images(3)
        ' The header image follows the new visibility, index 4 when shown and 3 when hidden, like
        ' the other headers.
        picListSistema.Image = ImageList1.Images.Item(IIf(List5Sistema.Visible, 4, 3))
    End Sub

    ''' <summary>
    ''' On the minimum-requirements panel, Ctrl+Alt+A enables the next button even if the checks
    ''' failed.
    ''' </summary>
    Private Sub FRM_SETUP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Me.PannelloCorrente = tsEnumPannelli.tsRequisitiMinimiInstallazione AndAlso e.Control AndAlso e.Alt AndAlso e.KeyCode = Keys.A Then
            Cmd_Avanti.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike most checks here, it returns True when something is missing. The names to look for
    ''' come from the CHECKSETUP ini next to the application. Without that file no Return is reached
    ''' and the default False results.
    ''' </summary>
    Private Function VerificaRuntime() As Boolean
        Dim hasMissingPrograms As Boolean = False
        Dim thisProgramIsInstalled As Boolean = False

        tsExeNames = New List(Of String)
        Try
            If IO.File.Exists(ApplicationPath & "\CHECKSETUP") Then
                Dim strNames As String = ReadIniValue(ApplicationPath & "\CHECKSETUP", "CheckRuntime", "Programs")
                ' Names are separated by ";". An empty value leaves the list empty.
                If strNames <> "" Then tsExeNames.AddRange(strNames.Split(";"))

                Dim UninstallKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"

                ' Open the parent uninstall key
                Using ParentKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(UninstallKey)
                    ' Each listed name is searched among the DisplayName values under the
                    ' machine's Uninstall key; finding any one name is enough to pass.
                    For Each programName As String In tsExeNames
                        thisProgramIsInstalled = False
                        ' Get names of all the programs directly under the uninstall key
                        For Each SubKey In ParentKey.GetSubKeyNames()
                            Using ProgramKey As Microsoft.Win32.RegistryKey = ParentKey.OpenSubKey(SubKey)
                                ' thisProgramIsInstalled becomes True when a DisplayName matches,
                                ' ignoring case. The outer loop stops at the first listed name
                                ' found.
                                If programName.ToUpper = (ProgramKey.GetValue("DisplayName") & "").ToUpper Then
                                    thisProgramIsInstalled = True
                                    Exit For
                                End If
                            End Using
                        Next SubKey
                        ' Stops at the first listed name that is found; later names are not
                        ' checked.
                        If thisProgramIsInstalled Then Exit For
                    Next

                    ' With an empty name list the loops never run, so the runtime is reported
                    ' missing.
                    If thisProgramIsInstalled = False Then
                        hasMissingPrograms = True
                        List5Sistema.Items.Add(New ListViewItem("- SolraDex Runtime non risulta installato"))
                    End If

                End Using

                Return hasMissingPrograms
            End If

        Catch ex As Exception
            ' Any error, such as an Uninstall key that cannot be opened, shows the message and
            ' falls through to the default False.
            MsgBox("Errore VerificaRuntime: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns True and adds a message when the major OS version is below 6; otherwise the default
    ''' False results.
    ''' </summary>
    Private Function VerificaOS() As Boolean
        Dim osVersion As System.Version = System.Environment.OSVersion.Version
        If osVersion.Major < 6 Then
            List5Sistema.Items.Add(New ListViewItem("- Il sistema operativo presente non è supportato"))
            Return True
        End If
    End Function
End Class
