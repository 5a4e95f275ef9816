' Installs, upgrades and removes application modules, and runs their database scripts. Module
' folders or zip archives under a source tree are copied or extracted into DestinationDirectory,
' with components unregistered before they are overwritten or deleted and registered again
' afterwards. SQL scripts are collected into a DataTable and run one by one through a hidden
' command-line process. The fields DirNumFiles and DirCurNumFiles are shared by every directory
' walker to drive mMainForm.Bar_Progress, so each top-level call sets the total and resets the
' count before the recursive walk adds to it. Most failures are not raised: they are appended as
' text lines to the form's error boxes and flagged in ErroriInstallazione, and MainForm must be
' set before any routine that touches the form.
Option Compare Text
Imports System.io
Imports System.Linq
Imports Ionic.Zip
Friend Class CLS_ENGINE
    ''' <summary>
    ''' Passed to WaitForSingleObject so the wait for the script process has no time limit; as a
    ''' signed Integer, -1 has the same bits as the all-ones value the call expects.
    ''' </summary>
    Const INFINITE As Integer = -1
    ''' <summary>
    ''' Every label, progress bar and error box update goes through this reference, so the MainForm
    ''' setter must run before any upgrade, uninstall or script routine.
    ''' </summary>
    Private mMainForm As FRM_SETUP

    ''' <summary>
    ''' Read by the file loops after each file; when True, the current loop returns at once and
    ''' leaves the folder partly processed.
    ''' </summary>
    Public StopExecution As Boolean

    ''' <summary>
    ''' Total number of files for the running operation and the denominator of every progress value.
    ''' It is declared without a type, so the arithmetic on it is late-bound.
    ''' </summary>
    Private DirNumFiles
    ''' <summary>
    ''' Number of files handled so far. It is reset by each top-level operation and increased by the
    ''' walkers, including across recursive calls.
    ''' </summary>
    Private DirCurNumFiles

    ''' <summary>
    ''' Only cleared in ReleaseForms; RieseguiScript declares a local of the same name, which hides
    ''' this field inside that function.
    ''' </summary>
    Private Frm_AskOpt As FRM_OPTIONS

    Private RowsNumber
    Private EffectiveRowsNumber

    ''' <summary>
    ''' Filled by CaricaReleaseIni from release.ini and exposed by VersioneProdottoRelease; it stays
    ''' Nothing if that file is missing.
    ''' </summary>
    Private Version As String
    ''' <summary>
    ''' Filled by CaricaReleaseIni and exposed by PrerequisitoVersioneRelease.
    ''' </summary>
    Private minVersion As String

    ''' <summary>
    ''' Holds the archive opened by UpgradeDirectoryZip. UpgradeFileZip looks its entry up by name
    ''' in this object, so UpgradeFileZip works only while UpgradeDirectoryZip has the archive open.
    ''' </summary>
    Private ZipManager

    Friend WriteOnly Property MainForm() As FRM_SETUP
        Set(ByVal Value As FRM_SETUP)
            mMainForm = Value
        End Set
    End Property


    Public ReadOnly Property VersioneProdottoRelease() As String
        Get
            VersioneProdottoRelease = Version
        End Get
    End Property

    Public ReadOnly Property PrerequisitoVersioneRelease() As String
        Get
            PrerequisitoVersioneRelease = minVersion
        End Get
    End Property

    ''' <summary>
    ''' Chooses the layout by module name. DOC and HELP extract one archive,
    ''' "&lt;Modulo&gt;\&lt;Modulo&gt;.zip". RISORSE copies the XMLTables and Runtime subtrees. Any
    ''' other module extracts "&lt;MODULO&gt;_&lt;SUB&gt;.zip" from each EXE, RPT or NET subfolder.
    ''' For example, with SourceDirectory "D:\Src" and Modulo "abc", the EXE step extracts
    ''' "D:\Src\ABC\EXE\ABC_EXE.zip" into DestinationDirectory &amp; "\ABC\EXE".
    ''' </summary>
    Friend Sub UpgradeModulo(ByVal SourceDirectory As String, ByVal Modulo As String)
        ' Under Resume Next a failing statement is skipped and the next one runs. A missing source
        ' folder therefore makes the walkers do nothing, with no message.
        On Error Resume Next
        Dim DirectoryOri As String
        Dim DirectoryDest As String
        Dim DirectoryInfoDest As DirectoryInfo
        Dim CurrentDirectory As DirectoryInfo
        Dim SourceDirectoryInfo As DirectoryInfo

        Dim DirectoryInfoOri As DirectoryInfo
        Dim FileOri As String

        ' Clears the "yes to all" answer that RieseguiScript records, so an earlier choice is not
        ' carried into this run.
        SovrascriviTutti = False

        ' The upper-cased name is used both in the labels and in the built paths. Option Compare
        ' Text already makes the string comparisons below case-insensitive.
        Modulo = UCase(Modulo)

        ' The zip branches reset both counters again from the archive's entry count. Only the
        ' RISORSE branch depends on the zero values set here.
        DirCurNumFiles = 0
        DirNumFiles = 0
        If Modulo = "DOC" Or Modulo = "HELP" Then
            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 1/1 (Documenti)"
            mMainForm.Lbl_InCorso.Text = ""
            DirectoryOri = SourceDirectory & "\" & Modulo
            DirectoryDest = DestinationDirectory & "\" & Modulo

            FileOri = DirectoryOri & "\" & Modulo & ".zip"
            UpgradeDirectoryZip(FileOri, DirectoryDest, "")
        ElseIf Modulo = "RISORSE" Then
            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & "\XMLTables - Passo 1/1 (Archivi XML)"
            mMainForm.Lbl_InCorso.Text = ""
            DirectoryOri = SourceDirectory & "\Risorse\XMLTables"
            DirectoryDest = DestinationDirectory & "\Risorse\XMLTables"
            ' Totals are added just before each walk, and the first walk does not reset the count.
            ' For example, with 10 files in XMLTables and 30 in Runtime, the bar fills to 10/10
            ' first; the total then becomes 40 and the count goes on from 10 to 40.
            DirNumFiles = DirNumFiles + GetDirectoryFileCount(DirectoryOri, True)

            UpgradeDirectory(DirectoryOri, DirectoryDest)

            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & "\Runtime - Passo 1/1 (Runtime)"
            mMainForm.Lbl_InCorso.Text = ""
            DirectoryOri = SourceDirectory & "\Risorse\Runtime"
            DirectoryDest = DestinationDirectory & "\Risorse\Runtime"
            DirNumFiles = DirNumFiles + GetDirectoryFileCount(DirectoryOri, True)
            ' The Runtime tree uses the copy-if-missing walker, so files that already exist there
            ' are never replaced.
            UpgradeDirectoryRuntime(DirectoryOri, DirectoryDest)
        Else

            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo

            DirectoryOri = SourceDirectory & "\" & Modulo
            SourceDirectoryInfo = New DirectoryInfo(DirectoryOri)

            If SourceDirectoryInfo Is Nothing Then Exit Sub

            DirectoryDest = DestinationDirectory & "\" & Modulo
            DirectoryInfoDest = CreatePath(DirectoryDest)

            ' Only subfolders named EXE, RPT or NET take part, in the order GetDirectories returns
            ' them. Any other subfolder is ignored.
            For Each CurrentDirectory In SourceDirectoryInfo.GetDirectories()
                Select Case UCase(CurrentDirectory.Name)
                    Case "EXE":
                        mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 1/2 (Programmi)"
                        mMainForm.Lbl_InCorso.Text = ""
                        ' The archive name is built from the module folder's name and the
                        ' upper-cased subfolder name, while the destination keeps the subfolder
                        ' name as it appears on disk.
                        FileOri = CurrentDirectory.FullName & "\" & SourceDirectoryInfo.Name & "_" & UCase(CurrentDirectory.Name) & ".zip"
                        ' Of the SubModule values, UpgradeDirectoryZip tests only for "NET", so
                        ' EXE and RPT archives are extracted the same way.
                        UpgradeDirectoryZip(FileOri, DirectoryDest & "\" & CurrentDirectory.Name, "EXE")
                    Case "RPT":
                        mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 2/2 (Modelli di stampa)"
                        mMainForm.Lbl_InCorso.Text = ""
                        FileOri = CurrentDirectory.FullName & "\" & SourceDirectoryInfo.Name & "_" & UCase(CurrentDirectory.Name) & ".zip"
                        UpgradeDirectoryZip(FileOri, DirectoryDest & "\" & CurrentDirectory.Name, "RPT")
                    Case "NET":
                        mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 2/3 (Programmi .NET)"
                        mMainForm.Lbl_InCorso.Text = ""
                        FileOri = CurrentDirectory.FullName & "\" & SourceDirectoryInfo.Name & "_" & UCase(CurrentDirectory.Name) & ".zip"
                        UpgradeDirectoryZip(FileOri, DirectoryDest & "\" & CurrentDirectory.Name, "NET")

                End Select
            Next
        End If
        Exit Sub
ErrHandler:
        ShowError(Err, "UpgradeModulo")
    End Sub

    ''' <summary>
    ''' Removes a module's files from the same layout UpgradeModulo writes. Each branch counts the
    ''' files first, so that the bar can run down from 100 as files are deleted. Folders themselves
    ''' are not removed, only the files in them.
    ''' </summary>
    Friend Sub UninstallModulo(ByVal Modulo As String)
        On Error Resume Next
        Dim DirectoryDest As String
        Dim SourceDirectoryInfo As DirectoryInfo
        Dim CurrentDirectory As DirectoryInfo

        Modulo = UCase(Modulo)

        Select Case UCase(Modulo)
            Case "HELP", "DOC"
                DirectoryDest = DestinationDirectory & "\" & Modulo
                ' The total is taken before deleting, because afterwards the files are gone and
                ' could no longer be counted.
                DirNumFiles = GetDirectoryFileCount(DirectoryDest, True)

                DirCurNumFiles = 0
                UninstallDirectory(DirectoryDest)

            Case "RISORSE"
                DirectoryDest = DestinationDirectory & "\" & Modulo & "\XMLTables"

                DirNumFiles = GetDirectoryFileCount(DirectoryDest, True)

                DirCurNumFiles = 0
                UninstallDirectory(DirectoryDest)


                ' The Runtime subtree resets both counters, so the bar starts again from full for
                ' this second phase.
                DirectoryDest = DestinationDirectory & "\" & Modulo & "\Runtime"
                DirNumFiles = GetDirectoryFileCount(DirectoryDest, True)
                DirCurNumFiles = 0

                UninstallDirectoryRuntime(DirectoryDest)

            Case Else
                DirectoryDest = DestinationDirectory & "\" & Modulo
                SourceDirectoryInfo = New DirectoryInfo(DirectoryDest)
                DirNumFiles = 0
                ' First pass: sums the totals of all EXE, RPT and NET subfolders, so the second
                ' pass can show one continuous countdown.
                For Each CurrentDirectory In SourceDirectoryInfo.GetDirectories()
                    If UCase(CurrentDirectory.Name) = "EXE" Or UCase(CurrentDirectory.Name) = "RPT" Or UCase(CurrentDirectory.Name) = "NET" Then
                        DirNumFiles = DirNumFiles + GetDirectoryFileCount(CurrentDirectory.FullName, True)
                    End If
                Next
                DirCurNumFiles = 0
                For Each CurrentDirectory In SourceDirectoryInfo.GetDirectories()
                    If UCase(CurrentDirectory.Name) = "EXE" Or UCase(CurrentDirectory.Name) = "RPT" Or UCase(CurrentDirectory.Name) = "NET" Then
                        ' Only the NET folder is passed isNet = True, which switches that folder's
                        ' handling to type-library based unregistration.
                        UninstallDirectory(CurrentDirectory.FullName, UCase(CurrentDirectory.Name) = "NET")
                    End If
                Next

        End Select
        Exit Sub
ErrHandler:
        ShowError(Err, "UninstallModulo")
    End Sub

    ''' <summary>
    ''' Deletes every non-INI file in a folder and then recurses into its subfolders. In a .NET
    ''' folder each DLL paired with a .TLB is unregistered first; otherwise, ActiveX components are
    ''' unregistered file by file before deletion. A file still present after Delete is reported,
    ''' except the setup executable.
    ''' </summary>
    Friend Sub UninstallDirectory(ByRef DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)
        On Error Resume Next
        Dim CurrentFile As FileInfo
        Dim fileName As String
        Dim DestinationDir As New DirectoryInfo(DestinationDirectoryPath)

        Dim CurrentDirectory As DirectoryInfo
        Dim SubDirectory As String
        Dim FSecure As Security.AccessControl.FileSecurity


        'eventuale coda di files per nettificazioni
        If isNet Then
            For Each CurrentFile In DestinationDir.GetFiles()
                If CurrentFile.Extension.ToUpper = ".TLB" Then
                    ' The pairing is by base name: "Foo.tlb" in the folder causes
                    ' "<folder>\Foo.dll" to be unregistered.
                    If Not DllUnregisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(CurrentFile.FullName) & ".dll") Then
                        'setup manutentivo delle deregistrazioni
                        FSecure = IO.File.GetAccessControl(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(CurrentFile.FullName) & ".dll")
                        ' On a failed unregistration, the current user is granted full control of
                        ' the DLL and its attributes are reset to Normal, which clears read-only.
                        ' The TLB gets the same treatment before the call is tried a second time.
                        FSecure.AddAccessRule(New Security.AccessControl.FileSystemAccessRule(Environment.UserName, Security.AccessControl.FileSystemRights.FullControl, Security.AccessControl.AccessControlType.Allow))
                        IO.File.SetAccessControl(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(CurrentFile.FullName) & ".dll", FSecure)
                        IO.File.SetAttributes(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(CurrentFile.FullName) & ".dll", FileAttributes.Normal)
                        FSecure = IO.File.GetAccessControl(CurrentFile.FullName)
                        FSecure.AddAccessRule(New Security.AccessControl.FileSystemAccessRule(Environment.UserName, Security.AccessControl.FileSystemRights.FullControl, Security.AccessControl.AccessControlType.Allow))
                        IO.File.SetAccessControl(CurrentFile.FullName, FSecure)
                        IO.File.SetAttributes(CurrentFile.FullName, FileAttributes.Normal)
                        If Not DllUnregisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(CurrentFile.FullName) & ".dll") Then
                            ' Under Resume Next, Err still holds the last skipped error, so its
                            ' description, when present, is appended to the message; otherwise the
                            ' line ends with a period.
                            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & CurrentFile.FullName & " non deregistrato" & IIf(CStr(Err.Description & "") <> "", ": " & Err.Description, ".") & vbCrLf
                        End If
                    End If
                End If
            Next
        End If

        'gestione files
        CurrentFile = Nothing
        For Each CurrentFile In DestinationDir.GetFiles()
            ' INI files are left in place and skip the counter increment below. With any INI
            ' present, the countdown therefore stops above zero.
            fileName = GetFileExtension(CurrentFile.Name)
            Select Case UCase(fileName)
                Case "INI":
                    Continue For
                Case Else
                    mMainForm.Lbl_InCorso.Text = "Eliminazione file " & CurrentFile.Name
                    ' Lets the label repaint and pending UI events run between files.
                    System.Windows.Forms.Application.DoEvents()
                    If Not isNet Then
                        ' Executables are unregistered differently from libraries, hence the .EXE
                        ' flag.
                        If IsActiveXComponent(CurrentFile.Name) Then
                            UnregisterActiveXComponent(CurrentFile.FullName, CurrentFile.Extension.ToUpper = ".EXE")
                        End If
                    End If

                    ' The full path is kept before Delete, so the existence test checks the same
                    ' file afterwards.
                    fileName = CurrentFile.FullName
                    File.Delete(CurrentFile.FullName)
                    ' A failed Delete is skipped under Resume Next, so this existence check is the
                    ' only test of whether the file went away.
                    If File.Exists(fileName) Then
                        If UCase(CurrentFile.Name) <> UCase(LabelApplicazione & " SETUP.EXE") Then
                            ErroriInstallazione = True
                            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & fileName & " non eliminato." & vbCrLf
                        End If
                    End If

            End Select
            ' Exit Sub returns only from this level of the recursion. A parent call then goes on
            ' to its next subfolder, and that subfolder still handles one file before it reaches
            ' its own check.
            If StopExecution Then Exit Sub
            DirCurNumFiles = DirCurNumFiles + 1
            ' The bar counts down. For example, with 40 files in total and 10 deleted, the value
            ' is 100 - (10/40)*100 = 75.
            mMainForm.Bar_Progress.Value = 100 - ((DirCurNumFiles / DirNumFiles) * 100)
        Next

        'gestione dirs
        For Each CurrentDirectory In DestinationDir.GetDirectories()
            SubDirectory = CurrentDirectory.FullName
            ' Subfolders are walked with isNet left False, so type-library unregistration only
            ' happens in the top NET folder, while ActiveX unregistration applies below it.
            UninstallDirectory(SubDirectory)
        Next

        CurrentFile = Nothing
        DestinationDir = Nothing
        CurrentDirectory = Nothing


    End Sub

    ''' <summary>
    ''' Deletes every file at this level, INI files included, with no unregistration. Subfolders go
    ''' through UninstallDirectory, so INI files are kept there and components are unregistered
    ''' there.
    ''' </summary>
    Friend Sub UninstallDirectoryRuntime(ByRef DestinationDirectoryPath As String)
        On Error Resume Next
        Dim CurrentFile As FileInfo
        Dim fileName As String
        Dim DestinationDir As New DirectoryInfo(DestinationDirectoryPath)
        Dim CurrentDirectory As DirectoryInfo
        Dim SubDirectory As String

        For Each CurrentFile In DestinationDir.GetFiles()
            mMainForm.Lbl_InCorso.Text = "Eliminazione file " & CurrentFile.Name
            System.Windows.Forms.Application.DoEvents()

            fileName = CurrentFile.FullName
            File.Delete(CurrentFile.FullName)
            If File.Exists(fileName) Then
                ErroriInstallazione = True
                mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & fileName & " non eliminato." & vbCrLf
            End If

            If StopExecution Then Exit Sub
            DirCurNumFiles = DirCurNumFiles + 1
            ' The same countdown formula as in UninstallDirectory, shared with the total that
            ' UninstallModulo set for the Runtime phase.
            mMainForm.Bar_Progress.Value = 100 - ((DirCurNumFiles / DirNumFiles) * 100)
        Next

        For Each CurrentDirectory In DestinationDir.GetDirectories()
            SubDirectory = CurrentDirectory.FullName
            UninstallDirectory(SubDirectory)
        Next

        CurrentFile = Nothing
        DestinationDir = Nothing
        CurrentDirectory = Nothing

    End Sub

    ''' <summary>
    ''' Copies the files whose names begin with CRUFL, plus the two named batch files, from the
    ''' given folder into CrystalDirectory through UpgradeFile. The loop variable named File hides
    ''' System.IO.File inside this routine, so File.Name here is the FileInfo's name.
    ''' </summary>
    Friend Sub UpgradeCRUFL(ByRef SourceDirectory As DirectoryInfo)
        On Error GoTo ErrHandler
        Dim File As FileInfo
        Dim FilePath As String, DestinationFilePath As String
        For Each File In SourceDirectory.GetFiles()
            ' The prefix test takes the first five characters of the name, so "crufl_x.dll" and
            ' "CRUFL.DLL" both match.
            If UCase(Left(File.Name, 5)) = "CRUFL" Or UCase(File.Name) = "DEREGCRUFL.BAT" Or UCase(File.Name) = "AGGCRUFL.BAT" Then
                ' The matches are added to whatever DirNumFiles already holds, while
                ' DirCurNumFiles is reset below, so the caller decides whether the total starts
                ' from zero.
                DirNumFiles = DirNumFiles + 1
            End If
        Next

        DirCurNumFiles = 0
        For Each File In SourceDirectory.GetFiles()
            FilePath = File.FullName
            If UCase(Left(File.Name, 5)) = "CRUFL" Or UCase(File.Name) = "DEREGCRUFL.BAT" Or UCase(File.Name) = "AGGCRUFL.BAT" Then
                DestinationFilePath = CrystalDirectory & "\" & File.Name
                UpgradeFile(File.FullName, DestinationFilePath)

                If StopExecution Then Exit Sub

                DirCurNumFiles = DirCurNumFiles + 1
                ' Only the progress update runs under Resume Next, so an out-of-range value is
                ' skipped rather than sent to ErrHandler. The handler is restored right after.
                On Error Resume Next
                mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100
                On Error GoTo Errhandler
            End If
        Next
        Exit Sub
ErrHandler:
        ' Any other error shows a message box and ends the routine, and the remaining files are
        ' not copied.
        MsgBox("Errore n. " & Err.Number & " " & Err.Description & ". UpgradeCRUFL", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
    End Sub

    ''' <summary>
    ''' Unregisters and deletes each CRUFL-prefixed file in the Crystal folder under the Windows
    ''' directory. Failures are reported in the error box rather than raised.
    ''' </summary>
    Friend Sub UninstallCRUFL()
        On Error Resume Next
        Dim CurrentFile As FileInfo
        Dim FilePath As String
        mMainForm.Lbl_InCorso.Text = "Rimozione CRUFL in corso..."
        System.Windows.Forms.Application.DoEvents()

        DirCurNumFiles = 0
        Dim SourceDirectory As New DirectoryInfo(WindowsDirectory() & "\Crystal")

        If SourceDirectory Is Nothing Then
        Else
            For Each CurrentFile In SourceDirectory.GetFiles()
                If UCase(Left(CurrentFile.Name, 5)) = "CRUFL" Then
                    mMainForm.Lbl_InCorso.Text = "Eliminazione file " & CurrentFile.Name
                    System.Windows.Forms.Application.DoEvents()

                    FilePath = CurrentFile.FullName
                    Call UnregisterActiveXComponent(FilePath, CurrentFile.Extension.ToUpper = ".EXE")

                    File.Delete(CurrentFile.FullName)
                    If File.Exists(FilePath) Then
                        ErroriInstallazione = True
                        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & FilePath & " non eliminato." & vbCrLf
                    End If

                    If StopExecution Then Exit Sub
                    DirCurNumFiles = DirCurNumFiles + 1
                    ' The total here is a fixed 6 rather than a count: after 3 files the bar shows
                    ' 100 - (3/6)*100 = 50.
                    mMainForm.Bar_Progress.Value = 100 - ((DirCurNumFiles / 6) * 100)
                End If
            Next
            ' Clears any error left by a skipped statement, so the caller does not see it in Err.
            Err.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Recursively copies a source tree into a destination through UpgradeFile, creating the
    ''' destination folders. Nothing is done if the source folder does not exist. For .NET folders
    ''' the DLLs paired with TLBs are unregistered before the copy and registered again after it.
    ''' Progress climbs as DirCurNumFiles / DirNumFiles.
    ''' </summary>
    Friend Sub UpgradeDirectory(ByRef SourceDirectoryPath As String, ByRef DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)
        On Error GoTo ErrHandler
        Dim SourceDirectoryInfo As DirectoryInfo

        Dim CurrentFile As FileInfo
        Dim FilePath As String
        Dim DestinationFilePath As String

        Dim CurrentDirectory As DirectoryInfo
        Dim DestDirectoryInfo As DirectoryInfo
        Dim SubSourceDirectory As String
        Dim SubDestinationDirectory As String

        'Controllo esistenza cartella
        If Not IO.Directory.Exists(SourceDirectoryPath) Then
            Exit Sub
        Else
            SourceDirectoryInfo = New DirectoryInfo(SourceDirectoryPath)
        End If

        If SourceDirectoryInfo Is Nothing Then Exit Sub
        DestDirectoryInfo = CreatePath(DestinationDirectoryPath)

        ' A destination that cannot be created is recorded as an installation error, and the whole
        ' subtree is skipped.
        If DestDirectoryInfo Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        '99.04.26 - eventuale coda di files per nettificazioni
        If isNet Then
            For Each CurrentFile In DestDirectoryInfo.GetFiles()
                If CurrentFile.Extension.ToUpper = ".TLB" Then
                    ' Unregistration uses the TLBs already in the destination, which are the ones
                    ' left by the previous installation, before their DLLs are overwritten.
                    Call DllUnregisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(CurrentFile.FullName) & ".dll")
                End If
            Next
        End If

        'gestione files
        For Each CurrentFile In SourceDirectoryInfo.GetFiles()
            FilePath = CurrentFile.FullName
            DestinationFilePath = DestDirectoryInfo.FullName & "\" & CurrentFile.Name
            UpgradeFile(FilePath, DestinationFilePath, isNet)


            If StopExecution Then Exit Sub

            DirCurNumFiles = DirCurNumFiles + 1
            ' For example, with 20 files in total and 5 copied, the value is 25.
            mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100
        Next

        '99.04.26 - eventuale coda di files per nettificazioni
        If isNet Then
            For Each CurrentFile In DestDirectoryInfo.GetFiles()
                If CurrentFile.Extension.ToUpper = ".TLB" Then
                    ' The destination is listed again after copying, so TLBs that arrived with
                    ' this copy are registered too.
                    Call DllRegisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(CurrentFile.FullName) & ".dll")
                End If
            Next
        End If

        'gestione dirs
        On Error GoTo ErrHandler1
        For Each CurrentDirectory In SourceDirectoryInfo.GetDirectories()
            SubDestinationDirectory = DestDirectoryInfo.FullName & "\" & CurrentDirectory.Name
            SubSourceDirectory = CurrentDirectory.FullName

            ' The recursive call leaves isNet False, so TLB pairing is applied only at the top
            ' level.
            UpgradeDirectory(SubSourceDirectory, SubDestinationDirectory)
        Next

        CurrentFile = Nothing
        SourceDirectoryInfo = Nothing
        DestDirectoryInfo = Nothing
        CurrentDirectory = Nothing


        Exit Sub
ErrHandler:
        ShowError(Err, "UpgradeDirectory")
        Exit Sub
ErrHandler1:
        ShowError(Err, "UpgradeSubDirectory: " & CurrentDirectory.Name)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Copies only the files missing from the destination, without registration, and never
    ''' overwrites an existing file. It handles one folder level only; subfolders are not visited.
    ''' </summary>
    Friend Sub UpgradeDirectoryRuntime(ByRef SourceDirectoryPath As String, ByRef DestinationDirectoryPath As String)
        On Error GoTo ErrHandler
        Dim SourceDirectoryInfo As DirectoryInfo

        Dim CurrentFile As FileInfo
        Dim FilePath As String
        Dim DestinationFilePath As String

        Dim CurrentDirectory As DirectoryInfo
        Dim DestDirectoryInfo As DirectoryInfo
        Dim SubSourceDirectory As String
        Dim SubDestinationDirectory As String

        'Controllo esistenza cartella
        If Not IO.Directory.Exists(SourceDirectoryPath) Then
            Exit Sub
        Else
            SourceDirectoryInfo = New DirectoryInfo(SourceDirectoryPath)
        End If

        If SourceDirectoryInfo Is Nothing Then Exit Sub
        DestDirectoryInfo = CreatePath(DestinationDirectoryPath)

        If DestDirectoryInfo Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        'gestione files
        For Each CurrentFile In SourceDirectoryInfo.GetFiles()
            FilePath = CurrentFile.FullName
            DestinationFilePath = DestDirectoryInfo.FullName & "\" & CurrentFile.Name
            ' Existing files are counted but left as they are, so an installed runtime file is
            ' never replaced by this routine.
            If Not File.Exists(DestinationFilePath) Then
                'In questo caso semplicemente devo copiare il file senza registrazioni o altro
                File.Copy(FilePath, DestinationFilePath, True)
            End If

            If StopExecution Then Exit Sub
            DirCurNumFiles = DirCurNumFiles + 1
            mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100
        Next

        SourceDirectoryInfo = Nothing
        DestDirectoryInfo = Nothing
        CurrentDirectory = Nothing

        Exit Sub
ErrHandler:
        ShowError(Err, "UpgradeDirectoryRuntime")
    End Sub

    ''' <summary>
    ''' Brings one destination file up to date with its source. INI, OCA, LIB and EXP files, and the
    ''' setup executable itself, are skipped. A missing destination is copied. An existing one is
    ''' replaced when its last-write time differs in either direction, and is then registered if it
    ''' is an ActiveX component or a VBL. Each phase uses its own error handler, so a failure is
    ''' judged by what is on disk.
    ''' </summary>
    Private Sub UpgradeFile(ByVal SourceFilePath As String, ByVal DestinationFilePath As String, Optional ByVal isNet As Boolean = False)
        Dim SourceFileInfo As FileInfo
        Dim DestFileInfo As FileInfo

        Dim estensione As String
        Dim LastWriteTimeSource As Date
        Dim LastWriteTimeDestination As Date
        Dim DaAggiornare As Boolean

        Err.Clear()
        On Error GoTo Errhandler
        ''''''''''''''''''''''''''''''''''
        'copio i file nella directory di destinazione
        SourceFileInfo = New FileInfo(SourceFilePath)
        If SourceFileInfo Is Nothing Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & SourceFilePath & " non copiato."
            Exit Sub
        Else
            estensione = GetFileExtension(SourceFileInfo.Name)
            mMainForm.Lbl_InCorso.Text = "Aggiornamento file " & SourceFileInfo.Name
            System.Windows.Forms.Application.DoEvents()


            ' Option Compare Text makes this Select Case case-insensitive, so "ini" and "INI" are
            ' both skipped.
            Select Case estensione
                Case "INI": Exit Sub
                Case "OCA", "LIB": Exit Sub 'Non aggiorno nessun file OCA
                Case "EXP": Exit Sub 'e nemmeno qualsiasi file di export

                Case Else
                    On Error GoTo ErrHandlerSelf
                    ' A file with the same name as the setup executable is never copied over.
                    If UCase(SourceFileInfo.Name) = UCase(LabelApplicazione & " SETUP.EXE") Then
                        Exit Sub
                    End If

                    '99.09.09 - Verifico se il file è bloccato
                    On Error GoTo ErrHandlerOverwrite
                    If Not File.Exists(DestinationFilePath) Then
                        '99.09.09 - File non esistente - creo nuovo file
                        File.Copy(SourceFilePath, DestinationFilePath, True)
                    Else
                        ' IMPORTANTE!!!

                        '99.08.30 - Sostituisco la verifica della data di creazione (CreationTime)
                        '         - con quella della data di modifica LastWriteTime
                        '         - Questo si è reso necessario per risolvere un problema < misterioso >
                        '         - in cui ogni tanto il FILE viene ricreato al primo tentativo di copia.
                        '         - (conclamato con il caso del file Caricamento.dll)


                        DestFileInfo = New FileInfo(DestinationFilePath)
                        LastWriteTimeSource = SourceFileInfo.LastWriteTime
                        LastWriteTimeDestination = DestFileInfo.LastWriteTime
                        ' Any difference triggers an update, older sources included. For example,
                        ' a source written at 10:00 replaces a destination written at 11:00; only
                        ' equal times leave the file alone.
                        Select Case LastWriteTimeSource
                            Case Is > LastWriteTimeDestination
                                DaAggiornare = True
                            Case Is < LastWriteTimeDestination
                                '99.09.03 - Aggiorno se il file sorgente è + vecchio
                                DaAggiornare = True
                            Case LastWriteTimeDestination
                                DaAggiornare = False
                        End Select

                        '99.09.09 - Devo sovrascrivere il file esistente
                        On Error GoTo ErrHandlerFileCheck
                        If DaAggiornare Then
                            '99.04.26 - verifico se sto aggiornando dei files .NET
                            If isNet Then
                                'qua non deregistro nulla

                            Else
                                If IsActiveXComponent(DestFileInfo.Name) Then
                                    UnregisterActiveXComponent(DestFileInfo.FullName, DestFileInfo.Extension.ToUpper = ".EXE")
                                End If

                                ' Setting Archive replaces every other attribute, which clears
                                ' read-only; File.Copy with overwrite would otherwise fail on a
                                ' read-only target.
                                DestFileInfo.Attributes = FileAttributes.Archive 'setta attributo che documenta che il file è stato modificato
                                File.Copy(SourceFilePath, DestinationFilePath, True)
                            End If
                        Else
                            Exit Sub
                        End If
                    End If

            End Select
        End If

        ' A new FileInfo is created so the checks below see the file as it is after the copy.
        DestFileInfo = New FileInfo(DestinationFilePath)

        '99.04.26 - per i files dotNet non occorre registrare nulla
        If isNet Then
            'qua non registro nulla

        Else
            'procede alla registrazione OCX o DLL
            If IsActiveXComponent(SourceFileInfo.Name) Then
                ' After registration the routine returns, so an ActiveX file is never also treated
                ' as a VBL.
                Call RegisterActiveXComponent(DestinationFilePath, DestFileInfo.Extension.ToUpper = ".EXE")
                Exit Sub
            End If
        End If

        'registrazione VBL
        If GetFileExtension(SourceFileInfo.Name) = "VBL" Then
            ' VBL files go through RegisterVBL instead of component registration.
            Call RegisterVBL(DestFileInfo.FullName)
            Exit Sub
        End If


        '99.08.16 - Libero le variabili
        SourceFileInfo = Nothing
        DestFileInfo = Nothing

        Exit Sub

' The general handler records a write error and resumes after the failing statement, so the
' routine carries on.
Errhandler:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errori nella scrittura del file " & DestinationFilePath & vbCrLf
        Resume Next

ErrHandlerSelf:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errore nell'aggiornamento del file " & LabelApplicazione & " Setup" & vbCrLf
        Resume Next

' Reached only from the existence test or the first copy: the error counts only if the destination
' file is absent afterwards.
ErrHandlerOverwrite:
        'Non sovrascrive files + recenti senza cancellarli
        On Error Resume Next
        If Not File.Exists(DestinationFilePath) Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non copiato." & vbCrLf
            Exit Sub
        Else
            Resume Next
        End If
        Exit Sub

' Reached while unregistering or overwriting: if the destination is now at least as new as the
' source, the error is ignored and execution resumes.
ErrHandlerFileCheck:
        On Error Resume Next
        If DestFileInfo.LastWriteTime < SourceFileInfo.LastWriteTime Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non aggiornato." & vbCrLf
            Exit Sub
        Else
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Extracts a zip archive into a destination folder, one entry at a time, through
    ''' UpgradeFileZip. The archive is kept in ZipManager, which that routine reads from. The total
    ''' is set to the entry count and the count is reset to zero. For NET archives the DLLs paired
    ''' with TLBs in the destination are unregistered before extraction and registered after it. The
    ''' archive is disposed on success and in the error handler.
    ''' </summary>
    Friend Sub UpgradeDirectoryZip(ByRef SourceZipFilePath As String, ByRef DestinationDirectoryPath As String, ByVal SubModule As String)
        '99.04.26 - Parametro subModule
        '           Permette di specificare il submodulo da installare
        '        - "RPT" specifica che il submodulo da installare sono i modelli di stampa:
        '          questo comporta che non poniamo attributi solo-lettura ai file installati
        '        - <vuoto> vale per EXE e DOC.
        '        - "NET" si utilizza per i files di un'applicazione .NET: comporta
        '          - la non-necessità di registrazione/deregistrazione
        '          - e l''esecuzione di deregistrazione/registrazione prima/dopo l'installazione delle dll
        '
        '           Inoltre controlla qual è la directory di installazione
        Dim DirectoryInfoDest As DirectoryInfo
        Dim FoundFile As FileInfo
        Dim EntryOri As ZipEntry
        ' With Option Compare Text, "net" or "Net" also turns on .NET handling.
        Dim isNet As Boolean = (SubModule = "NET")
        On Error GoTo ErrHandler


        'Controllo esistenza cartella
        If Not IO.File.Exists(SourceZipFilePath) Then
            Exit Sub
        End If

        ' CreateDirectory builds every missing level and returns the existing folder when it is
        ' already there.
        DirectoryInfoDest = Directory.CreateDirectory(DestinationDirectoryPath)

        If DirectoryInfoDest Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        ZipManager = ZipFile.Read(SourceZipFilePath)
        With ZipManager
            ' Count includes directory entries, which are skipped below but still counted, so the
            ' bar ends at 100 either way.
            DirNumFiles = .Count
            DirCurNumFiles = 0
            ' An empty archive is reported as damaged, but the routine continues, including the
            ' .NET registration pass.
            If DirNumFiles = 0 Then
                ErroriInstallazione = True
                mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & SourceZipFilePath & " danneggiato(estratti 0 files)." & vbCrLf
            End If

            '99.04.26 - eventuale coda di files per nettificazioni
            If isNet Then
                For Each FoundFile In DirectoryInfoDest.GetFiles()
                    If FoundFile.Extension.ToUpper = ".TLB" Then
                        Call DllUnregisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(FoundFile.FullName) & ".dll")
                    End If
                Next
            End If

            'gestione files
            For Each EntryOri In ZipManager
                With EntryOri
                    If Not .IsDirectory Then
                        ' Only file entries with a non-empty name are extracted, and the .NET flag
                        ' is passed on so the per-file step knows the archive type.
                        If .FileName <> "" Then UpgradeFileZip(EntryOri, DestinationDirectoryPath, isNet)
                    End If
                End With


                DirCurNumFiles = DirCurNumFiles + 1
                mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100
            Next

            '99.04.26 - eventuale coda di files per nettificazioni
            If isNet Then
                For Each FoundFile In DirectoryInfoDest.GetFiles()
                    If FoundFile.Extension.ToUpper = ".TLB" Then
                        Call DllRegisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(FoundFile.FullName) & ".dll")
                    End If
                Next
            End If

        End With
        ' Disposing releases the archive's file handle; ZipManager keeps the disposed object until
        ' the next archive is read.
        ZipManager.Dispose()
        DirectoryInfoDest = Nothing
        FoundFile = Nothing

        Exit Sub
ErrHandler:
        ShowError(Err, "UpgradeDirectoryZip")
        If Not ZipManager Is Nothing Then ZipManager.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Extracts one archive entry when the target is missing or its time differs, then registers
    ''' it. INI, OCA, LIB and EXP entries are skipped. Items always holds this single entry name, so
    ''' both loops extract just this entry, by name, from ZipManager. Extract recreates the entry's
    ''' relative path under the destination folder, which is why the destination path is built from
    ''' the full entry name.
    ''' </summary>
    Private Sub UpgradeFileZip(ByVal FileOri As ZipEntry, ByVal DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)
        Dim DestinationFilePath As String, FileOriName As String
        Dim FileZipTime As Date, FileOriTime As Date
        Dim DestFileInfo As IO.FileInfo
        Dim estensione As String
        Dim DaAggiornare As Boolean
        Dim Items As New Collection
        Dim Item As String
        Dim Entry As ZipEntry

        Err.Clear()
        With FileOri
            FileOriName = .FileName
            FileZipTime = .LastModified
        End With

        On Error GoTo ErrHandler
        mMainForm.Lbl_InCorso.Text = "Aggiornamento file " & FileOriName
        System.Windows.Forms.Application.DoEvents()

        estensione = GetFileExtension(FileOriName)
        Select Case estensione
            Case "INI": Exit Sub
            Case "OCA", "LIB": Exit Sub 'Non aggiorno nessun file OCA
            Case "EXP": Exit Sub 'e nemmeno qualsiasi file di export

            Case Else
                DestinationFilePath = DestinationDirectoryPath & "\" & FileOriName
                Items.Add(FileOriName)

                On Error GoTo ErrHandlerFileNotExists
                If Not File.Exists(DestinationFilePath) Then
                    For Each Item In Items
                        Entry = ZipManager.Item(Item)
                        Entry.Extract(DestinationDirectoryPath)
                    Next
                Else
                    DestFileInfo = New FileInfo(DestinationFilePath)
                    FileOriTime = DestFileInfo.LastWriteTime
                    ' Times are compared as formatted strings to the second. For example, an entry
                    ' at 10:00:05 and a file at 10:00:05.7 give the same text, so no update. The
                    ' slashes become the current culture's date separator, but both sides use the
                    ' same one.
                    DaAggiornare = FileZipTime.ToString("yyyy/MM/dd HH:mm:ss") <> FileOriTime.ToString("yyyy/MM/dd HH:mm:ss")
                    If DaAggiornare Then
                        ' When this setting is "1", only entries strictly newer than the installed
                        ' file replace it. The fixed-width, year-first text makes a string
                        ' comparison follow time order.
                        If checkAggiornaMenoRecenti = "1" Then
                            DaAggiornare = FileZipTime.ToString("yyyy/MM/dd HH:mm:ss") > FileOriTime.ToString("yyyy/MM/dd HH:mm:ss")
                        End If
                    End If
                    ' From here any failure is reported as "not updated", and the routine ends at
                    ' the handler.
                    On Error GoTo ErrHandlerFileOverwrite
                    If DaAggiornare Then
                        If IsActiveXComponent(DestFileInfo.Name) Then
                            UnregisterActiveXComponent(DestFileInfo.FullName, DestFileInfo.Extension.ToUpper = ".EXE")
                        End If
                        ' Resetting the attributes to Archive clears read-only before the
                        ' overwrite.
                        DestFileInfo.Attributes = FileAttributes.Archive 'setta attributo che documenta che il file è stato modificato
                        For Each Item In Items
                            ' OverwriteSilently replaces the existing file without raising an
                            ' error for the clash.
                            ZipManager.Item(Item).Extract(DestinationDirectoryPath, ExtractExistingFileAction.OverwriteSilently)
                        Next
                    Else
                        Exit Sub
                    End If
                End If
        End Select

        DestFileInfo = New FileInfo(DestinationFilePath)

        ' Registration is decided from the entry name; the destination's extension only chooses
        ' the executable mode.
        If IsActiveXComponent(FileOriName) Then
            Call RegisterActiveXComponent(DestinationFilePath, DestFileInfo.Extension.ToUpper = ".EXE")
            Exit Sub
        End If
        If GetFileExtension(FileOriName) = "VBL" Then
            Call RegisterVBL(DestFileInfo.FullName)
            Exit Sub
        End If

        DestFileInfo = Nothing
        Exit Sub

ErrHandler:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errori nella scrittura del file " & DestinationFilePath & vbCrLf
        Resume Next

ErrHandlerSelf:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errore nell'aggiornamento del file " & LabelApplicazione & " Setup" & vbCrLf
        Resume Next

' If extraction failed and the file is still missing, it is reported as not copied; if a file is
' present, execution resumes.
ErrHandlerFileNotExists:
        'Non sovrascrive files + recenti senza cancellarli
        On Error Resume Next
        If Not File.Exists(DestinationFilePath) Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non copiato." & vbCrLf
            Exit Sub
        Else
            Resume Next
        End If
        Exit Sub

ErrHandlerFileOverwrite:
        'Non sovrascrive files + recenti senza cancellarli
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non aggiornato." & vbCrLf
    End Sub


    ''' <summary>
    ''' Copies every file in CrystalDirectory into the system32 folder under the Windows directory,
    ''' overwriting existing files, except names starting with CRUFL and BAT files. Under Resume
    ''' Next a copy that fails is skipped without a message.
    ''' </summary>
    Friend Sub CopyDLLSystem32()
        Dim CurrentFile As FileInfo
        Dim DirectoryInfoOri As DirectoryInfo, DirectoryInfoDest As DirectoryInfo
        Dim FilePath As String
        Dim FileCur As Short, FileNum As Short

        On Error Resume Next
        If System.IO.Directory.Exists(CrystalDirectory) Then
            DirectoryInfoOri = New DirectoryInfo(CrystalDirectory)
        End If
        If DirectoryInfoOri Is Nothing Then
            MsgBox("Cartella 'Crystal' non trovata o non accessibile", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub
        End If

        FileNum = DirectoryInfoOri.GetFiles().Length

        DirectoryInfoDest = New DirectoryInfo(WindowsDirectory() & "\system32")

        '99.04.28 - da questo momento non modificherò più i CRUFL
        DirNumFiles = GetDirectoryFileCount(DirectoryInfoOri.FullName, False)
        For Each CurrentFile In DirectoryInfoOri.GetFiles()

            FilePath = CurrentFile.FullName
            ' Both tests must pass, so a file is copied only if it is neither CRUFL-prefixed nor a
            ' batch file.
            If UCase(Left(CurrentFile.Name, 5)) <> "CRUFL" And UCase(GetFileExtension(CurrentFile.Name)) <> "BAT" Then
                mMainForm.lbl_AggSystem32.Text = CurrentFile.Name
                File.Copy(FilePath, DirectoryInfoDest.FullName & "\" & CurrentFile.Name, True)
            Else
                mMainForm.Lbl_InCorso.Text = ""
            End If
            ' The counter also advances for skipped files, so the bar reaches the full total.
            FileCur = FileCur + 1
            mMainForm.Bar_Progress.Value = (FileCur / DirNumFiles) * 100
        Next
        Err.Clear()
        Exit Sub

ErrHandler:
        ShowError(Err, "CopyDLLSystem32")
        Exit Sub

ErrHandlerFile:
        On Error Resume Next
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & FilePath & " non copiato. " & Err.Description & vbCrLf
    End Sub

    ''' <summary>
    ''' Copies font files into the Windows Fonts folder, adding only fonts not already there and
    ''' never overwriting any. The Fonts folder under ApplicationPath wins over the one under
    ''' strCurrentInstLocation, because the second check replaces the first result.
    ''' </summary>
    Friend Sub InstallaFont()
        '99.05.14
        Dim CurrentFile As FileInfo
        Dim DirectoryInfoOri As DirectoryInfo, DirectoryInfoDest As DirectoryInfo
        Dim FilePath As String
        Dim FileCur As Short, FileNum As Short

        On Error Resume Next
        If System.IO.Directory.Exists(strCurrentInstLocation & "\Windows\Fonts") Then
            DirectoryInfoOri = New DirectoryInfo(strCurrentInstLocation & "\Windows\Fonts")
        End If
        If System.IO.Directory.Exists(ApplicationPath & "\Windows\Fonts") Then
            DirectoryInfoOri = New DirectoryInfo(ApplicationPath & "\Windows\Fonts")
        End If
        If DirectoryInfoOri Is Nothing Then Exit Sub

        FileNum = DirectoryInfoOri.GetFiles().Length

        DirectoryInfoDest = New DirectoryInfo(WindowsDirectory() & "\Fonts")
        If DirectoryInfoDest Is Nothing Then Exit Sub

        For Each CurrentFile In DirectoryInfoOri.GetFiles()
            FilePath = CurrentFile.FullName
            If Not File.Exists(DirectoryInfoDest.FullName & "\" & CurrentFile.Name) Then
                ' Copy is called with overwrite False, and it runs only when the file is absent,
                ' so an installed font is never replaced.
                File.Copy(FilePath, DirectoryInfoDest.FullName & "\" & CurrentFile.Name, False)
            End If

            FileCur = FileCur + 1
            ' FileCur is a Short, so the counter holds at most 32767 fonts.
            mMainForm.Bar_Progress.Value = (FileCur / FileNum) * 100
        Next
        Err.Clear()

        Exit Sub

ErrHandler:
        ShowError(Err, "InstallaFont")
    End Sub

    Sub Restore_database(ByRef Workstation As String, ByRef Database As String, ByRef BackupName As String, ByRef BackupPath As String)


    End Sub

    ''' <summary>
    ''' Quotes one command-line argument so the standard Windows argument splitting gives back the
    ''' original text. Backslashes before a double quote are doubled and the quote is escaped, and
    ''' trailing backslashes are doubled so they do not escape the closing quote. For example, a"b
    ''' becomes "a\"b", and C:\x\ becomes "C:\x\\". A Nothing value becomes "".
    ''' </summary>
    Private Function QuoteArgument(ByVal Value As String) As String
        Dim Escaped As String = System.Text.RegularExpressions.Regex.Replace(Value & "", "(\\*)""", "$1$1\""")
        Escaped = System.Text.RegularExpressions.Regex.Replace(Escaped, "(\\+)$", "$1$1")
        Return """" & Escaped & """"
    End Function

    ''' <summary>
    ''' Runs one SQL script file through a hidden command-line process and waits for it to finish.
    ''' Its output goes to ScriptLog.txt in the TEMP folder, which is appended to the script error
    ''' box when EnableLog is True. True means the process was started and waited for; errors
    ''' reported inside the script appear only in the log text and do not change the result. Any
    ''' runtime error returns False.
    ''' </summary>
    Function ExecuteSingleScript(ByRef Server As String, ByRef Database As String, ByRef Login As String, ByRef Password As String, ByRef Path As String, ByRef Modulo As String, Optional ByRef EnableLog As Boolean = True) As Boolean
        'Nome alternativo: RunSQLScript

        On Error GoTo ErrHandler
        Dim ScriptFile As FileInfo
        Dim Restore As Boolean
        Dim ret As Integer
        Dim StrCommand As String
        Dim SI As StartupInfo
        Dim PI As PROCESS_INFORMATION
        Dim DirectoryInfoTemp As DirectoryInfo
        Dim FileStreamReader As StreamReader
        Dim LogFile As FileInfo
        Dim strReadOut As String

        'Inizializzazioni
        Restore = True

        ScriptFile = New FileInfo(Path)
        DirectoryInfoTemp = CreatePath(Environ("TEMP"))
        ' The log is created or emptied before each run and its handle closed at once, so each
        ' script's messages start from an empty file and the child process can write to it.
        File.Create(DirectoryInfoTemp.FullName & "\ScriptLog.txt").Close()

        LogFile = New FileInfo(DirectoryInfoTemp.FullName & "\ScriptLog.txt")
        ' Server, login, password and database go through QuoteArgument. The script and log paths
        ' are only wrapped in quotes. The command sets a 30-second login timeout and asks for
        ' every message level, so informational output is also logged.
        StrCommand = "sqlcmd -S " & QuoteArgument(Server) & " -U " & QuoteArgument(Login) & " -P " & QuoteArgument(Password) & " -d " & QuoteArgument(Database) & " -l 30 -i """ & ScriptFile.FullName & """ /o """ & LogFile.FullName & """ -m-1"
        ' The structure size must be set for CreateProcess to accept it. STARTF_USESHOWWINDOW with
        ' SW_HIDE keeps the console window hidden.
        SI.cb = Len(SI)
        SI.dwFlags = STARTF_USESHOWWINDOW
        SI.wShowWindow = SW_HIDE
        ' A zero return means the process could not be started. The user is told, the failure is
        ' logged, and False is returned.
        ret = CreateProcessA(0&, StrCommand, 0&, 0&, 1&, NORMAL_PRIORITY_CLASS, 0&, 0&, SI, PI)
        If ret = 0 Then
            MsgBox("Non è possibile lanciare osql", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "SQLScript modulo " & Modulo & "; file " & ScriptFile.Name & ": Non è possibile lanciare osql." & vbCrLf
            Return False
        End If

        ret = WaitForSingleObject(PI.hProcess, INFINITE)

        ' Zero is the wait result for a process that has ended. Both handles are closed, and the
        ' run continues to the log reading.
        If ret = 0 Then
            Call CloseHandle(PI.hProcess)
            Call CloseHandle(PI.hThread)
        ElseIf MsgBox("Timeout nell'esecuzione. SQLScript modulo " & Modulo & "; file " & ScriptFile.Name, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, LabelMsgboxApplicazione) = MsgBoxResult.Retry Then
            ret = GetExitCodeProcess(PI.hProcess, ret)
            Call TerminateProcess(PI.hProcess, ret)
            Call CloseHandle(PI.hProcess)
            Call CloseHandle(PI.hThread)
            Call ExecuteSingleScript(Server, Database, Login, Password, Path, Modulo, EnableLog)
            Return Restore
        Else
            ret = GetExitCodeProcess(PI.hProcess, ret)
            Call TerminateProcess(PI.hProcess, ret)
            Call CloseHandle(PI.hProcess)
            Call CloseHandle(PI.hThread)
            Restore = False
            mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "SQLScript modulo " & Modulo & "; file " & ScriptFile.Name & ": Timeout nell'esecuzione." & vbCrLf
            Return Restore
        End If

        If ret <> 0 Then
            MsgBox("Timeout nell'esecuzione. SQLScript modulo " & Modulo & "; file " & ScriptFile.Name, MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Restore = False
            mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "SQLScript modulo " & Modulo & "; file " & ScriptFile.Name & ": Timeout nell'esecuzione." & vbCrLf
            Return Restore
        End If

        If EnableLog Then
            mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "SQLScript modulo " & Modulo & "; file " & ScriptFile.Name & ":" & vbCrLf
            FileStreamReader = New StreamReader(LogFile.FullName)
            ' An empty log is shown as "(nessun messaggio)" so every script still gets an entry in
            ' the error box.
            If Not FileStreamReader.EndOfStream Then
                strReadOut = FileStreamReader.ReadToEnd
                mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & strReadOut & vbCrLf
            Else
                mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "(nessun messaggio)" & vbCrLf & vbCrLf
            End If
            FileStreamReader.Close()
            FileStreamReader = Nothing
        End If

        Return Restore
' Any runtime error, for example a missing TEMP folder or an unreadable log, makes the function
' return False and clears Err.
ErrHandler:
        Restore = False
        Err.Clear()
        Return Restore
    End Function

    ''' <summary>
    ''' Runs every script listed in the table against the database. It resets both re-run answers
    ''' used by RieseguiScript, shows the bar and a busy cursor for the duration, and discards the
    ''' count of successful scripts.
    ''' </summary>
    Friend Sub UpdateDatabaseFix(ByRef Server As String, ByRef Database As String, ByRef Login As String, ByRef Password As String, ByRef RstScript As DataTable)
        On Error GoTo ErrHandler

        SovrascriviTutti = False
        NonSovrascrivereNulla = False

        mMainForm.Bar_Progress.Visible = True
        mMainForm.Bar_Progress.Value = 0

        mMainForm.Cursor = Cursors.AppStarting

        ExecuteScript(Server, Database, Login, Password, RstScript)

        mMainForm.Bar_Progress.Value = 0
        mMainForm.Bar_Progress.Visible = False

        mMainForm.Cursor = Cursors.Default

        Exit Sub
ErrHandler:
        ShowError(Err, "UpdateDatabaseFix")
    End Sub

    ''' <summary>
    ''' Runs each row of the table as a script, in row order, and returns how many ran successfully,
    ''' marking those rows "Si" in Eseguito. CheckFW96Build runs once first. Counters are Short, so
    ''' more than 32767 rows overflow. Errors are raised again with " ExecuteScript" appended, so
    ''' they reach the caller's handler.
    ''' </summary>
    Friend Function ExecuteScript(ByRef Server As String, ByRef Database As String, ByRef Login As String, ByRef Password As String, ByRef RstScript As DataTable, Optional ByRef EnableLog As Boolean = True) As Short
        On Error GoTo ErrHandler
        Dim RowsNumber As Short
        Dim EffectiveRowsNumber As Short
        Dim CurrentRow As DataRow
        Dim NomeModulo As String
        Dim CurrentRowCounter As Short

        RowsNumber = 0
        EffectiveRowsNumber = 0
        CurrentRowCounter = 0
        mMainForm.Bar_Progress.Visible = True

        Call CheckFW96Build(Server, Database, Login, Password) '99.08.27

        If RstScript.Rows.Count > 0 Then
            RowsNumber = RstScript.Rows.Count
            While CurrentRowCounter < RstScript.Rows.Count
                CurrentRow = RstScript.Rows(CurrentRowCounter)
                NomeModulo = Trim(CurrentRow.Item("FW96_MODULO").ToString)
                ' The path follows the layout GetRstScriptDirectory read. For example,
                ' ScriptDirectory "S", RELEASE "R1", module "M" and file "001.sql" give
                ' "S\R1\M\001.sql". An empty or DBNull RELEASE drops that segment, giving
                ' "S\M\001.sql".
                If Not ExecuteSingleScript(Server, Database, Login, Password, ScriptDirectory & If(CurrentRow("RELEASE").ToString <> "", "\" & CurrentRow("RELEASE"), "") & "\" & NomeModulo & "\" & CurrentRow("FW96_NOMEFILE").ToString, NomeModulo, EnableLog) Then
                Else
                    EffectiveRowsNumber = EffectiveRowsNumber + 1
                    CurrentRow("Eseguito") = "Si"
                End If

                CurrentRow = Nothing
                CurrentRowCounter = CurrentRowCounter + 1
                ' Progress follows processed rows, successful or not: 3 of 12 rows shows 25.
                mMainForm.Bar_Progress.Value = (CurrentRowCounter / RowsNumber) * 100
            End While
        End If
        ExecuteScript = EffectiveRowsNumber

        Exit Function
ErrHandler:
        Err.Raise(Err.Number, Err.Source, Err.Description & " ExecuteScript")
    End Function

    ''' <summary>
    ''' Asks whether an already executed script should run again. A stored "none" answer wins over a
    ''' stored "all" answer. The dialog's buttons map 0 to yes, 1 to yes to all, 2 to no and 3 to no
    ''' to all. Any other value leaves the result False, and the "to all" answers persist until
    ''' UpgradeModulo or UpdateDatabaseFix clears them.
    ''' </summary>
    Function RieseguiScript(ByRef ScriptFile As String) As Boolean
        On Error GoTo ErrHandler

        Dim Frm_AskOpt As FRM_OPTIONS

        If NonSovrascrivereNulla Then
            RieseguiScript = False
            Exit Function
        End If
        If SovrascriviTutti Then
            RieseguiScript = True
            Exit Function
        End If

        Frm_AskOpt = New FRM_OPTIONS

        With Frm_AskOpt
            .Lbl_Commento.Text = "Lo script " & ScriptFile & " risulta già eseguito, la sua esecuzione potrebbe portare alla perdita di alcuni dati. Eseguire lo script?"
            .ShowDialog()

            System.Windows.Forms.Application.DoEvents()

            If .ButtonPressed = 0 Then
                RieseguiScript = True
            ElseIf .ButtonPressed = 1 Then
                RieseguiScript = True
                SovrascriviTutti = True
            ElseIf .ButtonPressed = 2 Then
                RieseguiScript = False
            ElseIf .ButtonPressed = 3 Then
                RieseguiScript = False
                NonSovrascrivereNulla = True
            End If

        End With

        Frm_AskOpt = Nothing

        Exit Function
ErrHandler:
        ShowError(Err, "RieseguiScript")
    End Function

    ''' <summary>
    ''' Builds the script table: four string columns, then one row per .SQL file found under
    ''' ScriptDirectory. Top-level folders are taken in case-insensitive ordinal name order. A
    ''' folder with subfolders is treated as a release whose subfolders are modules; a folder
    ''' without subfolders is itself a module. Returns Nothing when ScriptDirectory is missing.
    ''' Errors are cleared and skipped statement by statement.
    ''' </summary>
    Friend Function GetRstScript() As DataTable
        'Carica in RstScript tutti i files SQLScript
        On Error GoTo ErrHandler

        Dim DirectoryScript As DirectoryInfo, DirectoryModulo As DirectoryInfo
        Dim DirectoryGruppoScript As DirectoryInfo
        Dim CurrentField As DataColumn
        Dim RstScript As DataTable

        If Not RstScript Is Nothing Then
            Exit Function
        End If

        RstScript = New DataTable

        CurrentField = New DataColumn("FW96_MODULO", System.Type.GetType("System.String"))
        CurrentField.MaxLength = 50
        RstScript.Columns.Add(CurrentField)

        CurrentField = New DataColumn("FW96_NOMEFILE", System.Type.GetType("System.String"))
        CurrentField.MaxLength = 100
        RstScript.Columns.Add(CurrentField)

        CurrentField = New DataColumn("Eseguito", System.Type.GetType("System.String"))
        CurrentField.MaxLength = 2
        RstScript.Columns.Add(CurrentField)

        CurrentField = New DataColumn("RELEASE", System.Type.GetType("System.String"))
        CurrentField.MaxLength = 50
        RstScript.Columns.Add(CurrentField)

        If Not IO.Directory.Exists(ScriptDirectory) Then
            MsgBox("Directory Script non trovata o non raggiungibile", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            Exit Function
        End If
        DirectoryScript = New DirectoryInfo(ScriptDirectory)

        ' Ordinal ordering compares character codes, so a folder "10" comes before "9";
        ' fixed-width numeric names keep the intended order.
        For Each DirectoryGruppoScript In DirectoryScript.GetDirectories().OrderBy(Function(d) d.Name, StringComparer.OrdinalIgnoreCase)
            If DirectoryGruppoScript.GetDirectories().Length > 0 Then
                For Each DirectoryModulo In DirectoryGruppoScript.GetDirectories().OrderBy(Function(d) d.Name, StringComparer.OrdinalIgnoreCase)
                    RstScript = GetRstScriptDirectory(DirectoryModulo, RstScript)
                Next
            Else
                RstScript = GetRstScriptDirectory(DirectoryGruppoScript, RstScript)
            End If
        Next

        GetRstScript = RstScript
        Exit Function
ErrHandler:
        Err.Clear()
        Resume Next
    End Function

    ''' <summary>
    ''' Adds one row per .SQL file in the folder, in case-insensitive name order, and returns the
    ''' same table. RELEASE is the parent folder's name unless that parent is named "script" in any
    ''' case; otherwise it stays DBNull, which ExecuteScript reads as empty.
    ''' </summary>
    Friend Function GetRstScriptDirectory(ByVal ModuloDir As DirectoryInfo, ByVal RstScript As DataTable) As DataTable
        Dim newRow As DataRow
        Dim NomeModulo As String
        Dim CurrentFile As FileInfo
        'Leggo cartelle eco files

        NomeModulo = Trim(ModuloDir.Name) 'devo farlo qui per non assegnarlo ad ogni iterazione

        'Legge files SQL
        For Each CurrentFile In ModuloDir.GetFiles().OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase)
            ' Only .SQL files are read, in name order, as the numbered scripts expect.
            If UCase(GetFileExtension(CurrentFile.Name)) = "SQL" Then
                newRow = RstScript.NewRow
                newRow("FW96_MODULO") = NomeModulo
                newRow("FW96_NOMEFILE") = CurrentFile.Name
                ' For a flat module folder, the parent is ScriptDirectory itself, so this relies
                ' on that folder being named Script. Otherwise its name is stored as RELEASE, and
                ' ExecuteScript inserts it into the path.
                If ModuloDir.Parent.Name.ToLower <> "script" Then
                    newRow("RELEASE") = ModuloDir.Parent.Name
                End If
                RstScript.Rows.Add(newRow)
            End If
        Next
        Return RstScript
    End Function

    Private Sub ReleaseForms()
        'Distrugge l'oggetto.
        On Error Resume Next
        ' Assigning Nothing goes through the write-only MainForm setter, which clears mMainForm.
        MainForm = Nothing
        Frm_AskOpt = Nothing
    End Sub

    ''' <summary>
    ''' Updates two values in the framework ini under DestinationDirectory. The IndicatoreUpgrade
    ''' counter goes up by one, unless GAMMA_SPRINT is set. VersioneApp gets its last dot-separated
    ''' number increased. Errors are skipped statement by statement.
    ''' </summary>
    Friend Sub AggiornaProgressivoInstallazione()
        'Inserire in ini (LANDATIA.INI [SETUP] IncidatoreUpgrade)
        'il Tipo Installazione
        On Error Resume Next
        Dim TipoIns
        'Aggiorna il numero di installazioni
        Dim VersioneApp As String
        Dim UltimoProgressivo As String, NumeroProgressivo As Long

        If Not GAMMA_SPRINT Then

            TipoIns = ReadIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "IndicatoreUpgrade")

            ' A blank or missing value counts as 0, so the first run writes 1; for example, "4"
            ' becomes 5.
            If Trim("" & TipoIns) = "" Then
                TipoIns = 0
            Else
                TipoIns = CDec(TipoIns)
            End If

            WriteIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", _
               "Setup", "IndicatoreUpgrade", TipoIns + 1)

            TipoIns = ""
        End If
        'Aggiorna progressivo versione del data base
        VersioneApp = ReadIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "VersioneApp")
        If Trim(VersioneApp & "") <> "" Then
            ' Shorter values are left unchanged; the code assumes the form "NN.NN.NN." followed by
            ' the running number, with the first nine characters kept as they are.
            If Len(VersioneApp & "") >= 11 Then
                'Estraggo dal numero di versione gli ultimi tre numeri successivi..
                'all'ultimo punto, che corrisponde ai progressivi nella build; e
                'incremento di una unità
                NumeroProgressivo = VersioneApp.Substring(VersioneApp.LastIndexOf(".") + 1)
                ' The first eight characters are compared as text, which matches numeric order
                ' because each part has two digits.
                If VersioneApp.ToString.Substring(0, 8) >= "06.01.00" Then
                    'Le numerazioni dei progressivi sono cambiate
                    UltimoProgressivo = CDbl(NumeroProgressivo + IIf(VersioneApp.ToString.Substring(0, 8) <= "07.00.01" AndAlso NumeroProgressivo < 100, 100, 1)).ToString("".PadLeft(4, CChar("0")))
                Else
                    UltimoProgressivo = (NumeroProgressivo + 1).ToString("".PadLeft(2, CChar("0")))
                End If
                VersioneApp = Left(VersioneApp, 9) & UltimoProgressivo
                WriteIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "VersioneApp", VersioneApp)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads Moduli.csv next to the executable, decoded with code page 1252, one
    ''' semicolon-separated row per module: label, two folders and an application indicator. Rows
    ''' with indicator 0 or 2 are kept when GAMMA_SPRINT is set; otherwise rows with 0 or 1 are
    ''' kept. Kept rows get keys "K1", "K2" and so on in file order. Returns Nothing when no row
    ''' qualifies, or after any error.
    ''' </summary>
    Friend Function GetModuli() As Modulo()
        On Error GoTo ErrHandler
        Dim Moduli() As Modulo
        Dim filepath As String
        Dim fileread As StreamReader
        Dim Items() As String
        Dim riga As String
        Dim Numero As Short

        filepath = My.Application.Info.DirectoryPath & "\Moduli.csv"

        '00.00.20 - Modifico il formato di codifica
        fileread = New StreamReader(filepath, System.Text.Encoding.GetEncoding(1252))

        While fileread.EndOfStream = False
            riga = fileread.ReadLine()
            Items = Split(riga, ";")

            If GAMMA_SPRINT Then
                If CInt(Items(3)) = 0 Or CInt(Items(3)) = 2 Then
                    Numero = Numero + 1
                    ' The array grows by one element for each kept row, and ReDim Preserve keeps
                    ' the earlier entries.
                    ReDim Preserve Moduli(Numero - 1)
                    Moduli(Numero - 1).Chiave = "K" & CStr(Numero)
                    Moduli(Numero - 1).Label = Items(0)
                    Moduli(Numero - 1).Cartella1 = Items(1)
                    Moduli(Numero - 1).Cartella2 = Items(2)
                    Moduli(Numero - 1).IndApp = CInt(Items(3))
                End If
            Else
                If CShort(Items(3)) = 0 Or CShort(Items(3)) = 1 Then
                    Numero = Numero + 1
                    ReDim Preserve Moduli(Numero - 1)
                    Moduli(Numero - 1).Chiave = "K" & CStr(Numero)
                    Moduli(Numero - 1).Label = Items(0)
                    Moduli(Numero - 1).Cartella1 = Items(1)
                    Moduli(Numero - 1).Cartella2 = Items(2)
                    Moduli(Numero - 1).IndApp = CShort(Items(3))
                End If
            End If
        End While


        fileread.Close()
        GetModuli = Moduli
        Exit Function
ErrHandler:
        ' A short row or a non-numeric indicator ends reading here. The reader is closed, and the
        ' function returns Nothing.
        MsgBox("Errore n. " & Err.Number & " " & Err.Description & ". GetModuli", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
        If Not fileread Is Nothing Then fileread.Close()
    End Function

    ''' <summary>
    ''' Loads the product version and the prerequisite version from release.ini next to the
    ''' executable. When the file is absent, the fields keep their previous values.
    ''' </summary>
    Function CaricaReleaseIni()
        Dim FileIni As String
        FileIni = My.Application.Info.DirectoryPath & "\release.ini"
        If IO.File.Exists(FileIni) Then
            'suppongo non ci sia una versione inferiore alla 6
            'se ci fosse devo modificare la getversione!!
            Version = ReadIniValue(FileIni, "VersionSection", "VersioneProdotto")
            minVersion = ReadIniValue(FileIni, "VersionSection", "PrerequisitoVersione")
        End If

    End Function

    ''' <summary>
    ''' Opens the shared connection for the given database. If the FW96_RELEASE_FW97 column of
    ''' FW96_SCRIPT still has type char, the primary key is dropped, the column becomes varchar(20)
    ''' NOT NULL, and the clustered key is rebuilt on release, module and file name. Once converted,
    ''' the check finds no row, so later calls change nothing. Any error is cleared and the
    ''' connection closed.
    ''' </summary>
    Private Sub CheckFW96Build(ByRef Server As String, ByRef Database As String, ByRef Login As String, ByRef Password As String)
        '99.08.27
        'Modifica strutturale rispetto al Gamma 6
        'Riporta la versione del database a quella del release GAMMA 7, in cui il numero
        'viene spostato dalla coda della chiave primaria alla testa
        Dim rstScript As SqlClient.SqlCommand
        Dim strUpdate As String
        Dim rstRes As SqlClient.SqlDataReader

        On Error GoTo Errhandler
        'Apro connessioni
        rstScript = New SqlClient.SqlCommand

        '99.08.31 - Controllo connessione attiva, in modo da accertarmi che la base dati
        '        - su cui lavoro sia il ditta di setup
        If Not MDLFW_CONNECTION.OpenConnection(False, Database) Then Exit Sub

        'INIZIO - ALTERAZIONE DELLA TABELLA DEGLI SCRIPT DA BUILD GAMMA5 A BUILD GAMMA7
        strUpdate = " SELECT TOP 1 1 FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'FW96_SCRIPT' AND COLUMN_NAME = 'FW96_RELEASE_FW97' AND "
        strUpdate = strUpdate & " DATA_TYPE = 'char' "
        rstScript = New SqlClient.SqlCommand(strUpdate, MDLFW_CONNECTION.Gcon_Connect)
        rstRes = rstScript.ExecuteReader
        If rstRes.Read Then
            ' The reader is closed first: the connection takes no other command while it is open.
            rstRes.Close()
            ' The three statements run as one batch: the key must be dropped before the column it
            ' covers can be altered.
            strUpdate = "ALTER TABLE FW96_SCRIPT DROP CONSTRAINT XPKFW96_SCRIPT; ALTER TABLE FW96_SCRIPT ALTER COLUMN FW96_RELEASE_FW97 varchar(20) NOT NULL; ALTER TABLE FW96_SCRIPT ADD CONSTRAINT [XPKFW96_SCRIPT] PRIMARY KEY CLUSTERED (  [FW96_RELEASE_FW97] ASC, [FW96_MODULO] ASC, [FW96_NOMEFILE] Asc )"
            rstScript = New SqlClient.SqlCommand(strUpdate, MDLFW_CONNECTION.Gcon_Connect)
            rstScript.ExecuteNonQuery()
        End If
        ' Close on a reader that is already closed does nothing, so both paths can pass through
        ' here.
        rstRes.Close()
        rstRes = Nothing
        'FINE - ALTERAZIONE DELLA TABELLA DEGLI SCRIPT DA BUILD GAMMA5 A BUILD GAMMA7

        rstScript = Nothing
        MDLFW_CONNECTION.CloseConnection()
        Exit Sub
Errhandler:
        Err.Clear()
        MDLFW_CONNECTION.CloseConnection()
        Exit Sub
    End Sub

End Class
