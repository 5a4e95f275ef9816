Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        checkVersioneMin = ""
        checkVersioneMax = ""
        checkBuildMin = ""
        checkBuildMax = ""
        checkVersioneFiscaleMin = ""
        checkVersioneFiscaleMax = ""
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents LST_RIEPILOGO As System.Windows.Forms.ListBox
    Public WithEvents _Lvw_Moduli_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents Lvw_Moduli As System.Windows.Forms.ListView
    Public WithEvents LBL_ModuloCorrente As System.Windows.Forms.Label
    Public WithEvents Lbl_InCorso As System.Windows.Forms.Label
    Public WithEvents _Fme_5 As System.Windows.Forms.Panel
    Public WithEvents Cmd_Indietro As System.Windows.Forms.Button
    Public WithEvents Cmd_Avanti As System.Windows.Forms.Button
    Public WithEvents Cmd_Fine As System.Windows.Forms.Button
    Public WithEvents Bar_Progress As System.Windows.Forms.ProgressBar
    Public WithEvents Fme_Pulsantiera As System.Windows.Forms.Panel
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Cmd_SfogliaScript As System.Windows.Forms.Button
    Public WithEvents Txt_DirScript As System.Windows.Forms.TextBox
    Public WithEvents Fme_DirScript As System.Windows.Forms.GroupBox
    Public WithEvents _Fme_2 As System.Windows.Forms.Panel
    Public WithEvents Txt_ErrScript As System.Windows.Forms.TextBox
    Public WithEvents _LST_DATABASE_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _LST_DATABASE_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents LST_DATABASE As System.Windows.Forms.ListView
    Public WithEvents Cmd_AllineaDB As System.Windows.Forms.Button
    Public WithEvents Lbl_DatabaseServer As System.Windows.Forms.Label
    Public WithEvents _Fme_4 As System.Windows.Forms.Panel
    Public WithEvents _Lbl_Install_1 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_0 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents _Fme_0 As System.Windows.Forms.Panel
    Public WithEvents Lbl_CopiaInCorso As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents lbl_AggSystem32 As System.Windows.Forms.Label
    Public WithEvents _Fme_7 As System.Windows.Forms.Panel
    Public WithEvents Txt_ErroriInst As System.Windows.Forms.TextBox
    Public WithEvents Chk_Shortcut As System.Windows.Forms.CheckBox
    Public WithEvents _Fme_6 As System.Windows.Forms.Panel
    Public WithEvents Txt_SaWorkstation As System.Windows.Forms.TextBox
    Public WithEvents Txt_Database As System.Windows.Forms.TextBox
    Public WithEvents Txt_SaPassword As System.Windows.Forms.TextBox
    Public WithEvents Txt_SaLogin As System.Windows.Forms.TextBox
    Public WithEvents _Label6_5 As System.Windows.Forms.Label
    Public WithEvents Lbl_Database As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents _Label6_3 As System.Windows.Forms.Label
    Public WithEvents _Label6_4 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _Fme_3 As System.Windows.Forms.Panel
    Public WithEvents Txt_DirLocale As System.Windows.Forms.TextBox
    Public WithEvents Cmd_SfogliaClient As System.Windows.Forms.Button
    Public WithEvents Fme_DirLocale As System.Windows.Forms.GroupBox
    Public WithEvents Lbl_SpazioRichiestoW As System.Windows.Forms.Label
    Public WithEvents Lbl_SpazioDisponibileW As System.Windows.Forms.Label
    Public WithEvents Lbl_SpazioRichiesto As System.Windows.Forms.Label
    Public WithEvents Lbl_SpazioDisponibile As System.Windows.Forms.Label
    Public WithEvents _Fme_1 As System.Windows.Forms.Panel
    Public WithEvents _List4_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents List4 As System.Windows.Forms.ListView
    Public WithEvents picListUser As System.Windows.Forms.PictureBox
    Public WithEvents picUser As System.Windows.Forms.PictureBox
    Public WithEvents picList As System.Windows.Forms.PictureBox
    Public WithEvents picLstComp As System.Windows.Forms.PictureBox
    Public WithEvents picListPath As System.Windows.Forms.PictureBox
    Public WithEvents _List3_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents List3 As System.Windows.Forms.ListView
    Public WithEvents _List2_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents List2 As System.Windows.Forms.ListView
End Class
