Imports System.Reflection
Imports DPM60_win.Form1

Public Class ScreenTests

    ''' <summary>Raises one of the grid's protected On... methods, as the grid itself does.</summary>
    Private Shared Sub Raise(grid As DataGridView, name As String, e As EventArgs)
        ' Invoke dispatches virtually, so an override in the grid's own class runs too, and the
        ' event reaches the form's handlers.
        GetType(DataGridView).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {e})
    End Sub

    <Fact>
    Public Sub ChangeAllChannelsFollowsTheBox()
        Using form = OpenForm()
            ' With the box checked, a value parsed in column 0 is copied to every row.
            form.chkAllch.Checked = True
            form.ChannelGrid.CurrentCell = form.ChannelGrid(0, 0)
            ' Mono's DataGridView raises no CellParsing when a value is committed; .NET's does.
            Raise(form.ChannelGrid, "OnCellParsing", New DataGridViewCellParsingEventArgs(0, 0, "CH7", GetType(String), New DataGridViewCellStyle))
            Assert.All(form.ChannelGrid.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Equal("CH7", r.Cells(0).Value))
            form.chkAllch.Checked = False
            Raise(form.ChannelGrid, "OnCellParsing", New DataGridViewCellParsingEventArgs(0, 0, "CH9", GetType(String), New DataGridViewCellStyle))
            ' Once the box is cleared, parsing CH9 into row 0 must leave the last row, row 49,
            ' unchanged.
            Assert.Equal("CH7", form.ChannelGrid(0, 49).Value)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheListCommitsTheChoice()
        Using form = OpenForm()
            form.TabControl1.SelectedTab = form.TabCH
            ' Column 4 holds the VOX choice, the fifth value in the channel read test.
            form.ChannelGrid.CurrentCell = form.ChannelGrid(4, 1)
            form.ChannelGrid.BeginEdit(True)
            Dim list = CType(form.ChannelGrid.EditingControl, ComboBox)
            list.DroppedDown = True
            list.SelectedItem = "通常VOX動作"
            list.DroppedDown = False
            ' Closing the drop-down alone must commit the value and leave edit mode without moving
            ' to another cell.
            Assert.Equal("通常VOX動作", form.ChannelGrid(4, 1).Value)
            Assert.False(form.ChannelGrid.IsCurrentCellInEditMode)
            Assert.Same(form.ChannelGrid(4, 1), form.ChannelGrid.CurrentCell)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndOpenX1File()
        ' A unique name in the temp folder keeps parallel runs from sharing a file.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".X1")
        Using form = OpenForm("*富山"), dialogs As New Dialogs With {.FileName = file}
            Setting(form, item_name.TX_POWER).SelectedIndex = 1
            Setting(form, item_name.DIS_RESET).SelectedIndex = 1
            Check(form, item_name.BEEP).Checked = False
            form.ChannelGrid(0, 0).Value = "CH9"
            form.txtCSM.Text = "富山"
            form.SaveToolStripMenuItem.PerformClick()
        End Using
        ' The Japanese CSM must be written in Shift_JIS.
        Assert.Contains("CSM:富山", IO.File.ReadAllLines(file, System.Text.Encoding.GetEncoding("shift_jis")))
        ' These are lines the form has no slot for: a 51st channel and an unknown key; opening
        ' must still show no message.
        IO.File.AppendAllText(file, "CH51:00" & vbNewLine & "OTHER:1" & vbNewLine)
        Using form = OpenForm("*富山"), dialogs As New Dialogs With {.FileName = file}
            form.OpenToolStripMenuItem.PerformClick()
            Assert.Empty(dialogs.Texts)
            Assert.Equal("1W", Setting(form, item_name.TX_POWER).Text)
            Assert.Equal(1, Setting(form, item_name.DIS_RESET).SelectedIndex)
            Assert.False(Check(form, item_name.BEEP).Checked)
            ' Values not changed before saving, such as VOX and channel 2's CH22, come back as
            ' defaults.
            Assert.True(Check(form, item_name.VOX).Checked)
            Assert.Equal("CH9", form.ChannelGrid(0, 0).Value)
            Assert.Equal("CH22", form.ChannelGrid(0, 1).Value)
            Assert.Equal("富山", form.txtCSM.Text)

            IO.File.WriteAllText(file, "SETTINGS:XYZ")
            form.OpenToolStripMenuItem.PerformClick()
            ' A bad SETTINGS value gives exactly one message.
            Assert.Single(dialogs.Texts)

            IO.File.WriteAllText(file, "CH04:A6ZZ")
            form.OpenToolStripMenuItem.PerformClick()
            IO.File.Delete(file) ' else the save dialog asks before replacing it
            form.SaveToolStripMenuItem.PerformClick()
            ' The bad channel hex adds the second message, and the save after it adds none, yet
            ' still ends the file with "END:".
            Assert.Equal(2, dialogs.Texts.Count)
            Assert.Equal("END:", IO.File.ReadAllLines(file).Last())
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ModelButtonsShowOrHideBluetooth()
        Using form = OpenForm()
            Dim bluetooth = {item_name.BT_ENABLE, item_name.BT_VOL_LV, item_name.BT_VOL_ENABLE}
            ' DPX1 removes the Bluetooth tab and hides its three settings; DPX2 puts the tab back
            ' third, at index 2.
            form.rdoDPX1.Checked = True
            Assert.DoesNotContain(form.TabBluetooth, form.TabControl1.TabPages.Cast(Of TabPage))
            Assert.All(bluetooth, Sub(i) Assert.False(Setting(form, i).Visible))
            form.rdoDPX2.Checked = True
            Assert.Same(form.TabBluetooth, form.TabControl1.TabPages(2))
            Assert.All(bluetooth, Sub(i) Assert.True(Setting(form, i).Visible))
        End Using
    End Sub

    <Fact>
    Public Sub CheckAllAndGroupColours()
        Using form = OpenForm()
            ' The button toggles: starting from all checked, the first click clears every box and
            ' the second sets them again.
            form.btChkAll.PerformClick()
            Assert.False(Check(form, item_name.TX_POWER).Checked OrElse Check(form, item_name.VOX).Checked)
            form.btChkAll.PerformClick()
            Assert.True(Check(form, item_name.TX_POWER).Checked AndAlso Check(form, item_name.VOX).Checked)

            ' CUSTOMER_MODE index 2 paints CUSTOMER_KEEP_TM red, index 0 turns it black again, and
            ' SCR_CODE index 5 paints SCR_TYPE green.
            Setting(form, item_name.CUSTOMER_MODE).SelectedIndex = 2
            Assert.Equal(Color.Red, Check(form, item_name.CUSTOMER_KEEP_TM).ForeColor)
            Setting(form, item_name.CUSTOMER_MODE).SelectedIndex = 0
            Assert.Equal(Color.Black, Check(form, item_name.CUSTOMER_KEEP_TM).ForeColor)
            Setting(form, item_name.SCR_CODE).SelectedIndex = 5
            Assert.Equal(Color.Green, Check(form, item_name.SCR_TYPE).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub ChangingTabsShowsTheMode()
        Using form = OpenForm()
            ' The mode is changed before each tab switch, so the label text and colour are
            ' refreshed by the tab change: index 0 gives red channel-mode text, index 1 black
            ' preset text.
            Setting(form, item_name.PRESET_MODE).SelectedIndex = 0
            form.TabControl1.SelectedTab = form.TabCH
            Assert.Equal("チャンネルモードが選択されています", form.lblPresetOnOff.Text)
            Assert.Equal(Color.Red, form.lblPresetOnOff.ForeColor)
            Setting(form, item_name.PRESET_MODE).SelectedIndex = 1
            form.TabControl1.SelectedTab = form.TabSettings
            Assert.Equal(Color.Black, form.lblPresetOnOff.ForeColor)
            Assert.Equal("プリセットモードが選択されています", form.lblPresetOnOff.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DataToolEditionHidesSerialControlsAndPaintsVisitedCells()
        Using form = OpenForm("データ作成ツール")
            ' In the data-tool edition, read, write and port selection are hidden.
            Assert.False(form.btRead.Visible OrElse form.btWrite.Visible OrElse form.cmbCom.Visible)
            ' The pointer entering column 1 of row 2 paints that cell red.
            Raise(form.ChannelGrid, "OnCellMouseEnter", New DataGridViewCellEventArgs(1, 2))
            Assert.Equal(Color.Red, form.ChannelGrid(1, 2).Style.BackColor)
        End Using
    End Sub

End Class
