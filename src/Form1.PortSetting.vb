' Stores the combo box's selected item in the comm setting whenever the form deactivates.
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Deactivate(sender As System.Object, e As System.EventArgs) Handles Me.Deactivate
        My.Settings.comm = CStr(cmbCom.SelectedItem)
    End Sub

End Class
