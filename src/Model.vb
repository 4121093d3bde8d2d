''' <summary>
''' Sets the shared strModel to "DJ-DPS70" or "DJ-BU70D" from whichever radio button is checked,
''' then closes; with neither checked, the form stays open and nothing changes.
''' </summary>
Public Class Model

    Private Sub btWrite_Click(sender As Object, e As EventArgs) Handles btWrite.Click
        If rdoModelS70.Checked = True Then
            strModel = "DJ-DPS70"
            Me.Close()
        ElseIf rdoModelBU70D.Checked = True Then
            strModel = "DJ-BU70D"
            Me.Close()
        Else
        End If

    End Sub
End Class
