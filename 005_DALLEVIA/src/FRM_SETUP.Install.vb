' Runs the setup wizard's install and uninstall passes and switches its panels. ActivatePanel
' hides every frame, shows the one for the requested step, and sets the navigation buttons,
' captions and default values. For server installs it also sets the Crystal folder that Install
' later upgrades if that folder exists. Install and Uninstall walk the checked items of
' Lvw_Moduli, map each item's name to an entry of Moduli, and pass that module's folder to Engine.
' Install also collects leftover pending-overwrite files into Txt_ErroriInst and sets
' ErroriInstallazione, which the final panel reads to choose its message.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class FRM_SETUP
	Inherits System.Windows.Forms.Form


#Region "Installazione Moduli"
	''' <summary>
	''' Upgrades every checked module from each source directory, then installs fonts, upgrades the
	''' Crystal folder if present, and updates the installation counter. With two source directories
	''' and three checked items, UpgradeModulo runs six times, with source directories in the outer
	''' loop.
	''' </summary>
	Private Sub Install(ByRef Moduli() As Modulo)
        Dim listaFilePendingOverwrite As New List(Of String)

        On Error GoTo InstallErr
        ' Cleared here so that a stop left over from an earlier run does not end this one. It is
        ' checked again after the fonts are installed.
        Engine.StopExecution = False
        Bar_Progress.Visible = True
        ' Both overwrite flags are cleared at the start of each run, so a value left from an
        ' earlier run is not reused.
        SovrascriviTutti = False
        NonSovrascrivereNulla = False
        Me.Cursor = Cursors.AppStarting
        ' The list is disabled so that the checked items cannot change while the loop reads them.
        Lvw_Moduli.Enabled = False
        ' The work runs on the UI thread, so DoEvents lets the cursor, bar and labels repaint
        ' before each long step.
        Application.DoEvents()
        Dim vItem As ListViewItem
        Dim ItmIndex As Short
        Dim strCurDir As String
        ' Creo il file di installazione in corso
        ' viene eliminato nel momento in cui finisce l'istruzione di install
        Dim fsoStream As System.IO.FileStream
        ' Marker file created before any module is touched. It is deleted on normal completion and
        ' in the error handler, so if it is still on disk the last install was interrupted. The
        ' FRAMEWORK\EXE folder must already exist, or File.Create raises and control jumps to InstallErr
        ' before any upgrade.
        fsoStream = System.IO.File.Create(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")
        fsoStream.Close()
        fsoStream = Nothing

        For Each strCurDir In SourceDirectories
            For ItmIndex = 0 To Lvw_Moduli.Items.Count - 1
                vItem = Lvw_Moduli.Items.Item(ItmIndex)
                If vItem.Checked Then
                    vItem.EnsureVisible()
                    ' rimarco
                    vItem.Font = New System.Drawing.Font(vItem.Font, FontStyle.Bold)
                    Lbl_InCorso.Visible = True
                    LBL_ModuloCorrente.Visible = True
                    Bar_Progress.Value = 0
                    ' The item name, minus its first character, is converted to a number, and 1 is
                    ' subtracted to index the zero-based Moduli array. An item named with one
                    ' leading character and then "3" maps to Moduli(2). A non-numeric remainder
                    ' raises and jumps to InstallErr.
                    Lbl_InCorso.Text = "Aggiornamento " & Moduli(Mid(vItem.Name, 2) - 1).Label & " in corso ..."
                    Application.DoEvents()
                    Engine.UpgradeModulo(strCurDir, Moduli(Mid(vItem.Name, 2) - 1).Cartella1)
                    ' rimarco
                    vItem.Font = New System.Drawing.Font(vItem.Font, FontStyle.Regular)
                    ' Verifica per la vecchia gestione dei files.
                    If System.IO.Directory.Exists(DestinationDirectory & "\" & Moduli(Mid(vItem.Name, 2) - 1).Cartella1) Then
                        ' Searches the module's installed folder and all its subfolders for files
                        ' still marked as pending overwrite. For example, with
                        ' DestinationDirectory "C:\App", the file
                        ' "C:\App\MOD\a.dll.PendingOverwrite" is reported as "\MOD\a.dll pending
                        ' presente...". String.Replace is case-sensitive, so only the exact
                        ' ".PendingOverwrite" spelling is removed from the text.
                        For Each file As String In System.IO.Directory.GetFiles(DestinationDirectory & "\" & Moduli(Mid(vItem.Name, 2) - 1).Cartella1, "*.PendingOverwrite", System.IO.SearchOption.AllDirectories)

                            listaFilePendingOverwrite.Add(file)
                            Txt_ErroriInst.Text &= (file.Replace(".PendingOverwrite", "").Replace(DestinationDirectory, "")) & " pending presente, installazione corrotta." & Chr(13) + Chr(10)
                            ' This flag makes the tsFine panel show the error message and the
                            ' Txt_ErroriInst box.
                            ErroriInstallazione = True

                        Next


                    End If

                End If
            Next
        Next

        ' Font and report extension failures go to InstallErr too, so they also remove the marker
        ' file.
        On Error GoTo InstallErr
        Bar_Progress.Value = 0
        LBL_ModuloCorrente.Text = "Installazione Fonts in corso..."
        Lbl_InCorso.Text = "Installazione Fonts in corso..."
        Application.DoEvents()
        OnExecution = True
        Engine.InstallaFont()

        ' A stop requested while fonts were being installed closes the form right away, and the
        ' Crystal and counter steps are skipped.
        If Engine.StopExecution Then
            Me.Close()
            Exit Sub
        End If

        'Cartelle Crystal e Windows
        OnExecution = True
        ' CrystalDirectoryServer is assigned in ActivatePanel only for server installs. Otherwise
        ' it keeps whatever value it already had, and this step is skipped when no such folder
        ' exists.
        If IO.Directory.Exists(CrystalDirectoryServer) Then
            LBL_ModuloCorrente.Text = "Aggiornamento CRUFL in corso..."
            Lbl_InCorso.Text = "Aggiornamento CRUFL in corso..."
            Bar_Progress.Value = 0
            Application.DoEvents()
            OnExecution = True
            Engine.UpgradeCRUFL(New System.IO.DirectoryInfo(CrystalDirectoryServer))
            OnExecution = False
        End If

        ' The counter is updated only when the run reaches this point, without an error and
        ' without a stop.
        Engine.AggiornaProgressivoInstallazione()
        Bar_Progress.Value = 0
        Bar_Progress.Visible = False
        Lbl_InCorso.Visible = False
        LBL_ModuloCorrente.Visible = False
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        ' The marker is removed only after every step has finished, so it stays on disk if the
        ' process dies midway.
        If IO.File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso") Then
            IO.File.Delete(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")
        End If
        Exit Sub

' Any error in the module, font or Crystal steps lands here. The run stops, the marker is removed,
' and the error is reported; the remaining modules are not processed.
InstallErr:
        If IO.File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso") Then
            IO.File.Delete(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")
        End If
        Bar_Progress.Value = 0
        Bar_Progress.Visible = False
        Me.Cursor = Cursors.Default
        ShowError(Err, "Install")
	End Sub
#End Region

#Region "DisInstallazione Moduli"
	''' <summary>
	''' Removes each checked module by its folder name in a single pass, with no source directories
	''' involved, and then removes the Crystal components.
	''' </summary>
	Private Sub Uninstall(ByRef Moduli() As Modulo)

		On Error GoTo errore
		Engine.StopExecution = False
		Lbl_InCorso.Visible = True
		LBL_ModuloCorrente.Visible = True
		Bar_Progress.Visible = True
		Me.Cursor = Cursors.AppStarting
        Bar_Progress.Value = 0
        SovrascriviTutti = False
        NonSovrascrivereNulla = False
        Lbl_InCorso.Text = "Eliminazione moduli in corso..."
        Dim vItem As ListViewItem
        Dim ItmIndex As Short
        For ItmIndex = 0 To Lvw_Moduli.Items.Count - 1
            vItem = Lvw_Moduli.Items.Item(ItmIndex)
            If vItem.Checked Then
                vItem.EnsureVisible()
                ' rimarco
                vItem.Font = New System.Drawing.Font(vItem.Font, FontStyle.Bold)
                Application.DoEvents()
                ' Maps the item name to Moduli the same way Install does: the name without its
                ' first character, minus 1.
                Engine.UninstallModulo(Moduli(Mid(vItem.Name, 2) - 1).Cartella1)
                ' rimarco
                vItem.Font = New System.Drawing.Font(vItem.Font, FontStyle.Regular)
            End If
        Next

        ' Called every time, whether or not a Crystal folder exists and whether or not any item
        ' was checked.
        Engine.UninstallCRUFL()
        Bar_Progress.Value = 0
        Bar_Progress.Visible = False
        Lbl_InCorso.Visible = False
        LBL_ModuloCorrente.Visible = False
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        Exit Sub

' Only the cursor is restored here. The progress bar and labels stay visible while the error is
' shown.
errore:
        Me.Cursor = Cursors.Default
        ShowError(Err, "RemoveInstallation")
        Exit Sub
    End Sub
#End Region

#Region "Gestione Pannelli"
	''' <summary>
	''' Shows the shell folder dialog through the ANSI API. BIF_RETURNONLYFSDIRS limits the choice to file-system
	''' folders. Returns "" when the user cancels or no path is resolved. If an error occurs, a
	''' message is shown and the function returns Nothing.
	''' </summary>
	Public Function BrowseFolder(ByRef hwnd As Integer, ByRef DialogTitle As String) As String
		Dim bInfo As BROWSEINFO
		Dim pidl As Integer
		Dim rtn As Integer
		Dim FullPath As String
        On Error GoTo errore
        bInfo.hOwner = hwnd
        bInfo.lpszTitle = DialogTitle
        bInfo.ulFlags = BIF_RETURNONLYFSDIRS
        bInfo.pszDisplayName = "Directory"
        ' SHBrowseForFolder returns an item ID list for the chosen folder, or 0 on cancel. In that
        ' case SHGetPathFromIDList returns 0 and the else branch yields "".
        pidl = SHBrowseForFolder(bInfo)
        ' The API writes a null-terminated path into this 512-character buffer, so the result is
        ' cut just before the first Chr(0).
        FullPath = Space(512)
        rtn = SHGetPathFromIDList(pidl, FullPath)
        If rtn Then
            BrowseFolder = VB.Left(FullPath, InStr(FullPath, Chr(0), vbTextCompare) - 1)
        Else
            BrowseFolder = ""
        End If
        Exit Function


errore:
        MsgBox("Errore: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, "Errore")
    End Function
#End Region

    ''' <summary>
    ''' Both wizard start labels share this handler. The last part of the sender's name selects
    ''' server or client mode, and the wizard then moves to the local-folder panel.
    ''' </summary>
    Private Sub Lbl_Install_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Lbl_Install_1.Click, _Lbl_Install_0.Click
        ' Splitting "_Lbl_Install_1" on "_" gives "", "Lbl", "Install", "1", so element 3 is "1".
        ' Option Strict Off lets that string convert to Short without a cast.
        Dim Index As Short = CType(eventSender, System.Windows.Forms.Label).Name.Split(New Char() {"_"c})(3)
        Select Case Index
            'Installa Server
            Case 0
                InstallMode = tsEnumInstallType.tsInstallServer
                ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case 1
                InstallMode = tsEnumInstallType.tsInstallClient
                ActivatePanel(tsEnumPannelli.tsScegliLocale)
        End Select
    End Sub

    ''' <summary>
    ''' Recomputes required and free space in KB for the drive of the typed path. It is also called
    ''' directly by ActivatePanel each time the local-folder panel opens.
    ''' </summary>
    Private Sub Txt_DirLocale_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_DirLocale.TextChanged
        Dim Drive As System.IO.DriveInfo

        On Error Resume Next
        ' Uninstall mode skips this work because ActivatePanel hides the space labels in that
        ' mode.
        If Not InstallMode = tsEnumInstallType.tsInstallUninstall Then
            Drive = My.Computer.FileSystem.GetDriveInfo(System.IO.Path.GetPathRoot(Trim(Txt_DirLocale.Text)))

            If GAMMA_SPRINT Then

                RequiredSpace = 3.18836736E+08

            Else

                RequiredSpace = 3.18836736E+08

            End If

            ' A root that cannot be read leaves Drive unset: the free space then shows as 0.
            AvailableSpace = 0
            AvailableSpace = Drive.AvailableFreeSpace

            ' Both byte counts are converted to KB. The required 318,836,736 bytes becomes 311364,
            ' which is shown as "311,364 KB" using the culture's group separator.
            RequiredSpace = RequiredSpace / 1024
            AvailableSpace = AvailableSpace / 1024

            Lbl_SpazioDisponibile.Text = AvailableSpace.ToString("###,###,##0") & " KB"
            Lbl_SpazioRichiesto.Text = RequiredSpace.ToString("###,###,##0") & " KB"

        End If
    End Sub

#Region "Visualizzazione Pannelli"
    ''' <summary>
    ''' Switches the wizard to one step. It hides frames _Fme_0 to _Fme_8, shows the frame for
    ''' Panel, records it in PannelloCorrente, and sets buttons, captions and defaults for that
    ''' step. Any error is shown in a message box and then cleared, which can leave the form with
    ''' every frame hidden.
    ''' </summary>
    Sub ActivatePanel(ByVal Panel As tsEnumPannelli)

        Dim intCounter As Short
        Dim objLib As Object

        On Error GoTo errore

        For intCounter = 0 To 8
            Controls("_Fme_" & intCounter).Visible = False
        Next

        Select Case Panel
            Case tsEnumPannelli.tsBenvenuto
                Controls("_Fme_" & 0).Visible = True
                PannelloCorrente = tsEnumPannelli.tsBenvenuto
                Cmd_Indietro.Visible = False
                ' The welcome panel offers only the exit button; moving forward is done through
                ' the Lbl_Install labels.
                Cmd_Avanti.Visible = False
                Cmd_Fine.Text = "Esci"

            Case tsEnumPannelli.tsScegliLocale
                SetLbl_Commento("Indicare il percorso della directory """ & LabelApplicazione & """ sulla macchina locale. In questa directory saranno allocate le librerie di " & LabelApplicazione & ".")
                Controls("_Fme_" & 1).Visible = True
                PannelloCorrente = tsEnumPannelli.tsScegliLocale
                Cmd_Indietro.Visible = True
                Cmd_Avanti.Visible = True
                Cmd_Avanti.Text = "Avanti >"
                AcceptButton = Cmd_Avanti
                Cmd_Fine.Text = "Esci"
                Lbl_InCorso.Visible = False
                LBL_ModuloCorrente.Visible = False
                ' Concatenating "" turns a Nothing value into an empty string for the text box.
                Txt_DirLocale.Text = DestinationDirectory & ""
                If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                    Lbl_SpazioDisponibile.Visible = False
                    Lbl_SpazioDisponibileW.Visible = False
                    Lbl_SpazioRichiesto.Visible = False
                    Lbl_SpazioRichiestoW.Visible = False
                    SetLbl_Commento("Indicare il percorso principale dell'installazione.")
                Else
                    Lbl_SpazioDisponibile.Visible = True
                    Lbl_SpazioDisponibileW.Visible = True
                    Lbl_SpazioRichiesto.Visible = True
                    Lbl_SpazioRichiestoW.Visible = True
                    SetLbl_Commento("Indicare il percorso della cartella '" & LabelApplicazione & "' sulla macchina locale. In questa directory saranno allocate le librerie di " & LabelApplicazione & ".")
                End If
                Cmd_Avanti.Focus()
                ' Called directly because assigning unchanged text just above does not raise
                ' TextChanged, and the space labels must be refreshed every time the panel opens.
                Txt_DirLocale_TextChanged(Txt_DirLocale, New System.EventArgs())

            Case tsEnumPannelli.tsScegliScript
                SetLbl_Commento("Specificare la directory che contiene gli script SQL di aggiornamento.")
                Controls("_Fme_" & 2).Visible = True
                PannelloCorrente = tsEnumPannelli.tsScegliScript
                Txt_ErrScript.Text = ""
                Cmd_Indietro.Visible = True
                Cmd_Avanti.Visible = True
                Cmd_Avanti.Text = "Avanti >"
                AcceptButton = Cmd_Avanti
                Cmd_Fine.Text = "Esci"
                Txt_DirScript.Text = ScriptDirectory & ""
                Cmd_Avanti.Focus()

            Case tsEnumPannelli.tsConnessione
                SetLbl_Commento("Inserire i parametri per la connessione con SQL Server. Nel caso in cui si disponga di un altro motore RDBMS premere ""Avanti"" e procedere manualmente all'allinamento del database.")
                Controls("_Fme_" & 3).Visible = True
                PannelloCorrente = tsEnumPannelli.tsConnessione
                Cmd_Indietro.Visible = True
                Cmd_Avanti.Visible = True
                Cmd_Avanti.Text = "Avanti >"
                Cmd_Fine.Text = "Esci"
                ' The ProgID is resolved at run time, and Option Strict Off allows the late-bound
                ' GetIni and Get calls below. If the INI read fails, the login falls back to "sa"
                ' and the server falls back to this machine's name.
                objLib = CreateObject("FWBO_ClsStd.CLSFW_LibIni")
                objLib.GetIni("LANDATIA.INI")
                If Not objLib.GetError Then
                    Txt_SaLogin.Text = objLib.GetOwnerName
                    Txt_SaPassword.Text = objLib.GetOwnerPwd
                Else
                    Txt_SaLogin.Text = "sa"
                End If
                If InstallMode = tsEnumInstallType.tsInstallServer Or InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    ' The server name is filled in only when the box is empty, so a value the user
                    ' typed survives going back and returning to this panel. With Option Compare
                    ' Text, this comparison is case-insensitive.
                    If Trim(Txt_SaWorkstation.Text) = "" Then
                        If Not objLib.GetError Then
                            Txt_SaWorkstation.Text = objLib.GetServerName
                        Else
                            Txt_SaWorkstation.Text = ComputerName()
                        End If
                    End If
                    Txt_Database.Visible = False
                    Lbl_Database.Visible = False
                Else
                    Txt_Database.Visible = True
                    Lbl_Database.Visible = True
                End If
                AcceptButton = Cmd_Avanti
                Cmd_Avanti.Focus()

            Case tsEnumPannelli.tsScript
                Txt_ErrScript.Visible = False
                Controls("_Fme_" & 4).Visible = True
                Cmd_Avanti.Text = "Avanti >"
                PannelloCorrente = tsEnumPannelli.tsScript
                Cmd_Fine.Text = "Esci"
                Cmd_Avanti.Visible = True
                SetLbl_Commento("Attendere prego, è in corso la lettura dei database...")
                DisableButtons()
                Lbl_DatabaseServer.Text = SaWorkstation
                Application.DoEvents()
                ' CaricaDatabase returns the number of databases found. When it is zero, choosing
                ' OK re-enables the buttons and leaves this step unchanged, so the user can
                ' restore a backup. Choosing Cancel disables database alignment.
                If CaricaDatabase() = 0 Then
                    If MsgBox("Non è stato rilevato alcun database compatibile con " & LabelApplicazione & ". E' possibile creare un database eseguendo il ripristino da un file di backup. Premere 'OK' nel caso in cui si voglia eseguire il ripristino ora, altrimenti premere 'Annulla'.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, LabelMsgboxApplicazione) = MsgBoxResult.Ok Then
                        EnableButtons()
                        Exit Sub
                    End If
                    Cmd_AllineaDB.Enabled = False
                Else
                    SetLbl_Commento("Allineare i database che necessitano di aggiornamento")
                    AlmenoUnDBAggiornato = False
                End If
                EnableButtons()

            Case tsEnumPannelli.tsInstallaModuli
                SetLbl_Commento("Selezione moduli " & LabelApplicazione)
                Controls("_Fme_" & 5).Visible = True
                PannelloCorrente = tsEnumPannelli.tsInstallaModuli
                Cmd_Indietro.Visible = True
                Cmd_Avanti.Visible = True
                AcceptButton = Cmd_Avanti
                Lvw_Moduli.Enabled = False
                If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                    LST_RIEPILOGO.Visible = False
                    Lvw_Moduli.Visible = True
                    Cmd_Avanti.Text = "Rimuovi"
                    SetLbl_Commento("Rimozione moduli " & LabelApplicazione)
                    Lbl_InCorso.Text = ""
                Else
                    Cmd_Avanti.Text = "Installa"
                    SetLbl_Commento("Aggiornamento moduli " & LabelApplicazione)
                    ' Uninstall mode shows the module list; install mode builds the summary
                    ' instead.
                    ProduciRiepilogo()
                End If
                Cmd_Fine.Text = "Esci"
                Cmd_Avanti.Focus()
                Application.DoEvents()
                Me.Cursor = Cursors.AppStarting
                ' These paths are set only for server installs. Install later upgrades the Crystal
                ' folder only if it exists.
                If InstallMode = tsEnumInstallType.tsInstallServer Then
                    SetupDirectory = strCurrentInstLocation & "\SolraDex Software\" & LabelApplicazione
                    CrystalDirectoryServer = strCurrentInstLocation & "\Windows\Crystal"
                End If
                Me.Cursor = Cursors.Default
                CaricaModuli(Engine.GetModuli())

            Case tsEnumPannelli.tsRequisitiMinimiInstallazione
                PannelloCorrente = tsEnumPannelli.tsRequisitiMinimiInstallazione
                Controls("_Fme_" & 8).Visible = True
                _Lbl_Install_10.Visible = True
                ' When the check fails, both navigation buttons are shown, but Cmd_Avanti keeps
                ' whatever Enabled state it had before.
                If VerificaRequisitiMinimiInstallazione() Then
                    Cmd_Indietro.Visible = True
                    Cmd_Avanti.Visible = True
                    Cmd_Fine.Enabled = True
                    Cmd_Fine.Visible = True
                    _Lbl_Install_10.Text = "Verifica requisiti minimi"
                    Cmd_Avanti.Enabled = True
                Else
                    If Not GAMMA_SPRINT Then
                        SetLbl_Commento("Verifica requisiti minimi d'installazione di Gamma Enterprise")
                    End If
                    _Lbl_Install_10.Visible = True
                    _Lbl_Install_10.Text = "La verifica dei requisiti d'installazione evidenzia situazioni potenzialmente dannose per il processo d'installazione/aggiornamento"
                    Cmd_Indietro.Visible = True
                    Cmd_Avanti.Visible = True
                End If

            Case tsEnumPannelli.tsFine
                SetLbl_Commento("Installazione completata. Premere Fine per terminare.")
                PannelloCorrente = tsEnumPannelli.tsFine
                Controls("_Fme_" & 6).Visible = True
                AcceptButton = Cmd_Fine
                ' ErroriInstallazione is set by Install when pending-overwrite files remain, and
                ' Txt_ErroriInst already holds one line for each such file.
                If ErroriInstallazione Then
                    SetLbl_Commento("Si sono verificati errori nel corso dell'installazione. Premere fine per terminare.")
                    Txt_ErroriInst.Visible = True
                Else
                    SetLbl_Commento("Aggiornamento completato con successo. Premere fine per terminare.")
                    Txt_ErroriInst.Visible = False
                End If
                Cmd_Indietro.Visible = False
                Cmd_Avanti.Visible = False
                Cmd_Fine.Text = "Fine"
                Cmd_Fine.Enabled = True
                Cmd_Fine.Visible = True
                ' The shortcut option is cleared and hidden on the final panel, so it cannot be
                ' changed there.
                Chk_Shortcut.CheckState = CheckState.Unchecked
                Chk_Shortcut.Visible = False
                Cmd_Fine.Focus()
        End Select
        Exit Sub

' Err is cleared after the message so that the error state does not carry over to the caller.
errore:
        MsgBox("Errore: " & Err.Description)
        Err.Clear()
    End Sub
#End Region

End Class
