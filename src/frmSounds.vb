''' <summary>
''' Its menu item brings back the start screen and closes this form.
''' </summary>
Public Class frmSounds

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        frmMain2.Show()
        Me.Close()
    End Sub

End Class
