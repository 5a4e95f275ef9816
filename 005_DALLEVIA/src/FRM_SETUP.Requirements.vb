' Validates each wizard panel of the setup form before moving on and decides which panel comes
' next, depending on the install mode and the results of earlier checks. BeforeChangePanel is the
' hub: it reads the text boxes into shared fields such as DestinationDirectory, ScriptDirectory
' and the SQL login, runs connection tests and install or uninstall, then calls ActivatePanel.
' VerificaRequisitiMinimiInstallazione fills the requirement lists and sets the IsValid flags,
' which the requirements and local-folder panels read later. CaricaProcessi and CaricaServizi list
' running programs and services whose names come from external files. Option Compare Text makes
' every plain string comparison here case-insensitive, including the build-folder ordering.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Permissions

Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    '**********************************************************************************
    ' VISUALIZZAZIONE PANNELLI
    '**********************************************************************************
    Private Sub BeforeChangePanel(ByRef CurrentPanel As tsEnumPannelli)

        On Error GoTo Err

        Dim TestOk As Boolean

        Select Case CurrentPanel
            Case tsEnumPannelli.tsScegliLocale
                ' In client and server mode the folder must exist, free space is checked, and the
                ' requirements panel is shown first unless IsValidReq is already set. In the other
                ' modes only the folder's existence is checked.
                DestinationDirectory = Trim(Txt_DirLocale.Text)

                If InstallMode = tsEnumInstallType.tsInstallClient Or InstallMode = tsEnumInstallType.tsInstallServer Then

                    If Not Directory.Exists(DestinationDirectory) Then
                        MsgBox("La directory " & DestinationDirectory & " non esiste. " & vbCrLf & "Impossibile procedere.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
                        Exit Sub
                    End If

                    ' Low space is only a warning, and the user may go on. A missing folder stops
                    ' the wizard.
                    If AvailableSpace < RequiredSpace Then
                        If (MsgBox("Non c'è abbastanza spazio sulla unità prescelta per l'installazione! Proseguire?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = vbNo) Then
                            Exit Sub
                        End If
                    End If

                    If Not IsValidReq Then
                        ' IsValidReq becomes True at the end of
                        ' VerificaRequisitiMinimiInstallazione, so after the requirements panel
                        ' the re-entry from that panel passes this gate.
                        ActivatePanel(tsEnumPannelli.tsRequisitiMinimiInstallazione)
                        Exit Sub
                    End If


                Else
                    If Not Directory.Exists(DestinationDirectory) Then
                        MsgBox("La directory " & DestinationDirectory & " non è raggiungibile. Indicare un percorso valido.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)

                        Exit Sub
                    End If
                End If

                ' Server mode goes to the SQL connection panel only when a script folder already
                ' exists; otherwise it skips straight to module install. Client mode always skips
                ' SQL. In other modes no panel is activated here.
                If InstallMode = tsEnumInstallType.tsInstallServer Then
                    If Not Directory.Exists(ScriptDirectory) Then
                        ActivatePanel(tsEnumPannelli.tsInstallaModuli)

                    Else
                        ActivatePanel(tsEnumPannelli.tsConnessione)
                    End If
                    Exit Sub
                Else
                    If InstallMode = tsEnumInstallType.tsInstallClient Then
                        ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                        Exit Sub
                    End If
                End If

            Case tsEnumPannelli.tsScegliScript
                ScriptDirectory = Trim(Txt_DirScript.Text)

                ' The empty check comes before Directory.Exists so the user gets a specific
                ' message for a blank field.
                If "" = ScriptDirectory Then
                    MsgBox("Specificare la directory che contiene gli Script SQL.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                    Exit Sub
                End If

                If Not Directory.Exists(ScriptDirectory) Then

                    MsgBox("Directory script non trovata o non raggiungibile", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                    Exit Sub
                End If

                ' The database list and align button are shown only once a valid script folder is
                ' known, just before the script panel opens.
                LST_DATABASE.Visible = True
                Cmd_AllineaDB.Visible = True
                ActivatePanel(tsEnumPannelli.tsScript)

            Case tsEnumPannelli.tsConnessione
                ' From here to the end of the procedure, errors are skipped instead of reaching
                ' the Err handler, so a failed call does not stop the later steps.
                On Error Resume Next
                DisableButtons()

                ' Only server and database modes test SQL; in other modes this case activates no
                ' panel.
                If InstallMode = tsEnumInstallType.tsInstallServer Or InstallMode = tsEnumInstallType.tsInstallDatabase Then


                    TestOk = False

                    If Txt_SaPassword.Text = "" Then
                        ' An empty password is allowed after confirmation. DefaultButton2 makes
                        ' "No" the default answer, and No re-enables the buttons that were
                        ' disabled above.
                        If MsgBox("L'installazione con password vuota per l'utente SQL " & Chr(34) & Txt_SaLogin.Text & Chr(34) & " non è consentita." & vbCrLf & _
                                  "La fase di aggiornamento del database potrebbe essere compromessa." & vbCrLf & _
                                  "Impostare una password per l'utente SQL " & Chr(34) & Txt_SaLogin.Text & Chr(34) & " da Management Studio." & vbCrLf & vbCrLf & "Si desidera proseguire comunque nell'installazione?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, LabelMsgboxApplicazione) = vbNo Then
                            EnableButtons()
                            Exit Sub
                        End If
                    End If

                    Me.Cursor = Cursors.AppStarting
                    DisableButtons()

                    ' The SQL credentials are trimmed and stored in shared fields before
                    ' TestConnessione, which is called with them in place.
                    SaLogin = Trim(Txt_SaLogin.Text)
                    SaPassword = Trim(Txt_SaPassword.Text)
                    SaWorkstation = Trim(Txt_SaWorkstation.Text)

                    If TestConnessione(True) Then
                        Me.Cursor = Cursors.Default
                        EnableButtons()
                        ActivatePanel(tsEnumPannelli.tsScegliScript)
                        Exit Sub
                    Else
                        EnableButtons()
                        Me.Cursor = Cursors.Default

                        ' If the connection fails and the user continues anyway, the script panel
                        ' is skipped and module installation follows directly.
                        If (MsgBox("Impossibile stabilire una connessione con SQL Server. Controllare i parametri di connessione." & vbCrLf & "Si desidera proseguire comunque nell'installazione?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, LabelMsgboxApplicazione) = vbNo) Then Exit Sub
                        ActivatePanel(tsEnumPannelli.tsInstallaModuli)
                    End If
                End If

            Case tsEnumPannelli.tsScript
                ' AlmenoUnDBAggiornato is checked so that leaving without updating any database
                ' needs confirmation.
                If Not AlmenoUnDBAggiornato Then
                    If MsgBox("Nessun database aggiornato." & vbCrLf & "Per aggiornare uno o più database selezionarlo dalla lista e premere 'Aggiorna'." & vbCrLf & "Proseguire comunque?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Avviso") = vbNo Then
                        Exit Sub
                    End If
                End If

                ActivatePanel(tsEnumPannelli.tsInstallaModuli)

            Case tsEnumPannelli.tsInstallaModuli
                LST_RIEPILOGO.Visible = False

                ' The module list is hidden when GAMMA_SPRINT is set and shown otherwise, before
                ' buttons are disabled for the long copy.
                If GAMMA_SPRINT Then
                    Lvw_Moduli.Visible = False
                Else
                    Lvw_Moduli.Visible = True
                End If

                DisableButtons()

                If Not Directory.Exists(DestinationDirectory) Then
                    MsgBox("Directory destinazione inesistente o irraggiungibile", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                    EnableButtons()
                    Exit Sub
                End If


                ' Client and server modes install the engine's modules; every other mode
                ' uninstalls the same module set.
                If InstallMode = tsEnumInstallType.tsInstallClient Or InstallMode = tsEnumInstallType.tsInstallServer Then
                    Install(Engine.GetModuli)
                Else
                    Uninstall(Engine.GetModuli)
                End If

                ' When the engine has flagged StopExecution, the wizard stays on this panel
                ' instead of showing the final one.
                If Engine.StopExecution Then Exit Sub

                ActivatePanel(tsEnumPannelli.tsFine)
                ' Setting AcceptButton lets Enter trigger Cmd_Fine on the last panel.
                Me.AcceptButton = Cmd_Fine

            Case tsEnumPannelli.tsPrerequisiti
                If IsOSserver Then
                    Lbl_CopiaInCorso.Text = "Installazione file di sistema in corso..."
                    lbl_AggSystem32.Text = ""
                    Bar_Progress.Value = 0
                    Bar_Progress.Visible = True
                    Label12.Visible = True
                    lbl_AggSystem32.Visible = True
                    ' DoEvents repaints the progress controls before the blocking system-file copy
                    ' starts. OnExecution brackets the copy so other code can tell a copy is
                    ' running.
                    System.Windows.Forms.Application.DoEvents()
                    OnExecution = True
                    Engine.CopyDLLSystem32()
                    OnExecution = False
                    Bar_Progress.Visible = False
                End If

                ActivatePanel(tsEnumPannelli.tsFine)

            Case tsEnumPannelli.tsRequisitiMinimiInstallazione
                ' Any failed requirement needs confirmation, and No defaults via DefaultButton2.
                ' The flags are those set by VerificaRequisitiMinimiInstallazione.
                If Not IsValidProduct Or Not IsReqMinVer Or Not IsValidPath Or Not IsValidSystem Then

                    If MsgBox("Attenzione prima di proseguire è necessario controllare che siano soddisfatti tutti i requisiti minimi d'installazione ! " & vbNewLine & "Si desidera procedere comunque? (NON CONSIGLIATO)", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Avviso") = vbNo Then
                        Exit Sub
                    End If
                End If

                ' Re-enters this procedure as if leaving the local-folder panel, so its folder,
                ' space and mode routing run again now that IsValidReq is set.
                BeforeChangePanel(tsEnumPannelli.tsScegliLocale)

            Case tsEnumPannelli.tsFine

        End Select

        Exit Sub

Err:
        ShowError(Err, "BeforeChangePanel")
    End Sub

    ''' <summary>
    ''' Fills the summary list with the source, build and destination folders, including the
    ''' separate Crystal (CRUFL) folders. Resume Next lets one failing line leave the rest of the
    ''' list intact.
    ''' </summary>
    Private Sub ProduciRiepilogo()

        On Error Resume Next

        'Riepilogo

        LST_RIEPILOGO.Items.Clear()
        LST_RIEPILOGO.Items.Add("Installazione " & LabelApplicazione)
        LST_RIEPILOGO.Items.Add("")
        LST_RIEPILOGO.Items.Add("Percorso origine: ")
        LST_RIEPILOGO.Items.Add("     " & strCurrentInstLocation)
        LST_RIEPILOGO.Items.Add("Cartella origine: ")
        LST_RIEPILOGO.Items.Add("     " & SetupDirectory)
        LST_RIEPILOGO.Items.Add("Cartella origine CRUFL: ")
        LST_RIEPILOGO.Items.Add("     " & CrystalDirectoryServer)
        LST_RIEPILOGO.Items.Add("")
        LST_RIEPILOGO.Items.Add("Cartella destinazione: ")
        LST_RIEPILOGO.Items.Add("     " & DestinationDirectory)
        LST_RIEPILOGO.Items.Add("Cartella destinazione CRUFL: ")
        LST_RIEPILOGO.Items.Add("     " & CrystalDirectory)


        ' Clears any error swallowed above so it does not stay in Err for the caller.
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Sets a white background on the form and its direct child controls only, because Me.Controls
    ''' does not include nested children. Resume Next skips controls whose late-bound BackColor
    ''' cannot be set.
    ''' </summary>
    Private Sub TurnColorToWhite()

        On Error Resume Next

        Dim C

        For Each C In Me.Controls
            C.BackColor = Color.White
        Next

        ' The button frame is reset after the loop because the loop has just whitened it too.
        Fme_Pulsantiera.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        Me.BackColor = Color.White

    End Sub

    Private Sub SetLbl_Commento(ByVal Testo As String)
        Lbl_Commento.Text = Testo
    End Sub

    ''' <summary>
    ''' Returns how many running processes and services matched the configured names. List1 always
    ''' holds two header lines and one closing line, hence the minus 3. Example: 2 processes and 1
    ''' service give 6 items, so the result is 3.
    ''' </summary>
    Public Function CaricaProcessi() As Integer
        On Error GoTo Err
        Dim Processi(0 To 200) As Integer
        Dim Programma As Object

        Dim IsLineaValida As Boolean = True
        Dim Indice As Short = 0
        Dim linea As String

        List1.Items.Clear()
        List1.Items.Add("I seguenti programmi programmi sono in esecuzione sul sistema ")
        List1.Items.Add("e potrebbero compromettere l'installazione/aggiornamento del gestionale.")
        'TEST PER RICAVARE NOMI ALTERNATIVI PER L'APPLICATIVO
        tsExeNames = New List(Of String)()
        ' Reads keys Process0, Process1, ... from section CheckProcessiStd of the CHECKSETUP file.
        ' Reading stops at the first missing or empty key, so a gap in the numbering hides every
        ' later entry.
        If System.IO.File.Exists(ApplicationPath & "\" & "CHECKSETUP") Then
            While IsLineaValida

                linea = ReadIniValue(ApplicationPath & "\" & "CHECKSETUP", "CheckProcessiStd", "Process" & Indice.ToString)
                If linea <> "" Then
                    tsExeNames.Add(linea)
                    Indice += 1
                Else
                    IsLineaValida = False
                End If
            End While
        End If
        'PER IL PROCESSO PORTALE
        If File.Exists("CheckProcessiPrs") Then
            Dim objReader As StreamReader = New StreamReader("CheckProcessiPrs")
            While objReader.Peek() <> -1
                ' Every line is added as a process name; blank lines are skipped, since an empty
                ' name would match every service.
                linea = objReader.ReadLine()
                If Trim(linea) <> "" Then tsExeNames.Add(linea)
            End While
            objReader.Close()
            objReader = Nothing
        End If

        ' Names are compared case-insensitively and the setup's own process is excluded. Each
        ' running instance adds its own line, so two copies of one program are counted twice.
        For Each p As Process In Process.GetProcesses()
            For Each Programma In tsExeNames
                If p.ProcessName.ToLower() = Programma.ToString().ToLower() And p.Id <> Process.GetCurrentProcess().Id Then
                    List1.Items.Add(" - " & Programma)
                End If
            Next
        Next
        ' Services are matched against the same name list and add to the count returned below.
        CaricaServizi(tsExeNames)
        List1.Items.Add("Si raccomanda di chiuderli prima di proseguire.")
        Return List1.Items.Count - 3


' On error the handler records ProcResult = 1. The function then ends without a Return, so it
' yields the Integer default of 0.
Err:
        ShowError(Err, "CaricaProcessi")
        Err.Clear()
        ProcResult = 1
    End Function

    ''' <summary>
    ''' Queries WMI for Win32_Service entries through late binding. A running service is added when
    ''' its name contains any listed name as a case-insensitive substring, unless an item starting
    ''' with that name is already in List1. Any error silently ends the scan.
    ''' </summary>
    Public Sub CaricaServizi(ByVal ProcessiLst As List(Of String))
        Dim objWMIService As Object
        Dim colRunningServices As Object
        Dim objItem As Object
        Dim objProcesso As Object
        On Error GoTo Err
        objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}")
        colRunningServices = objWMIService.InstancesOf("Win32_Service")
        For Each objItem In colRunningServices
            For Each objProcesso In ProcessiLst

                If InStr(objItem.Name, objProcesso, CompareMethod.Text) > 0 Then
                    If objItem.State = "Running" Then
                        If List1.FindItemWithText(objItem.Name, True, 0, True) Is Nothing Then
                            List1.Items.Add(objItem.Name)
                        End If
                    End If
                End If
            Next
        Next
        objItem = Nothing
        colRunningServices = Nothing
        Exit Sub
Err:
        Err.Clear()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Runs every requirement check, updates the status icons, lists and flags, and fills
    ''' MDL_SETUP.SourceDirectories. It returns True only when product, minimum version, path and
    ''' system checks all pass.
    ''' </summary>
    Private Function VerificaRequisitiMinimiInstallazione() As Boolean

        'SE LE VERIFICHE 1 e 2 ritornano false la verifica va in errore

        IsValidSystem = True
        IsValidReq = False

        ' Both checks are computed up front. Each of the four combinations below sets its own
        ' label text, messages and the IsValidProduct and IsValidPath flags.
        Dim IsValidProd As Boolean = VerificaCongruenzaProdotto()
        Dim IsPercorsoValido As Boolean = VerificaPercorsoInstallazione()

        List1.Items.Clear()
        List2.Items.Clear()
        List3.Items.Clear()
        List4.Items.Clear()

        ' Clear on the ListView also removes its columns, so the single description column is
        ' added again each time.
        List5Sistema.Clear()
        List5Sistema.Columns.Add("desc", 470)
        '#####controllo sistema
        _Lbl_install_Sistema.Text = "Verifica di sistema"
        picSistema.Image = My.Resources.ResourceManager.GetObject("checked")

        picListSistema.Visible = False


        '#####controllo congruenza e percorso
        If IsValidProd And IsPercorsoValido Then
            _Lbl_Install_9.Text = "Verifica congruenza prodotto"
            picMinReq.Image = My.Resources.ResourceManager.GetObject("checked")
            picListPath.Visible = False
            Me.IsValidProduct = True
            Me.IsValidPath = True
        ElseIf Not IsValidProd And IsPercorsoValido Then
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Il nome del prercorso d'installazione non corrisponde al nome prodotto")
            picMinReq.Image = My.Resources.ResourceManager.GetObject("_error")
            picListPath.Visible = True
            Me.IsValidProduct = False
            Me.IsValidPath = True
        ElseIf IsValidProd And Not IsPercorsoValido Then
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Installare il pordotto in Drive:\SolraDex Software\" & MDL_SETUP.LabelApplicazione)
            picMinReq.Image = My.Resources.ResourceManager.GetObject("_error")
            picListPath.Visible = True
            Me.IsValidProduct = True
            Me.IsValidPath = False
        ElseIf Not IsValidProd And Not IsPercorsoValido Then
            _Lbl_Install_9.Text = "Il prodotto non può essere installato nel percorso scelto"
            List3.Items.Add("Il nome del prercorso d'installazione non corrisponde al nome prodotto")
            List3.Items.Add("Installare il pordotto in NomeDrive:\SolraDex Software\" & MDL_SETUP.LabelApplicazione)
            picMinReq.Image = My.Resources.ResourceManager.GetObject("_error")
            picListPath.Visible = True
            Me.IsValidProduct = False
            Me.IsValidPath = False
        End If


        ' True from these two checks means a problem was found, the opposite of the other checks.
        ' VB's Or evaluates both calls.
        If VerificaRuntime() Or VerificaOS() Then
            picSistema.Image = My.Resources.ResourceManager.GetObject("_error")
            _Lbl_install_Sistema.Text = "Rilevati problemi di sistema"
            picListSistema.Visible = True
            Me.IsValidSystem = False
        End If

        '#####controllo installazioni esistenti e versioni
        If VerificaInstallazioneEsistente() Then
            picComp.Image = My.Resources.ResourceManager.GetObject("checked")
            picLstComp.Visible = False
            IsReqMinVer = True
            If Not ControlloPendingOverwrite() Then
                List5Sistema.Items.Add(New ListViewItem(" - Nell 'installazione sono presenti file di tipo pending, l’installazione "))
                List5Sistema.Items.Add(New ListViewItem("risulta pertanto corrotta ed è necessario reinstallare l’applicazione."))
                List5Sistema.Items.Add(New ListViewItem("(I file pending possono essere causati da aggiornamenti effettuati con "))
                List5Sistema.Items.Add(New ListViewItem("l’applicativo o parte dello stesso in uso da schedulazioni, dallo "))
                List5Sistema.Items.Add(New ListViewItem("startup aperto o da programmi di terze parti)"))
                picSistema.Image = My.Resources.ResourceManager.GetObject("_error")
                _Lbl_install_Sistema.Text = "Rilevati problemi di sistema"
                picListSistema.Visible = True
                IsValidSystem = False
            End If
        Else
            picLstComp.Visible = False
            picComp.Image = My.Resources.ResourceManager.GetObject("_error")
            List2.Items.Add("Nessuna installazione di Gamma rilevata")
            IsReqMinVer = False
        End If
        If VerificaVersioneMinima() Then
            IsReqMinVer = True
            picComp.Image = My.Resources.ResourceManager.GetObject("checked")
            picLstComp.Visible = False
        Else
            IsReqMinVer = False
            picLstComp.Visible = True
            picComp.Image = My.Resources.ResourceManager.GetObject("_error")
        End If

        'OTTIENI BUILD DISPONIBILI
        'PER I PAQUETTI WINDOWS VERIFICA BUILD DISPONIBILI VISUALIZZA COMUNQUE GLI AGGIORNAMENTI PUBBLICATI
        Dim BuildDirectories As String() = Directory.GetDirectories(strCurrentInstLocation, "build *")
        Dim UltimaBuild As String = ""
        ' When no build is installed, "0000000000" is used, so only folders named at or below
        ' "build 0000000000" qualify.
        Dim buildNumberInst As String = IIf(MDL_SETUP.buildInstallata = "", "0000000000", MDL_SETUP.buildInstallata)
        MDL_SETUP.SourceDirectories.Clear()
        If BuildDirectories.Length > 0 Then
            ' After sorting, folders are taken in text order while their name is not above "build
            ' " plus the installed build, and the loop stops at the first higher one. Example:
            ' installed 0000000120 with folders ...100, ...120, ...130 gives SourceDirectories for
            ' 100 and 120, with SourceBuild "build 0000000120". Text ordering matches numeric
            ' order only when build numbers have the same width.
            Array.Sort(BuildDirectories)
            Dim PathParts() As String
            For Each CartellaBuild As String In BuildDirectories
                PathParts = CartellaBuild.Split(Path.DirectorySeparatorChar)
                If PathParts(PathParts.Length - 1).ToLower <= "build " & buildNumberInst Then
                    UltimaBuild = PathParts(PathParts.Length - 1).ToLower
                    MDL_SETUP.SourceBuild = UltimaBuild
                    MDL_SETUP.SourceDirectories.Add(strCurrentInstLocation & "\" & MDL_SETUP.SourceBuild & "\SolraDex Software\" & MDL_SETUP.LabelApplicazione)
                Else
                    Exit For
                End If
            Next
        End If

        '#####controllo antivirus
        If VerificaAntivirus() = False Then
            picSistema.Image = My.Resources.ResourceManager.GetObject("_error")
            _Lbl_install_Sistema.Text = "Rilevati problemi di sistema"
            picListSistema.Visible = True
            Me.IsValidSystem = False
        End If

        '#####controllo task aperti
        If VerificaTaskAperti() Then
            _Lbl_Install_6.Text = "Verifica programmi SolraDex in esecuzione "
            picProc.Image = My.Resources.ResourceManager.GetObject("checked")
            picList.Visible = False
            Me.IsCloseTask = True
        Else
            _Lbl_Install_6.Text = "Rilevati programmi SolraDex in esecuzione"
            picProc.Image = My.Resources.ResourceManager.GetObject("_error")
            picList.Visible = True
            Me.IsCloseTask = False

        End If

        '#####controllo permessi account
        VerificaCredenziali()
        If UtenteIsAdmin Then
            _Lbl_Install_11.Text = "Verifica permessi utente"
            picUser.Image = My.Resources.ResourceManager.GetObject("checked")
            picListUser.Visible = False
        Else
            _Lbl_Install_11.Text = "Verifica account utente non superata "
            picUser.Image = My.Resources.ResourceManager.GetObject("_error")
            picListUser.Visible = True
            List4.Items.Add("L'utente non è Amministratore ")

        End If

        If IsValidProduct And IsReqMinVer And IsValidPath And Me.IsValidSystem Then
            VerificaRequisitiMinimiInstallazione = True
        Else
            VerificaRequisitiMinimiInstallazione = False
        End If
        ' IsValidReq records that the checks have run, whatever their outcome. BeforeChangePanel
        ' uses it to route past the requirements panel.
        Me.IsValidReq = True

    End Function

    ''' <summary>
    ''' Returns False as soon as any file ending in .PendingOverwrite exists in any module folder
    ''' under DestinationDirectory, subfolders included. Missing module folders are skipped, so it
    ''' returns True when none are found.
    ''' </summary>
    Private Function ControlloPendingOverwrite() As Boolean
        Dim ListaModuli As Modulo()
        Dim oModulo As Modulo
        Dim Dirname As String
        Dim arrFiles() As String

        ListaModuli = Engine.GetModuli()

        For Each oModulo In ListaModuli
            Dirname = DestinationDirectory & "\" & oModulo.Cartella1
            If Directory.Exists(Dirname) Then
                arrFiles = Directory.GetFiles(Dirname, "*.PendingOverwrite", SearchOption.AllDirectories)
                For Each SrcFilenameTemp As String In arrFiles
                    Return False
                Next
            End If
        Next
        Return True
    End Function
End Class
