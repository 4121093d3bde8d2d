Imports DPM60_win.Form1

''' <summary>
''' Each test drives the main form against a Radio object with its own port, then checks the screen,
''' the texts captured by Dialogs, or the radio's memory and state afterwards.
''' </summary>
Public Class RadioTests

    <Fact>
    Public Sub ChosenPortIsUsedAndRemembered()
        Using radio As New Radio("MODEL:DPX2")
            Using form = OpenForm()
                ' Choosing the port in the combo box must update SerialPortHelper.COMM at once,
                ' before any read or write.
                form.cmbCom.SelectedItem = radio.Port
                Assert.Equal(radio.Port, SerialPortHelper.COMM)
                ' The window is activated and then loses activation to another window (WM_ACTIVATE).
                For Each state In {1, 0}
                    ' WndProc is protected on Form, so it is reached by reflection and receives
                    ' one activate message and then one deactivate message.
                    GetType(Form).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                        .Invoke(form, {Message.Create(form.Handle, &H6, New IntPtr(state), IntPtr.Zero)})
                Next
            End Using
            ' By the time the form has closed, the chosen port must already be in the settings.
            Assert.Equal(radio.Port, Global.DPM60_win.My.MySettings.Default.comm)
            Global.DPM60_win.My.MySettings.Default.Save()
            Global.DPM60_win.My.MySettings.Default.Reload()
            ' After Save and Reload, COMM is cleared so that the second form can only get the port
            ' back from the stored settings.
            SerialPortHelper.COMM = Nothing
            Using form = OpenForm()
                Assert.Equal(radio.Port, form.cmbCom.SelectedItem)
                Assert.Equal(radio.Port, SerialPortHelper.COMM)
            End Using
        End Using
    End Sub

    ' Channel 3: CH7, user code 005, scrambler code 12345 (3039), type 02, vox 01.
    Const PRESET3 As String = "A607030005003930020100000000000"

    <Fact>
    Public Sub ReadPutsRadioValuesOnScreen()
        Using radio As New Radio("MODEL:DPX2", "CSM:C-1", "SER:S-2", "VER:V-3",
                                 Memory(14, "02", &H100 + HS(hidesettings.HS_TX_POWER), "A5", &H1330, PRESET3))
            Using form = OpenForm("*富山"), dialogs As New Dialogs
                form.cmbCom.SelectedItem = radio.Port
                form.btRead.PerformClick()
                Assert.Empty(dialogs.Texts)
                Assert.Equal("2W", Setting(form, item_name.TX_POWER).Text)
                ' A5 in TX power's hide slot clears its check box, while BEEP, with no byte
                ' written, stays checked; the write test shows the reverse mapping, where
                ' unchecked gives A5 and checked gives FF.
                Assert.False(Check(form, item_name.TX_POWER).Checked)
                Assert.True(Check(form, item_name.BEEP).Checked)
                ' Row 2 is the third row, so these are channel 3's five columns decoded from
                ' PRESET3.
                Assert.Equal({"CH7", "005", "12345", "強化秘話02", "通常VOX動作"},
                             Enumerable.Range(0, 5).Select(Function(c) form.ChannelGrid(c, 2).Value))
                Assert.Equal({"C-1", "S-2", "V-3"}, {form.txtCSM.Text, form.txtSER.Text, form.txtVer.Text})
                Assert.True(form.btRead.Enabled)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the enum's underlying value, so a member with value N addresses byte &amp;H100 + N.
    ''' </summary>
    Private Shared Function HS(flag As hidesettings) As Integer
        Return flag
    End Function

    <Fact>
    Public Sub ReadErrorPaths()
        ' One form and one Dialogs capture serve three reads, so Texts is cleared before each
        ' later attempt.
        Using form = OpenForm(), dialogs As New Dialogs
            Using radio As New Radio("MODEL:DPX2", "LOCKED:1", Memory(14, "02"))
                SerialPortHelper.COMM = radio.Port
                form.btRead.PerformClick()
                Assert.Equal({"無線機のロックを解除してください"}, dialogs.Texts)
            End Using
            ' A radio that refuses this command makes the read report exactly one "ERROR".
            Using radio As New Radio("MODEL:DPX2", "REFUSE:AL~F0180R", Memory(14, "02"))
                dialogs.Texts.Clear()
                SerialPortHelper.COMM = radio.Port
                form.btRead.PerformClick()
                Assert.Equal({"ERROR"}, dialogs.Texts)
            End Using
            dialogs.Texts.Clear()
            ' TX power is moved to index 1 first, which shows that the failed read below leaves
            ' screen values as they were.
            Setting(form, item_name.TX_POWER).SelectedIndex = 1
            SerialPortHelper.COMM = "/dev/ttyUSB-none"
            form.btRead.PerformClick()
            ' With no device behind the port, the read shows no message and leaves reading,
            ' writing and the tabs usable.
            Assert.Empty(dialogs.Texts)
            Assert.Equal("1W", Setting(form, item_name.TX_POWER).Text)
            Assert.True(form.btRead.Enabled AndAlso form.btWrite.Enabled AndAlso form.TabControl1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub WriteSendsScreenToRadioAndRestarts()
        ' Bytes 1 and 0x190 are seeded so the write can be shown to keep data the screen does not
        ' cover.
        Using radio As New Radio("MODEL:DPX2", Memory(1, "5A", &H190, "77"))
            Using form = OpenForm(), dialogs As New Dialogs
                form.cmbCom.SelectedItem = radio.Port
                Setting(form, item_name.TX_POWER).SelectedIndex = 1
                Check(form, item_name.BEEP).Checked = False
                form.ChannelGrid(0, 0).Value = "CH5"
                form.btWrite.PerformClick()
                Assert.Empty(dialogs.Texts)
            End Using
            ' TX power index 1 is 1W, written as byte 01, just as byte 02 read back as 2W.
            Assert.Equal("01", radio.Mem(14, 1))
            Assert.Equal("A5", radio.Mem(&H100 + HS(hidesettings.HS_BEEP), 1))
            Assert.Equal("FF", radio.Mem(&H100 + HS(hidesettings.HS_TX_POWER), 1))
            ' Channel 1's record at 0x1310 now begins A6 05 for CH5, while channel 2 at 0x1320
            ' keeps the default CH22 bytes.
            Assert.Equal("A605", radio.Mem(&H1310, 2))
            Assert.Equal("A61603", radio.Mem(&H1320, 3))
            Assert.Equal("5A", radio.Mem(1, 1))
            Assert.Equal("77", radio.Mem(&H190, 1))
            Assert.Equal("00", radio.Mem(&H203, 1))
            ' A successful write ends with exactly one restart of the radio.
            Assert.Equal("1", radio.State("RESTARTS"))
        End Using
    End Sub

    <Fact>
    Public Sub WriteAsksBeforeOverwritingIdentityAndStopsOnRefusal()
        Using radio As New Radio("MODEL:DPX2", "CSM:OLD-C", "SER:OLD-S", "REFUSE:AL~F0040W")
            Using form = OpenForm("*富山"), dialogs As New Dialogs
                form.cmbCom.SelectedItem = radio.Port
                form.txtCSM.Text = "NEW-C"
                form.txtSER.Text = "NEW-S"
                ' Answers are used in order: Yes to the CSM overwrite prompt, shown first with the
                ' old value, and No to the SER prompt.
                dialogs.Answers.Enqueue(DialogResult.Yes)
                dialogs.Answers.Enqueue(DialogResult.No)
                form.WriteALLDataToolStripMenuItem.PerformClick()
                ' Two prompts plus the "ERROR" from the refused command give three texts.
                Assert.Equal(3, dialogs.Texts.Count)
                Assert.Contains("[OLD-C]", dialogs.Texts(0))
                Assert.Equal("ERROR", dialogs.Texts(2))
                Assert.True(form.btWrite.Enabled)
            End Using
            Assert.Equal("NEW-C", radio.State("CSM"))
            Assert.Equal("OLD-S", radio.State("SER"))
            ' The refusal stops the write before any restart, yet the CSM accepted earlier is
            ' already on the radio.
            Assert.Equal("", radio.State("RESTARTS"))
        End Using
    End Sub

End Class
