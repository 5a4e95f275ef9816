' Handles the events of a setup and upgrade wizard form: button clicks move between panels, pick
' folders, update chosen databases, and finish or cancel the wizard. Load fills the shared state:
' application labels, hidden panel frames, the engine, the CD-ROM drive list and the destination
' directory from the registry. The first Activated call then runs Main and shows the welcome
' panel. CaricaDatabase fills LST_DATABASE with each user database and its version, and
' Cmd_AllineaDB_Click passes every checked name with the script recordset to
' Engine.UpdateDatabaseFix. InstallMode, PannelloCorrente, ScriptDirectory and
' DestinationDirectory are shared by the handlers, which read them to pick the next panel or path.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32

Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls for the system list panel; picListSistema gets the same ImageList1 picture as the
    ''' other list pictures on first activation.
    ''' </summary>
    Public WithEvents List5Sistema As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Public WithEvents picListSistema As System.Windows.Forms.PictureBox
    Public WithEvents _Lbl_install_Sistema As System.Windows.Forms.Label
    Public WithEvents picSistema As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Returns how many databases were added to LST_DATABASE. Under On Error Resume Next a failing
    ''' statement is skipped, not reported, so the count and list can be partial; when
    ''' OpenConnection fails the function returns its unassigned value, 0.
    ''' </summary>
    Private Function CaricaDatabase() As Short

        On Error Resume Next

        Dim ADOConnect As SqlConnection
        Dim cmd As SqlCommand
        Dim rst As SqlDataReader
        Dim Sql As String
        Dim conta As Short

        Me.Cursor = Cursors.AppStarting
        Cmd_AllineaDB.Enabled = False

        conta = 0
        LST_DATABASE.Items.Clear()

        If Not OpenConnection(False, "") Then
            Me.Cursor = Cursors.Default
            Cmd_AllineaDB.Enabled = True
            Return CaricaDatabase
        End If

        ' sp_databases returns one row per database with a DATABASE_NAME column; the reader runs
        ' on the shared Gcon_Connect, so that connection must stay open until rst is closed.
        Sql = "EXEC sp_databases"
        cmd = New SqlCommand(Sql, Gcon_Connect)
        rst = cmd.ExecuteReader()
        While rst.Read()
            Dim Item As ListViewItem
            Dim Versione As String

            ' The four system databases are skipped by name; under Option Compare Text the
            ' comparison ignores case, so "MASTER" is skipped too.
            If rst.Item("DATABASE_NAME").ToString <> "master" And rst.Item("DATABASE_NAME").ToString <> "model" And rst.Item("DATABASE_NAME").ToString <> "msdb" And rst.Item("DATABASE_NAME").ToString <> "tempdb" Then
                If IsTMSdatabase(rst.Item("DATABASE_NAME").ToString) Then
                    conta = conta + 1

                    ' Each database gets its own connection so ReadVersion can query it while the
                    ' server-level reader is still open.
                    ADOConnect = OpenADOConnect("Microsoft SQL Server 2005", SaWorkstation, rst.Item("DATABASE_NAME"), SaLogin, SaPassword)
                    Versione = ReadVersion(SaWorkstation, rst.Item("DATABASE_NAME").ToString, ADOConnect)
                    ' The name becomes the item text and the version goes in column 1, which
                    ' Cmd_AllineaDB_Click reads back through SubItems(1).
                    Item = LST_DATABASE.Items.Add(rst.Item("DATABASE_NAME").ToString)
                    Item.SubItems.Add(Versione)

                End If
            End If
        End While
        CaricaDatabase = conta
        rst.Close()
        rst = Nothing
        CloseConnection()

        ' Selecting the first row and focusing the list lets the user check databases from the
        ' keyboard at once.
        If LST_DATABASE.Items.Count > 0 Then
            LST_DATABASE.Items(0).Selected = True
        End If
        LST_DATABASE.Focus()
        Cmd_AllineaDB.Enabled = True

        Me.Cursor = Cursors.Default
        CaricaDatabase = conta
        Err.Clear()
    End Function

    ''' <summary>
    ''' Fills Lvw_Moduli with one checked item per module, keyed by Chiave. If Moduli was never
    ''' allocated, UBound raises an error, Resume Next skips the assignment and k stays Nothing,
    ''' which shows the missing-file message and blocks going forward.
    ''' </summary>
    Private Sub CaricaModuli(ByRef Moduli() As Modulo)

        On Error Resume Next

        Dim i As Short
        Dim Item As ListViewItem
        Dim k As Object

        k = UBound(Moduli)

        If IsNothing(k) Then
            MsgBox("Moduli non caricati, verificare la presenza del file " & My.Application.Info.DirectoryPath & "\Moduli.csv", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            Cmd_Avanti.Enabled = False
        Else

            ' The list is emptied first, since this panel can be shown more than once.
            Lvw_Moduli.Items.Clear()
            ' The bound is inclusive: three modules give UBound 2 and indices 0, 1 and 2.
            For i = 0 To CShort(CDec(k))
                Item = Lvw_Moduli.Items.Add(Moduli(i).Chiave, Moduli(i).Label, "")
                Item.Checked = True
            Next i
            ' Clears any error swallowed inside the loop so it does not reach the caller through
            ' Err.
            Err.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Updates every checked database with the script set. It needs at least one checked row and an
    ''' existing script folder, searched in this order: the current ScriptDirectory,
    ''' ApplicationPath\Script, then each CD-ROM drive's \Script.
    ''' </summary>
    Private Sub Cmd_AllineaDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_AllineaDB.Click

        On Error GoTo Cmd_AllineaDB_ClickErr

        Dim DatabaseTarget As String
        Dim DatabaseVersione As String
        Dim Drive As DriveInfo
        Dim i As Short
        Dim AlmenoUno As Boolean

        ' The overwrite choices are reset on each run so answers from an earlier run are not
        ' reused.
        SovrascriviTutti = False
        NonSovrascrivereNulla = False
        AlmenoUno = False

        ' Only one checked row is needed, so the scan stops at the first.
        For i = 0 To LST_DATABASE.Items.Count - 1
            If LST_DATABASE.Items(i).Checked Then
                AlmenoUno = True
                Exit For
            End If
        Next i

        If Not AlmenoUno Then
            MsgBox("Nessun database selezionato", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            Exit Sub
        End If
        If Not Directory.Exists(ScriptDirectory) Then
            If Directory.Exists(ApplicationPath & "\Script") Then
                ScriptDirectory = New DirectoryInfo(ApplicationPath & "\Script").FullName
            Else
                ' There is no Exit For, so when several CD-ROM drives hold a Script folder the
                ' last one in DriveCollection wins.
                For Each Drive In DriveCollection
                    If Drive.DriveType = DriveType.CDRom Then
                        If Directory.Exists(Drive.Name & "\Script") Then
                            ScriptDirectory = New DirectoryInfo(Drive.Name & "\Script").FullName
                        End If
                    End If
                Next
            End If
            ' A ScriptDirectory that still does not exist means no location was found, so the
            ' update is stopped before any database is touched.
            If Not Directory.Exists(ScriptDirectory) Then
                MsgBox("Cartella Script su CD-ROM non trovata o non raggiungibile. Specificare il percorso delle cartella 'Script' nel pannello precedente.", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
                Exit Sub
            End If
        End If
        Me.Cursor = Cursors.AppStarting
        ' Buttons are disabled before DoEvents so clicks handled during the update cannot start a
        ' second run or change panel.
        DisableButtons()

        System.Windows.Forms.Application.DoEvents()
        ' The script recordset is fetched once and reused for every selected database.
        RstScript = Engine.GetRstScript

        Txt_ErrScript.Text = ""

        For i = 0 To LST_DATABASE.Items.Count - 1

            If LST_DATABASE.Items(i).Checked Then
                DatabaseTarget = LST_DATABASE.Items(i).Text
                DatabaseVersione = LST_DATABASE.Items(i).SubItems(1).Text

                SetLbl_Commento("Attendere prego, è in corso l'aggiornamento del database..." & DatabaseTarget)
                ' Each database gets a banner block in the log box; DoEvents then repaints the
                ' label and log before the long update call.
                Txt_ErrScript.Text = Txt_ErrScript.Text & "*********************************************" & DatabaseTarget & vbCrLf
                Txt_ErrScript.Text = Txt_ErrScript.Text & "* Database: " & DatabaseTarget & vbCrLf
                Txt_ErrScript.Text = Txt_ErrScript.Text & "*********************************************" & vbCrLf & vbCrLf
                System.Windows.Forms.Application.DoEvents()

                Engine.UpdateDatabaseFix(SaWorkstation, DatabaseTarget, SaLogin, SaPassword, RstScript)
            End If

        Next i
        ' Reached only when no error jumped to the handler, so the flag marks a full pass over the
        ' checked databases.
        AlmenoUnDBAggiornato = True

        Txt_ErrScript.Visible = True

        ' The log box takes the place of the list and button once the pass is done.
        Cmd_AllineaDB.Visible = False
        LST_DATABASE.Visible = False

        SetLbl_Commento("Allineare i database che necessitano di aggiornamento.")
        Me.Cursor = Cursors.Default
        Bar_Progress.Value = 0
        Bar_Progress.Visible = False
        EnableButtons()
        Exit Sub

' The error path restores the cursor, progress bar and buttons like the normal path, but leaves
' the list visible and the flag unset.
Cmd_AllineaDB_ClickErr:
        ShowError(Err, "Cmd_AllineaDB_Click")
        SetLbl_Commento("Allineare i database che necessitano di aggiornamento.")
        Me.Cursor = Cursors.Default
        Bar_Progress.Value = 0
        Bar_Progress.Visible = False
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Index 0 picks server install and 1 client install; both continue to the locale panel, and
    ''' any other index does nothing.
    ''' </summary>
    Private Sub Cmd_Install_Click(ByRef Index As Short)

        Select Case Index
            Case 0
                InstallMode = tsEnumInstallType.tsInstallServer

                ActivatePanel(tsEnumPannelli.tsScegliLocale)
            Case 1
                InstallMode = tsEnumInstallType.tsInstallClient

                ActivatePanel(tsEnumPannelli.tsScegliLocale)
        End Select

    End Sub

    Private Sub Cmd_SfogliaClient_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Cmd_SfogliaClient.Click
        On Error GoTo Cmd_SfogliaClient_ClickErr

        Dim DirectoryName As String

        ' An empty result leaves DestinationDirectory and the text box unchanged.
        DirectoryName = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")

        If DirectoryName <> "" Then
            DestinationDirectory = DirectoryName
            Txt_DirLocale.Text = DirectoryName
        End If

        Exit Sub

Cmd_SfogliaClient_ClickErr:
        ShowError(Err, "Cmd_SfogliaClient_Click")
    End Sub

    Private Sub Cmd_SfogliaScript_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Cmd_SfogliaScript.Click
        On Error GoTo Cmd_SfogliaScript_ClickErr

        Dim DirectoryName As String

        ' The chosen folder becomes ScriptDirectory, which Cmd_AllineaDB_Click and the back button
        ' then check for existence.
        DirectoryName = BrowseFolder(Me.Handle.ToInt32, "Selezionare la directory")

        If DirectoryName <> "" Then
            ScriptDirectory = DirectoryName
            Txt_DirScript.Text = DirectoryName
        End If

        Exit Sub

Cmd_SfogliaScript_ClickErr:
        ShowError(Err, "Cmd_SfogliaScript_Click")
    End Sub

    Public Sub Cmd_Avanti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Avanti.Click
        On Error GoTo Cmd_Avanti_ClickErr

        ' Moving forward is left entirely to BeforeChangePanel, which is given the current panel.
        BeforeChangePanel(PannelloCorrente)

        Exit Sub

Cmd_Avanti_ClickErr:
        ShowError(Err, "Cmd_Avanti_Click")
    End Sub

    ''' <summary>
    ''' On the final panel, uninstall mode removes shortcuts, unregisters and ends the process;
    ''' other modes create shortcuts and save the install log. On any earlier panel it closes,
    ''' asking for confirmation except in database-only mode.
    ''' </summary>
    Private Sub Cmd_Fine_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Fine.Click
        On Error GoTo Cmd_Fine_ClickErr

        Dim SfDestinaz As String
        Dim fileStream As StreamWriter
        Dim CommonStartMenu As String

        If PannelloCorrente = tsEnumPannelli.tsFine Then
            If InstallMode = tsEnumInstallType.tsInstallUninstall Then
                ' The shortcut is named after LabelApplicazione in both the common start menu and
                ' the common desktop.
                CommonStartMenu = GetSpecialFolder(SHFolder.fldrCommonStartMenu)

                If File.Exists(CommonStartMenu & "\" & LabelApplicazione & ".lnk") Then
                    File.Delete(CommonStartMenu & "\" & LabelApplicazione & ".lnk")
                End If

                SfDestinaz = GetSpecialFolder(SHFolder.fldrCommonDeskTopDir)

                If File.Exists(SfDestinaz & "\" & LabelApplicazione & ".lnk") Then
                    File.Delete(SfDestinaz & "\" & LabelApplicazione & ".lnk")
                End If
                ' Errors are ignored only around the console shortcut, so failing to delete it
                ' does not stop the uninstall; the handler is restored right after.
                On Error Resume Next
                If File.Exists(SfDestinaz & "\Solradex Management Console.lnk") Then
                    File.Delete(SfDestinaz & "\Solradex Management Console.lnk")
                End If
                Err.Clear()
                On Error GoTo Cmd_Fine_ClickErr

                UnregisterApplication()
                ' End stops the process right after closing, so the TEMP cleanup below is never
                ' reached on uninstall.
                Me.Close()
                End
            Else

                If Chk_Shortcut.CheckState = CheckState.Checked Then
                    CreateShellLink(DestinationDirectory & "\Framework\exe\Startup.exe", "..\..\Desktop", "", LabelApplicazione, False, "$(Programs)", True)
                    CreateShellLink(DestinationDirectory & "\Framework\exe\Startup.exe", "..", "", LabelApplicazione, False, "$(Programs)", True)

                    ' The console shortcut is made only in server mode and only when
                    ' TestConnessione(False) succeeds.
                    If InstallMode = tsEnumInstallType.tsInstallServer Then
                        If TestConnessione(False) Then
                            CreateShellLink(DestinationDirectory & "\Framework\exe\Solradex Management Console.exe", "..\..\Desktop", "", "Solradex Management Console", False, "$(Programs)", True)
                        End If
                    End If
                End If

                ' The log name carries today's date as day, month and four-digit year with no
                ' separators; False overwrites a log already written the same day.
                fileStream = New StreamWriter(DestinationDirectory & "\Framework\exe\LogUpgrade" & Today.ToString("ddMMyyyy") & ".txt", False)
                fileStream.Write(Txt_ErroriInst.Text)
                fileStream.Close()
                fileStream = Nothing


                Me.Close()

            End If
            ' ScriptLog.ini in the user's TEMP folder is removed after a normal finish.
            If File.Exists(Environ("TEMP") & "\ScriptLog.ini") Then
                File.Delete(Environ("TEMP") & "\ScriptLog.ini")
            End If
        Else
            ' Database-only mode closes without asking, as leaving it does not leave an install
            ' half done.
            If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                Me.Close()
            ElseIf MsgBox("Uscendo dal programma l'installazione non sarà completata. Uscire?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, LabelMsgboxApplicazione) = MsgBoxResult.Yes Then
                Me.Close()
            End If
        End If

Exit Sub
' After an error the form is still closed, so Fine always ends the wizard.
Cmd_Fine_ClickErr:
        ShowError(Err, "Cmd_Fine_Click")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks the previous panel from the current one and, where paths differ, from InstallMode; the
    ''' welcome and final panels have no previous step.
    ''' </summary>
    Private Sub Cmd_Indietro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Indietro.Click

        On Error GoTo Cmd_Indietro_ClickErr

        Select Case PannelloCorrente
            Case tsEnumPannelli.tsBenvenuto

            Case tsEnumPannelli.tsScegliLocale

                ActivatePanel(tsEnumPannelli.tsBenvenuto)
            Case tsEnumPannelli.tsScegliScript

                ActivatePanel(tsEnumPannelli.tsConnessione)
            Case tsEnumPannelli.tsConnessione

                Select Case InstallMode
                    Case tsEnumInstallType.tsInstallUninstall

                        ActivatePanel(tsEnumPannelli.tsScegliLocale)
                    Case tsEnumInstallType.tsInstallServer

                        ActivatePanel(tsEnumPannelli.tsRequisitiMinimiInstallazione)
                    Case tsEnumInstallType.tsInstallClient

                        ActivatePanel(tsEnumPannelli.tsScegliLocale)
                    Case tsEnumInstallType.tsInstallDatabase

                        ActivatePanel(tsEnumPannelli.tsBenvenuto)
                End Select
            Case tsEnumPannelli.tsScript

                If InstallMode = tsEnumInstallType.tsInstallDatabase Then
                    ActivatePanel(tsEnumPannelli.tsScegliScript)
                ElseIf InstallMode = tsEnumInstallType.tsInstallServer Then
                    ActivatePanel(tsEnumPannelli.tsConnessione)
                Else
                    ActivatePanel(tsEnumPannelli.tsScegliLocale)
                End If
            Case tsEnumPannelli.tsInstallaModuli

                ' Re-enabled because CaricaModuli disables it when the module list could not be
                ' loaded.
                Cmd_Avanti.Enabled = True
                If InstallMode = tsEnumInstallType.tsInstallServer Then
                    ' Server mode goes back to the connection panel only if ScriptDirectory
                    ' exists, otherwise to the locale panel.
                    If Not Directory.Exists(ScriptDirectory) Then
                        ActivatePanel(tsEnumPannelli.tsScegliLocale)
                    Else
                        ActivatePanel(tsEnumPannelli.tsConnessione)
                    End If
                End If

                If InstallMode = tsEnumInstallType.tsInstallClient Then
                    ActivatePanel(tsEnumPannelli.tsScegliLocale)
                End If
            Case tsEnumPannelli.tsRequisitiMinimiInstallazione
                ' Going back from the requirements panel clears the check result, so it has to be
                ' set again before moving on.
                IsValidReq = False
                ActivatePanel(tsEnumPannelli.tsScegliLocale)

            Case tsEnumPannelli.tsPrerequisiti
                ActivatePanel(tsEnumPannelli.tsInstallaModuli)
            Case tsEnumPannelli.tsFine

        End Select

Exit Sub
Cmd_Indietro_ClickErr:
        ShowError(Err, "Cmd_Indietro_Click")
    End Sub

    ''' <summary>
    ''' Activated fires every time the form gets focus; PrimaVolta, set True in Load, limits the
    ''' body to the first call.
    ''' </summary>
    Private Sub FRM_SETUP_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        On Error GoTo Form_ActivateErr

        If PrimaVolta Then
            PrimaVolta = False
        Else
            Exit Sub
        End If

        picList.Image = ImageList1.Images(3)
        picListPath.Image = ImageList1.Images(3)
        picLstComp.Image = ImageList1.Images(3)
        picListUser.Image = ImageList1.Images(3)
        picListSistema.Image = ImageList1.Images(3)

        ' Main runs only after Load has set the labels, paths and engine it relies on.
        Main()

        ' Carica label

        Me.Text = LabelApplicazione & " Sel Upgrade "

        ActivatePanel(tsEnumPannelli.tsBenvenuto)

        Exit Sub
Form_ActivateErr:
        ShowError(Err, "Form_Activate")

    End Sub

    Private Sub FRM_SETUP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo Form_LoadErr

        Dim DrivesTrovate As DriveInfo()
        Dim Drive As DriveInfo

        ' GAMMA_SPRINT is set when the trimmed, lowercased executable file name contains the fixed
        ' marker; it then swaps the labels, backup paths and banner below.
        GAMMA_SPRINT = Not (Path.GetFileName(Application.ExecutablePath).Trim.ToLower.IndexOf("gamma sprint") = -1)

        ApplicationPath = My.Application.Info.DirectoryPath

        ' A trailing backslash is trimmed so later joins such as ApplicationPath & "\Script" do
        ' not produce a double separator.
        If MDL_SETUP.Right(ApplicationPath, 1) = "\" Then
            ApplicationPath = MDL_SETUP.Left(ApplicationPath, Len(ApplicationPath) - 1)
        End If

        If GAMMA_SPRINT Then

            LabelApplicazione = "Gamma Sprint"
            LabelMsgboxApplicazione = "Gamma Sprint Sel Upgrade"
            RelPathBackupFile = "\Backup\GAMMASPRINT"
            BackupFileVuoto = "GAMMASPRINT"
            Banner.Image = My.Resources.bannergs


        End If

        Dim i As Short
        ' Frames _Fme_0 to _Fme_7 are hidden so ActivatePanel can show one at a time; a missing
        ' name raises an error that skips the rest of Load.
        For i = 0 To 7
            Me.Controls.Item("_Fme_" & i).Visible = False
        Next i

        PrimaVolta = True
        ErroriInstallazione = False

        CrystalDirectory = WindowsDirectory() & "\Crystal"

        CreatePath(CrystalDirectory)

        OnExecution = False

        SovrascriviTutti = False
        NonSovrascrivereNulla = False

        ' The engine gets a reference back to this form.
        Engine = New CLS_ENGINE
        Engine.MainForm = Me
        'Aggiungo la collection dei drive
        DriveCollection = New Collection
        ' Only CD-ROM drives are kept; Cmd_AllineaDB_Click searches them for a Script folder.
        DrivesTrovate = DriveInfo.GetDrives
        For Each Drive In DrivesTrovate
            If Drive.DriveType() = DriveType.CDRom Then
                DriveCollection.Add(Drive)
            End If
        Next

        'Carico varibili di ambiente dal registry
        DestinationDirectory = GetRegValue(RegistryHive.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\SolraDex " & LabelApplicazione, "InstallLocation", "")

        ' The registry key name uses LabelApplicazione, so it is read after the label is chosen; a
        ' missing or empty value falls back to a fixed folder under C:.
        If DestinationDirectory = "" Then
            DestinationDirectory = "C:\SolraDex Software\" & LabelApplicazione

        End If

        Exit Sub

Form_LoadErr:
        ShowError(Err, "Form_Load")

    End Sub
    ''' <summary>
    ''' Raises FormScaricato, drops the engine and drive list, and removes the setupincorso marker
    ''' under the destination folder.
    ''' </summary>
    Private Sub FRM_SETUP_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim i As Short

        On Error Resume Next

        RaiseEvent FormScaricato()
        MainForm = Nothing

        Engine = Nothing

        ' Count is read once at loop start and each Remove(1) shifts the rest down, so three
        ' drives mean three removals of item 1, leaving it empty.
        For i = 1 To DriveCollection.Count
            DriveCollection.Remove(1)
        Next

        DriveCollection = Nothing

        If File.Exists(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso") Then
            File.Delete(DestinationDirectory & "\FRAMEWORK\EXE\setupincorso")
        End If


    End Sub

    ''' <summary>
    ''' DoEvents repaints the buttons at once, before control returns to the caller.
    ''' </summary>
    Private Sub EnableButtons()
        On Error GoTo EnableButtonsErr

        Cmd_Avanti.Enabled = True
        Cmd_Indietro.Enabled = True
        Cmd_AllineaDB.Enabled = True

        System.Windows.Forms.Application.DoEvents()

Exit Sub
EnableButtonsErr:
        ShowError(Err, "EnableButtons")
    End Sub

    ''' <summary>
    ''' Disables navigation and the database button so a long operation cannot be started again or
    ''' left midway; DoEvents shows the change before it begins.
    ''' </summary>
    Private Sub DisableButtons()


        On Error GoTo DisableButtonsErr

        Cmd_Indietro.Enabled = False
        Cmd_Avanti.Enabled = False

        Cmd_AllineaDB.Enabled = False

        System.Windows.Forms.Application.DoEvents()

Exit Sub
DisableButtonsErr:
        ShowError(Err, "DisableButtons")
    End Sub

End Class
