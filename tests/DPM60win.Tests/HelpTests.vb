''' <summary>
''' Checks the model dialog opened from the menu. On its first call, the Dialogs hook presses write
''' with no model chosen and records that the dialog stays visible and strModel stays "before". On
''' its second call, it picks S70 and writes. So exactly two calls occur, and strModel ends as
''' "DJ-DPS70".
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub SelectModelDialog()
        Dim clicks = 0
        Dim openAfterEmptyOk As Boolean
        Dim modelAfterEmptyOk As String = Nothing
        strModel = "before"
        Using form = OpenForm(), dialogs As New Dialogs
            dialogs.OnOther = Sub(f)
                                  Dim dialog = CType(f, Model)
                                  clicks += 1
                                  If clicks = 1 Then
                                      dialog.btWrite.PerformClick()
                                      openAfterEmptyOk = dialog.Visible
                                      modelAfterEmptyOk = strModel
                                  Else
                                      dialog.rdoModelS70.Checked = True
                                      dialog.btWrite.PerformClick()
                                  End If
                              End Sub
            form.SelectModelToolStripMenuItem.PerformClick()
        End Using
        Assert.True(openAfterEmptyOk)
        Assert.Equal("before", modelAfterEmptyOk)
        Assert.Equal(2, clicks)
        Assert.Equal("DJ-DPS70", strModel)
    End Sub

End Class
