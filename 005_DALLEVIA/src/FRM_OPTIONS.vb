' Choice dialog in which each of four buttons stores a distinct code in ButtonPressed and closes
' the form, so the caller reads that field after the form closes.
Option Strict Off
Option Explicit On
Friend Class FRM_OPTIONS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Codes are 0 for Cmd_Si, 1 for Cmd_SiTutti, 2 for Cmd_No and 3 for Cmd_NoTutti; closing the
    ''' form any other way leaves the earlier value.
    ''' </summary>
    Public ButtonPressed As Short

    Private Sub Cmd_No_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_No.Click

        ButtonPressed = 2
        Me.Close()
    End Sub

    Private Sub Cmd_NoTutti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_NoTutti.Click

        ButtonPressed = 3
        Me.Close()

    End Sub

    Private Sub Cmd_Si_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Si.Click

        ButtonPressed = 0
        Me.Close()

    End Sub

    Private Sub Cmd_SiTutti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SiTutti.Click

        ButtonPressed = 1
        Me.Close()

    End Sub

End Class
