Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    Public WithEvents picComp As System.Windows.Forms.PictureBox
    Public WithEvents picMinReq As System.Windows.Forms.PictureBox
    Public WithEvents picProc As System.Windows.Forms.PictureBox
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents _List1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents List1 As System.Windows.Forms.ListView
    Public WithEvents _Lbl_Install_11 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_9 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_10 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_7 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_6 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_4 As System.Windows.Forms.Label
    Public WithEvents _Fme_8 As System.Windows.Forms.Panel
End Class
