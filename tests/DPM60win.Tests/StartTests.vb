''' <summary>
''' Checks the form as first opened: three tabs in order, a 50-row channel grid filled from the
''' default presets with row 30 shown as 無効, and TX power and preset mode taken from the default
''' system data.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTabsGridAndDefaults()
        Using form = OpenForm()
            Assert.Equal({"TabCH", "TabSettings", "TabBluetooth"}, form.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Name))
            Assert.Equal(50, form.ChannelGrid.RowCount)
            ' arPresetDef(2) = A6 16 03 00 0600 0000 00 00: CH22, code 006.
            Assert.Equal("CH22", form.ChannelGrid(0, 1).Value)
            Assert.Equal("006", form.ChannelGrid(1, 1).Value)
            Assert.Equal("無効", form.ChannelGrid(0, 30).Value)
            ' strSysX1 byte 14 is 03: 5W; byte 118 is 00: channel mode.
            Assert.Equal("5W", Setting(form, Form1.item_name.TX_POWER).Text)
            Assert.Equal("チャンネルモード", Setting(form, Form1.item_name.PRESET_MODE).Text)
        End Using
    End Sub

End Class
