' Moves device settings between the device, reached through SerialPortHelper, and the form's
' controls. The write handler first gets an OK from the device. It sends the model chosen by the
' radio buttons and may confirm the CSM and serial number. It reads the current memory images into
' shared strings such as strSysAll and strSys22, lets the Make routines overwrite them from the
' combo boxes and check boxes, writes the blocks back and sends a restart. The Expand routines run
' the other way, filling controls from those same strings, and the Make routines mirror them in
' byte positions and limits. Bytes are held as two hex characters each, so byte n sits at
' characters n*2+1 and n*2+2.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the whole write as one sequence. Any failed step jumps to ERROR_TARGET, which shows
    ''' ERROR and then falls into the cleanup at NORMAL_TARGET. So the port is closed, the bar
    ''' hidden and SetControl(True) called whether or not the write finished.
    ''' </summary>
    Private Sub btWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWrite.Click, WriteALLDataToolStripMenuItem.Click
        Dim i, j As Integer
        Dim btn1, btn2 As DialogResult

        SetControl(False)
        SerialPortHelper.BAUD_RATE = BaudRateNormal

        ' Up to ten tries, and an empty reply and any reply other than OK both just retry. Exit
        ' For leaves j below 10, while ten failures end the loop with j = 10, which the next check
        ' turns into an error.
        For j = 0 To 9
            strRx = SerialPortHelper.SioSendData("AL~LCDX ", 100)
            If String.IsNullOrEmpty(strRx) Then
            ElseIf strRx = "OK" Then
                Exit For
            End If
        Next

        If j = 10 Then
            GoTo ERROR_TARGET
        End If

        ' Only an empty reply fails here; any non-empty reply, whatever it says, lets the write go
        ' on.
        If rdoDPX2.Checked Then
            strRx = SerialPortHelper.SioSendData("AL~DJ-DPX2 ", 100)
        Else
            strRx = SerialPortHelper.SioSendData("AL~DJ-DPX1 ", 100)
        End If
        If String.IsNullOrEmpty(strRx) Then
            GoTo ERROR_TARGET
        End If

        ' The device's CSM is read first and compared with the text box, and a write happens only
        ' when they differ and the user answers Yes, with No as the default button. Answering No
        ' skips only the CSM write; the rest still runs. A hidden or empty text box skips the
        ' whole step.
        If txtCSM.Visible Then
            If txtCSM.Text <> "" Then
                strRx = SerialPortHelper.SioSendData("AL~CSM", 100)
                If String.IsNullOrEmpty(strRx) Then
                    GoTo ERROR_TARGET
                End If

                If txtCSM.Text <> strRx Then
                    btn1 = MessageBox.Show("[" & strRx & "]が書かれていますがCSMを上書きしますか？", _
                        "上書き確認", _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2)

                    If btn1 = DialogResult.Yes Then
                        strRx = SerialPortHelper.SioSendData("AL~CSM" & txtCSM.Text, 1000)
                        If strRx <> "OK" Then
                            GoTo ERROR_TARGET
                        End If
                    End If
                End If
            End If
        End If

        ' Same read, compare and confirm sequence as for CSM, applied to the serial number.
        If txtSER.Visible Then
            If txtSER.Text <> "" Then
                strRx = SerialPortHelper.SioSendData("AL~SER", 100)
                If String.IsNullOrEmpty(strRx) Then
                    GoTo ERROR_TARGET
                End If

                If txtSER.Text <> strRx Then
                    btn2 = MessageBox.Show("[" & strRx & "]が書かれていますがシリアルナンバーを上書きしますか？", _
                        "上書き確認", _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2)

                    If btn2 = DialogResult.Yes Then
                        strRx = SerialPortHelper.SioSendData("AL~SER" & txtSER.Text, 1000)
                        If strRx <> "OK" Then
                            GoTo ERROR_TARGET
                        End If
                    End If
                End If

             End If
        End If

        Me.Text = Me.GetType().Assembly.GetName().Name & " " & txtDistributor.Text & TITLE_FILE_NAME
        ' Step count: three reads, ten block writes and 51 channel writes give 64 steps of one.
        ' Maximum is 65 so the last += 2 (63 + 2 = 65) stays in range. Afterwards Value is 64 =
        ' Maximum - 1, so Maximum is lowered to 64 to show a full bar.
        WriteProgress.Value = 0
        WriteProgress.Maximum = 65
        WriteProgress.Visible = True

        ' Net effect is one step of progress.
        WriteProgress.Value += 2 : WriteProgress.Value -= 1
        ' The reply must be exactly 512 characters, 256 bytes in hex. It is split into four
        ' 128-character blocks that go back at offsets 0000, 0040, 0080 and 00C0, which are 0x40 =
        ' 64 bytes apart, one block each.
        strRx = SerialPortHelper.SioSendData("AL~F0000M", 1000)
        If String.IsNullOrEmpty(strRx) = False AndAlso strRx.Length = 512 Then
        Else
            GoTo ERROR_TARGET
        End If

        WriteProgress.Value += 2 : WriteProgress.Value -= 1
        strSysAll = strRx
        strSys = Mid(strSysAll, 1, 128)
        strSys1 = Mid(strSysAll, 129, 128)
        strSys2 = Mid(strSysAll, 257, 128)
        strSys4 = Mid(strSysAll, 385, 128)

        ' strSys22 must be exactly 128 characters, and it is written back at 0180 after
        ' MakeSettings has updated its two 16-bit fields.
        strRx = SerialPortHelper.SioSendData("AL~F0180R", 1000)
        If String.IsNullOrEmpty(strRx) = False AndAlso strRx.Length = 128 Then
        Else
            GoTo ERROR_TARGET
        End If
        WriteProgress.Value += 2 : WriteProgress.Value -= 1
        strSys22 = strRx

        ' MakeSettings overwrites only the bytes of strSysAll and strSys22 that have controls, so
        ' the other bytes keep the values just read, which is why the reads must come first. The
        ' three flag bytes and strHideSetmode are rebuilt wholly from the controls.
        MakeSettings()
        MakeSettingsDisReset()
        MakeSettingsDisEntEzSet()
        MakeSettingsDisEntSet()
        MakeHideSetmode()

        '================================================================================
        If SerialPortHelper.SioSendData("AL~F0000W" & strSys, 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        If SerialPortHelper.SioSendData("AL~F0040W" & strSys1, 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        If SerialPortHelper.SioSendData("AL~F0080W" & strSys2, 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        If SerialPortHelper.SioSendData("AL~F00C0W" & strSys4, 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        If SerialPortHelper.SioSendData("AL~F0180W" & strSys22, 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        ' Each of these three flags is one byte, 00 or 01, set from a combo box by the
        ' MakeSettingsDis functions.
        If SerialPortHelper.SioSendData("AL~F0203W" & strDisEntEzSet, 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        If SerialPortHelper.SioSendData("AL~F0204W" & strDisEntSet, 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        If SerialPortHelper.SioSendData("AL~F0205W" & strDisReset, 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        ' strHideSetmode is 256 characters, 128 bytes, so it goes in two 64-byte halves at 0100
        ' and 0140.
        If SerialPortHelper.SioSendData("AL~F0100W" & Mid(strHideSetmode, 1, 128), 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        If SerialPortHelper.SioSendData("AL~F0140W" & Mid(strHideSetmode, 129, 128), 500) <> "OK" Then GoTo ERROR_TARGET
        WriteProgress.Value += 2 : WriteProgress.Value -= 1


        ' Fifty-one channel records, i from 0 to 50; address and data come from MakeChAdr and
        ' MakeCh, and the first reply other than OK stops the rest.
        For i = 0 To 50
            If SerialPortHelper.SioSendData("AL~F" & MakeChAdr(&H1300, i) & "W" & MakeCh(i), 500) <> "OK" Then GoTo ERROR_TARGET
            WriteProgress.Value += 2 : WriteProgress.Value -= 1
        Next
        '========================================================================
        'プログレスバー進まなかったとき帳尻合わせ
        '========================================================================
        If WriteProgress.Value = WriteProgress.Maximum - 1 Then WriteProgress.Maximum -= 1
        '========================================================================

        WriteProgress.Visible = False

        ' Restart gets the longest timeout here, 3000, and a reply other than OK still counts as
        ' an error even though all data has been written.
        If SerialPortHelper.SioSendData("AL~RESTART", 3000) <> "OK" Then GoTo ERROR_TARGET
        GoTo NORMAL_TARGET

ERROR_TARGET:
        MsgBox("ERROR")

NORMAL_TARGET:
        SerialPortHelper.SioClose()

        WriteProgress.Visible = False

        SetControl(True)
    End Sub

    ''' <summary>
    ''' Fills the combo boxes from strSysAll and strSys22, the reverse of MakeSettings. strMinAll is
    ''' reset from strMinAllX1 first because ExpandSettingsSub reads its minimums from it.
    ''' </summary>
    Private Sub ExpandSettings()
        Dim setting_data As Integer
        Dim i As Integer

        strMinAll = strMinAllX1

        ' Little-endian 16-bit value: characters 11-12 hold the high byte, so 3412 at characters
        ' 9-12 gives &H1234. Values above &H1FF here, or above &H7FFF in the next field, fall back
        ' to index 0, the same limits ExpandCh uses.
        setting_data = CInt("&H" & Mid(strSys22, 11, 2) & Mid(strSys22, 9, 2))
        If setting_data > &H1FF Then setting_data = &H0
        cmbSettings(GetOrder(11)).SelectedIndex = setting_data

        setting_data = CInt("&H" & Mid(strSys22, 15, 2) & Mid(strSys22, 13, 2))
        If setting_data > &H7FFF Then setting_data = &H0
        cmbSettings(GetOrder(12)).SelectedIndex = setting_data

        For i = 0 To arSettingsLabel.GetLength(0) - 1
            ExpandSettingsSub(arSettingsLabel(i, 0))
        Next
    End Sub

    ''' <summary>
    ''' Only 01 selects index 1, and any other value selects 0. ExpandDisEntEzSet and
    ''' ExpandDisEntSet keep the same rule for their own flags.
    ''' </summary>
    Private Sub ExpandDisReset()
        If strDisReset = "01" Then
            cmbSettings(GetOrder(39)).SelectedIndex = 1
        Else
            cmbSettings(GetOrder(39)).SelectedIndex = 0
        End If
    End Sub

    Private Sub ExpandDisEntEzSet()
        If strDisEntEzSet = "01" Then
            cmbSettings(GetOrder(40)).SelectedIndex = 1
        Else
            cmbSettings(GetOrder(40)).SelectedIndex = 0
        End If
    End Sub

    Private Sub ExpandDisEntSet()
        If strDisEntSet = "01" Then
            cmbSettings(GetOrder(41)).SelectedIndex = 1
        Else
            cmbSettings(GetOrder(41)).SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Column 3 of arSettingsLabel gives the item's byte in strHideSetmode. A byte of A5 clears the
    ''' check box and any other value sets it, the inverse of MakeHideSetmode.
    ''' </summary>
    Private Sub ExpandHideSetmode()
        Dim i, ii As Integer

        For ii = 0 To arSettingsLabel.GetLength(0) - 1
            i = arSettingsLabel(ii, 3)
            ' An index of 0 means the item has no hide byte, so byte 0 is never used as one.
            If i Then
                If Mid(strHideSetmode, i * 2 + 1, 2) = "A5" Then
                    chkSettings(GetOrder(arSettingsLabel(ii, 0))).Checked = False
                Else
                    chkSettings(GetOrder(arSettingsLabel(ii, 0))).Checked = True
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets one combo box from its byte in strSysAll; the list index is the stored value minus the
    ''' item's minimum from strMinAll.
    ''' </summary>
    Private Sub ExpandSettingsSub(ByVal item_name_x As Integer)
        Dim setting_data, min_data, eeprom_order, item_count As Integer
        Dim i As Integer
        eeprom_order = GetOrder(item_name_x)

        i = arSettingsLabel(eeprom_order, 2)
        ' A column-2 value of 999 or more marks an item with no byte in strSysAll, and it is left
        ' untouched.
        If i >= 999 Then Exit Sub

        ' Byte i sits at characters i*2+1 and i*2+2; for i = 5 that is characters 11-12.
        setting_data = CInt("&H" & Mid(strSysAll, i * 2 + 1, 2)) '設定データ
        min_data = CInt("&H" & Mid(strMinAll, i * 2 + 1, 2))    'データ最小値。メニューコンボリストの場所=設定値-最小値から。
        item_count = cmbSettings(eeprom_order).Items.Count
        ' A stored value outside the list is replaced in strSysAll by the default from strSysAllX1,
        ' so the next write sends the default too. Example: with min 01, 5 items and stored 07,
        ' 7-1=6 is not below 5, so the default is used; so is a stored 00, below the minimum.
        If item_count <= setting_data - min_data OrElse setting_data < min_data Then
            Mid(strSysAll, i * 2 + 1, 2) = Mid(strSysAllX1, i * 2 + 1, 2)
            setting_data = CInt("&H" & Mid(strSysAll, i * 2 + 1, 2))
        End If
        cmbSettings(eeprom_order).SelectedIndex = setting_data - min_data
    End Sub

    ''' <summary>
    ''' Writes the control values into strSysAll and strSys22 and returns strSysAll. The two 16-bit
    ''' fields go into strSys22 at slots 2 and 3, then each arSettingsLabel row into its byte of
    ''' strSysAll.
    ''' </summary>
    Private Function MakeSettings() As String
        Dim i As Integer

        strMinAll = strMinAllX1
        ' As in MakeCh, the defaults supply whatever a record opened from a file lacks.
        strSysAll &= Mid(strSysAllX1, Len(strSysAll) + 1)
        strSys22 &= Mid(strSys22X1, Len(strSys22) + 1)
        MakeSettingsSub22(GetOrder(11), 2)
        MakeSettingsSub22(GetOrder(12), 3)

        For i = 0 To arSettingsLabel.GetLength(0) - 1
            MakeSettingsSub(arSettingsLabel(i, 0))
        Next

        ' The four blocks are cut again after the edits, so the block writes send the values from
        ' the controls.
        strSys = Mid(strSysAll, 1, 128)
        strSys1 = Mid(strSysAll, 129, 128)
        strSys2 = Mid(strSysAll, 257, 128)
        strSys4 = Mid(strSysAll, 385, 128)

        MakeSettings = strSysAll
    End Function


    ''' <summary>
    ''' Rebuilds strHideSetmode from scratch: every byte starts as FF, and each item whose check box
    ''' is cleared gets A5 at its column-3 byte.
    ''' </summary>
    Private Function MakeHideSetmode() As String
        Dim i, ii As Integer

        strHideSetmode = ""
        ' &H100 = 256 characters, 128 bytes of FF.
        Do While Len(strHideSetmode) < &H100
            strHideSetmode = strHideSetmode & "F"
        Loop

        For ii = 0 To arSettingsLabel.GetLength(0) - 1
            i = arSettingsLabel(ii, 3)
            If i Then
                If chkSettings(GetOrder(arSettingsLabel(ii, 0))).Checked = False Then
                    Mid(strHideSetmode, i * 2 + 1, 2) = "A5"
                End If
            End If
        Next
        MakeHideSetmode = strHideSetmode
    End Function

    ''' <summary>
    ''' Index 0 stores 00 and any other index, including -1 for no selection, stores 01; the two
    ''' functions below do the same for their flags.
    ''' </summary>
    Private Function MakeSettingsDisReset() As String

        If cmbSettings(GetOrder(39)).SelectedIndex = 0 Then
            strDisReset = "00"
        Else
            strDisReset = "01"
        End If
        MakeSettingsDisReset = strDisReset
    End Function

    Private Function MakeSettingsDisEntEzSet() As String

        If cmbSettings(GetOrder(40)).SelectedIndex = 0 Then
            strDisEntEzSet = "00"
        Else
            strDisEntEzSet = "01"
        End If
        MakeSettingsDisEntEzSet = strDisEntEzSet
    End Function

    Private Function MakeSettingsDisEntSet() As String

        If cmbSettings(GetOrder(41)).SelectedIndex = 0 Then
            strDisEntSet = "00"
        Else
            strDisEntSet = "01"
        End If
        MakeSettingsDisEntSet = strDisEntSet
    End Function

    ''' <summary>
    ''' Stores the list index plus the minimum as a two-digit hex byte at the item's place in
    ''' strSysAll; items with 999 or more in column 2 are skipped.
    ''' </summary>
    Private Sub MakeSettingsSub(ByVal item_name_x As Integer)
        Dim i As Integer
        Dim setting_data, min_data, eeprom_order As Integer
        Dim tmp As String
        eeprom_order = GetOrder(item_name_x)

        i = arSettingsLabel(eeprom_order, 2)

        If i >= 999 Then Exit Sub

        min_data = CInt("&H" & Mid(strMinAll, i * 2 + 1, 2))
        ' Example: index 3 with minimum 01 gives 4, Hex gives "4" and the padding makes it 04.
        setting_data = cmbSettings(eeprom_order).SelectedIndex + min_data    'メニューリスト順番に最小値を加算
        tmp = Hex(setting_data)
        Do While Len(tmp) < 2
            tmp = "0" & tmp
        Loop
        Mid(strSysAll, i * 2 + 1, 2) = tmp
    End Sub

    ''' <summary>
    ''' Writes a combo box index into strSys22 as a little-endian 16-bit value.
    ''' </summary>
    Private Sub MakeSettingsSub22(ByVal eeprom_order As Integer, ByVal slot As Integer)
        Dim setting_data As Integer
        Dim tmp As String

        ' eeprom_order is the GetOrder result, as in MakeSettingsSub. slot is a 2-byte slot: 2 maps
        ' to characters 9-12 and 3 to characters 13-16, matching ExpandSettings.
        setting_data = cmbSettings(eeprom_order).SelectedIndex
        tmp = Hex(setting_data)
        Do While Len(tmp) < 4
            tmp = "0" & tmp
        Loop
        ' Swaps the byte halves: index &H1A3 becomes 01A3 and then A301, the order ExpandSettings
        ' reads back.
        tmp = Mid(tmp, 3, 2) & Mid(tmp, 1, 2)
        Mid(strSys22, slot * 4 + 1, 4) = tmp
    End Sub

    ''' <summary>
    ''' Loads one channel record from strPreset(ch). Channel 0 goes to the single-channel combo
    ''' boxes and any other ch to row ch-1 of ChannelGrid. A record is used only when its first byte
    ''' is A6 and all five fields are in range; otherwise every field takes its first entry.
    ''' </summary>
    Private Sub ExpandCh(ByVal ch As Integer)
        Dim val1, val2, val3, val4, val5, val6 As Integer

        val1 = CInt("&H" & Mid(strPreset(ch), 1, 2))
        If val1 = &HA6 Then
            val2 = CInt("&H" & Mid(strPreset(ch), 3, 2)) 'chAssignが1～35のとき、cmbCH1～35に参照すると思われます。
            ' The assignment byte must be 1 to 35. The combo for ch 0 gets val2 - 1, while the
            ' grid indexes arChAssign with val2 itself, whose entry 0 is the fallback.
            If val2 = 0 OrElse val2 > 35 Then GoTo NG_TARGET
            ' Little-endian as in strSys22: 2301 at characters 9-12 gives &H123.
            val4 = CInt("&H" & Mid(strPreset(ch), 11, 2) & Mid(strPreset(ch), 9, 2))  'numUC
            If val4 > &H1FF Then GoTo NG_TARGET
            val3 = CInt("&H" & Mid(strPreset(ch), 15, 2) & Mid(strPreset(ch), 13, 2)) 'numScrcode
            If val3 > &H7FFF Then GoTo NG_TARGET
            val5 = CInt("&H" & Mid(strPreset(ch), 17, 2)) 'numScrType2。ScrTypeが15のとき、図はnumScrType2を参照すると思われます。
            If val5 > &HF Then GoTo NG_TARGET
            val6 = CInt("&H" & Mid(strPreset(ch), 19, 2)) 'numVox(vox)。
            If val6 > 3 Then GoTo NG_TARGET

            If ch = 0 Then
                cmbSettings(GetOrder(37)).SelectedIndex = val2 - 1
                cmbSettings(GetOrder(11)).SelectedIndex = val4 'UC
                cmbSettings(GetOrder(12)).SelectedIndex = val3
                cmbSettings(GetOrder(13)).SelectedIndex = val5
                cmbSettings(GetOrder(10)).SelectedIndex = val6
            Else
                ChannelGrid(0, ch - 1).Value = arChAssign(val2)
                ChannelGrid(1, ch - 1).Value = strUC(val4)
                ChannelGrid(2, ch - 1).Value = strScrCode(val3) 'スクランブルコード
                ChannelGrid(3, ch - 1).Value = strScrType(val5)
                ChannelGrid(4, ch - 1).Value = strVox(val6)
            End If
            Exit Sub
        End If

' Reached by a failed range check or by a first byte other than A6.
NG_TARGET:
        If ch = 0 Then
            cmbSettings(GetOrder(37)).SelectedIndex = 0 'ch_nothing
            cmbSettings(GetOrder(11)).SelectedIndex = 0
            cmbSettings(GetOrder(12)).SelectedIndex = 0
            cmbSettings(GetOrder(13)).SelectedIndex = 0
            cmbSettings(GetOrder(10)).SelectedIndex = 0 'VOX
        Else
            ChannelGrid(0, ch - 1).Value = arChAssign(0)
            ChannelGrid(1, ch - 1).Value = strUC(0)
            ChannelGrid(2, ch - 1).Value = strScrCode(0) 'スクランブルコード
            ChannelGrid(3, ch - 1).Value = strScrType(0)
            ChannelGrid(4, ch - 1).Value = strVox(0)
        End If

    End Sub
End Class
