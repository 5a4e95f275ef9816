Imports System.Reflection

Public Class WelcomeTests

    <Fact>
    Public Sub FormComesToWelcomePanel()
        Dim frm As New FRM_SETUP()
        Try
            frm.Show()
            ' Activated is what brings the form to its first panel (FRM_SETUP_Activated).
            GetType(FRM_SETUP).GetMethod("FRM_SETUP_Activated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {frm, EventArgs.Empty})

            Assert.True(frm.Controls.Item("_Fme_0").Visible)
            For i As Integer = 1 To 7
                Assert.False(frm.Controls.Item("_Fme_" & i).Visible, "_Fme_" & i)
            Next
            Assert.Equal(LabelApplicazione & " Sel Upgrade ", frm.Text)
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
