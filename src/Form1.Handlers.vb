' Edits radio channel and settings data held as hex strings, loads and saves them in a keyed text
' file, and drives serial-port tasks for firmware flashing and Bluetooth pairing. On open, each
' "KEY:value" line is stored in a shared string field and expanded into the controls; on save, the
' Make functions rebuild those strings from the controls and write one line per key. MakeCh writes
' fields into a per-channel string in place, taking each field's code from a list index, so the
' list order decides the saved values. Serial commands go through SerialPortHelper, with the last
' reply kept in strRx, and each handler closes the port when it finishes.
Partial Public Class Form1
    Inherits Form

    Private Function MakeCh(ch As Integer) As String
        Dim s As String
        Dim i As Integer

        'load out data
        ' A record opened from a file may be shorter than its fields; the default supplies the rest.
        strPreset(ch) &= Mid(arPresetDef(ch), Len(strPreset(ch)) + 1)
        ' The first two characters are always forced to "A6", whatever the loaded record held.
        Mid(strPreset(ch), 1, 2) = "A6"

        ' Record 0 is filled from the settings combo boxes, and records 1 to 50 are filled from
        ' ChannelGrid row ch - 1.
        If ch = 0 Then
            'CHCOUNT
            s = Hex(cmbSettings(GetOrder(37)).SelectedIndex + 1)
            Do While Len(s) < 2
                s = "0" & s
            Loop
            Mid(strPreset(ch), 3, 2) = s
            'TXRXFREQ
            s = Hex(cmbSettings(GetOrder(11)).SelectedIndex)
            Do While Len(s) < 4
                s = "0" & s
            Loop
            Mid(strPreset(ch), 11, 2) = Mid(s, 1, 2)
            Mid(strPreset(ch), 9, 2) = Mid(s, 3, 2)
            s = Hex(cmbSettings(GetOrder(12)).SelectedIndex)
            Do While Len(s) < 4
                s = "0" & s
            Loop
            Mid(strPreset(ch), 15, 2) = Mid(s, 1, 2)
            Mid(strPreset(ch), 13, 2) = Mid(s, 3, 2)
            'STP
            s = Hex(cmbSettings(GetOrder(13)).SelectedIndex)
            Do While Len(s) < 2
                s = "0" & s
            Loop
            Mid(strPreset(ch), 17, 2) = s
            'WIDE/NARROW
            s = Hex(cmbSettings(GetOrder(10)).SelectedIndex)
            Do While Len(s) < 2
                s = "0" & s
            Loop
            Mid(strPreset(ch), 19, 2) = s

        Else
            'CHNO
            For i = 0 To arChAssign.Length - 1
                If (ChannelGrid.Item(0, ch - 1).Value = arChAssign(i)) Then
                    s = Hex(i)
                    Do While Len(s) < 2
                        s = "0" & s
                    Loop
                    Mid(strPreset(ch), 3, 2) = s

                    Exit For
                End If
            Next

            'Universal Code
            For i = 0 To strUC.Length - 1
                If (ChannelGrid.Item(1, ch - 1).Value = strUC(i)) Then
                    s = Hex(i)
                    Do While Len(s) < 4
                        s = "0" & s
                    Loop
                    Mid(strPreset(ch), 11, 2) = Mid(s, 1, 2)
                    Mid(strPreset(ch), 9, 2) = Mid(s, 3, 2)
                    Exit For
                End If
            Next

            'Scrambler Code
            For i = 0 To strScrCode.Length - 1
                If (ChannelGrid.Item(2, ch - 1).Value = strScrCode(i)) Then
                    s = Hex(i)
                    Do While Len(s) < 4
                        s = "0" & s
                    Loop
                    Mid(strPreset(ch), 15, 2) = Mid(s, 1, 2)
                    Mid(strPreset(ch), 13, 2) = Mid(s, 3, 2)
                    Exit For
                End If
            Next

            'Scrambler Type
            For i = 0 To strScrType.Length - 1
                If (ChannelGrid.Item(3, ch - 1).Value = strScrType(i)) Then
                    s = Hex(i)
                    Do While Len(s) < 2
                        s = "0" & s
                    Loop
                    Mid(strPreset(ch), 17, 2) = s
                    Exit For
                End If
            Next

            'Vox
            For i = 0 To strVox.Length - 1
                If (ChannelGrid.Item(4, ch - 1).Value = strVox(i)) Then
                    s = Hex(i)
                    Do While Len(s) < 2
                        s = "0" & s
                    Loop
                    Mid(strPreset(ch), 19, 2) = s
                    Exit For
                End If
            Next
        End If

        Return strPreset(ch)
    End Function

    ''' <summary>
    ''' Returns the chosen path, or an empty string when the dialog is cancelled; callers test for
    ''' empty to abort.
    ''' </summary>
    Private Function SelectOpenFile(ByVal filter As String) As String
        Dim ofd As New OpenFileDialog()
        Dim ret As String = ""

        If Not String.IsNullOrEmpty(filter) Then
            ofd.Filter = filter
        End If
        ofd.FilterIndex = 0
        ofd.RestoreDirectory = True
        ' The file need not exist, but its folder must.
        ofd.CheckFileExists = False
        ofd.CheckPathExists = True
        If ofd.ShowDialog() = DialogResult.OK Then
            ret = ofd.FileName
        End If

        Return ret
    End Function

    Private Function SelectSaveFile(ByVal filter As String) As String
        Dim ofd As New SaveFileDialog()
        Dim ret As String = ""

        ' When the serial field is shown, the default name is the receipt number, with the serial
        ' in brackets if it has one: receipt "R12" with serial "5" gives "R12(5)".
        If txtSER.Visible Then
            ofd.FileName = txtReceiptNo.Text

            If (txtSER.Text = "") Then
            Else
                ofd.FileName = ofd.FileName & "(" & txtSER.Text & ")"

            End If
        End If

        If Not String.IsNullOrEmpty(filter) Then
            ofd.Filter = filter
        End If
        ofd.FilterIndex = 0
        ofd.RestoreDirectory = True
        ofd.CheckFileExists = False
        ofd.CheckPathExists = True
        If ofd.ShowDialog() = DialogResult.OK Then
            ret = ofd.FileName
        End If

        Return ret
    End Function

    Private Sub OpenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim fileName As String
        Dim strData() As String
        Dim i, ch As Integer

        ' Both reading and writing use Shift-JIS, so saved text fields come back unchanged.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

        fileName = SelectOpenFile("X1 files(*.X1)|*.X1")
        If String.IsNullOrEmpty(fileName) Then Exit Sub

        Try
            Dim file = System.IO.File.ReadAllLines(fileName, enc)
            For i = 0 To file.Length - 1
                ' The limit of 2 splits only at the first colon, so colons inside a value are
                ' kept.
                strData = Split(file(i), ":", 2)
                ' Matches CH00 through CH69; the check below drops numbers above 50, so only the
                ' 51 records the save writes are loaded. Keys not listed here, such as START and
                ' END, are ignored.
                If (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^CH[0123456][0-9]$")) Then
                    ' "CH07" becomes "07", and Val gives 7.
                    ch = Val(System.Text.RegularExpressions.Regex.Replace(strData(0), "CH", ""))
                    If ch <= 50 Then
                        strPreset(ch) = strData(1)
                        ExpandCh(ch)
                    End If

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^SETTINGS$")) Then
                    strSysAll = strData(1)
                    ExpandSettings()

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^SETTINGS22$")) Then
                    strSys22 = strData(1)
                    ' Both settings keys call the same expander, which reads both stored strings.
                    ExpandSettings()

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^DIS_RESET$")) Then
                    strDisReset = strData(1)
                    ExpandDisReset()

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^DIS_ENTEZSET$")) Then
                    strDisEntEzSet = strData(1)
                    ExpandDisEntEzSet()


                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^DIS_ENTSET$")) Then
                    strDisEntSet = strData(1)
                    ExpandDisEntSet()

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^HIDE_SETMODE")) Then
                    strHideSetmode = strData(1)
                    ExpandHideSetmode()

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^CSM$")) Then
                    txtCSM.Text = strData(1)

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^SER$")) Then
                    txtSER.Text = strData(1)

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^VER$")) Then
                    txtVer.Text = strData(1)

                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^RECEIPT_NO$")) Then
                    txtReceiptNo.Text = strData(1)


                ElseIf (System.Text.RegularExpressions.Regex.IsMatch(strData(0), "^DISTRIBUTOR2$")) Then
                    txtDistributor2.Text = strData(1)

                End If
            Next i
            ' The title updates only once every line is processed; a line without a colon fails on
            ' strData(1) and goes to the Catch, which skips the remaining lines.
            TITLE_FILE_NAME = " [" & fileName & "]"
            Me.Text = Me.GetType().Assembly.GetName().Name & " " & txtDistributor.Text & TITLE_FILE_NAME

        Catch

            ' Controls and fields set by earlier lines keep their new values after the error.
            System.Windows.Forms.MessageBox.Show(Err.Description, "ERROR")

            Exit Sub
        End Try
    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim fileName As String
        Dim i As Integer
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

        fileName = SelectSaveFile("X1 files(*.X1)|*.X1")
        If String.IsNullOrEmpty(fileName) Then Exit Sub

        ' WriteAllText creates or truncates the file, and every later line is appended in a fixed
        ' order ending with "END:".
        System.IO.File.WriteAllText(fileName, "START:DPX1" & vbNewLine, enc)
        System.IO.File.AppendAllText(fileName, "SETTINGS:" & MakeSettings() & vbNewLine, enc)
        ' SETTINGS22 is written as last loaded, not rebuilt from the controls.
        System.IO.File.AppendAllText(fileName, "SETTINGS22:" & strSys22 & vbNewLine, enc)

        System.IO.File.AppendAllText(fileName, "DIS_RESET:" & MakeSettingsDisReset() & vbNewLine, enc)
        System.IO.File.AppendAllText(fileName, "DIS_ENTEZSET:" & MakeSettingsDisEntEzSet() & vbNewLine, enc)
        System.IO.File.AppendAllText(fileName, "DIS_ENTSET:" & MakeSettingsDisEntSet() & vbNewLine, enc)
        System.IO.File.AppendAllText(fileName, "HIDE_SETMODE:" & MakeHideSetmode() & vbNewLine, enc)

        ' Always writes 51 channel records, CH00 to CH50, each passed through MakeCh, which also
        ' updates strPreset.
        For i = 0 To 50
            System.IO.File.AppendAllText(fileName, "CH" & Format(i, "00") & ":" & MakeCh(i) & vbNewLine, enc)
        Next i
        ' Text fields are saved only while their controls are visible, so hidden fields are left
        ' out of the file.
        If txtCSM.Visible Then System.IO.File.AppendAllText(fileName, "CSM:" & txtCSM.Text & vbNewLine, enc)
        If txtSER.Visible Then System.IO.File.AppendAllText(fileName, "SER:" & txtSER.Text & vbNewLine, enc)
        If txtVer.Visible Then System.IO.File.AppendAllText(fileName, "VER:" & txtVer.Text & vbNewLine, enc)


        If txtReceiptNo.Visible Then System.IO.File.AppendAllText(fileName, "RECEIPT_NO:" & txtReceiptNo.Text & vbNewLine, enc)
        If txtDistributor2.Visible Then System.IO.File.AppendAllText(fileName, "DISTRIBUTOR2:" & txtDistributor2.Text & vbNewLine, enc)

        System.IO.File.AppendAllText(fileName, "END:" & vbNewLine, enc)
        TITLE_FILE_NAME = " [" & fileName & "]"
        Me.Text = Me.GetType().Assembly.GetName().Name & " " & txtDistributor.Text & TITLE_FILE_NAME
    End Sub


    Private Sub TabControl1_Selecting(sender As System.Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        TabControl1.Focus()
        ' Setting 52 at index 0 selects channel mode, shown in red; any other index is reported as
        ' preset mode.
        If cmbSettings(GetOrder(52)).SelectedIndex = 0 Then
            lblPresetOnOff.ForeColor = Color.Red
            lblPresetOnOff.Text = "チャンネルモードが選択されています"
        Else
            lblPresetOnOff.ForeColor = Color.Black
            lblPresetOnOff.Text = "プリセットモードが選択されています"
        End If
    End Sub

    Private Sub cmbCom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCom.SelectedIndexChanged
        ' The selected port name is used by later SioSendData calls.
        SerialPortHelper.COMM = cmbCom.SelectedItem
    End Sub

    Private Sub bt00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt00.Click

        ' Rebuilds the hide-setmode data; the returned string is not used here.
        MakeHideSetmode()

    End Sub

    Private Sub txt1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt1.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    Private Sub SelectModelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectModelToolStripMenuItem.Click
        Model.ShowDialog()
    End Sub

    Private Sub dgv_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ChannelGrid.CellEnter
        If ChannelGrid.Visible Then
            ' For these list columns, F4 opens the combo drop-down as soon as the cell is entered,
            ' saving a click.
            If sender.Columns(e.ColumnIndex).Name = "chNumber" OrElse
                sender.Columns(e.ColumnIndex).Name = "uc" OrElse
                sender.Columns(e.ColumnIndex).Name = "scrCode" OrElse
                sender.Columns(e.ColumnIndex).Name = "scrType" OrElse
                sender.Columns(e.ColumnIndex).Name = "vox" Then

                SendKeys.Send("{F4}")
            End If
        End If
    End Sub

    Private Sub dgv_CellParsing(sender As Object, e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles ChannelGrid.CellParsing
        ' 一括変更のチェックが外されている場合は何もしない
        If chkAllch.Checked = False Then
            Exit Sub
        End If

        ' e.Valueはユーザーが入力した値
        Dim val As String = CStr(e.Value)
        Dim col, row As Integer
        For col = 0 To 4
            If ChannelGrid.CurrentCell.ColumnIndex = col Then
                For row = 0 To 49
                    ChannelGrid(col, row).Value = val
                Next
            End If
        Next
    End Sub

    Private Sub dgv_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles ChannelGrid.EditingControlShowing
        Dim cbo As DataGridViewComboBoxEditingControl = TryCast(e.Control, DataGridViewComboBoxEditingControl)

        If cbo Is Nothing Then
            Return
        End If

        ' The grid reuses its editing control, so removing the handler before adding it stops it
        ' from being attached again on each edit.
        RemoveHandler cbo.DropDownClosed, AddressOf dataGridViewComboBox_DropDownClosed
        AddHandler cbo.DropDownClosed, AddressOf dataGridViewComboBox_DropDownClosed

    End Sub
    Private Sub dataGridViewComboBox_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs)

        Dim cb As DataGridViewComboBoxEditingControl = DirectCast(sender, DataGridViewComboBoxEditingControl)

        ' Marking the cell dirty and ending the edit commits the picked item as soon as the list
        ' closes, so the value, and the all-channels copy in CellParsing, apply without leaving
        ' the cell.
        cb.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        cb.EditingControlDataGridView.EndEdit()

    End Sub

    Private Sub btChkAll_Click(sender As System.Object, e As System.EventArgs) Handles btChkAll.Click
        Dim i As Integer

        ' Toggles all checkboxes based on the first one: if it is checked, all are cleared;
        ' otherwise all are checked.
        If chkSettings(0).Checked = True Then
            For i = 0 To arSettingsLabel.GetLength(0) - 1
                chkSettings(i).Checked = False
            Next i
        Else
            For i = 0 To arSettingsLabel.GetLength(0) - 1
                chkSettings(i).Checked = True
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Finds the row of arSettingsLabel whose column 0 equals the given item number; if no row
    ''' matches, the loop runs out and the row count, one past the last row, is returned.
    ''' </summary>
    Public Function GetOrder(item_name_x As Integer) As Integer
        Dim i As Integer

        For i = 0 To arSettingsLabel.GetLength(0) - 1
            If item_name_x = arSettingsLabel(i, 0) Then
                Exit For
            End If
        Next i
        Return i
    End Function

    Private Sub btCSMclear_Click(sender As System.Object, e As System.EventArgs) Handles btCSMclear.Click
        txtCSM.Text = ""
    End Sub

    Private Sub btSERclear_Click(sender As System.Object, e As System.EventArgs) Handles btSERclear.Click
        txtSER.Text = ""
    End Sub

    Private Sub btnOpenMOT_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenMOT.Click
        Dim fileName As String

        fileName = SelectOpenFile("mot(*.mot)|*.mot|すべてのファイル(*.*)|*.*")

        If fileName <> "" Then
            ' Flashing is enabled only after the image loads into cpu.
            If cpu.OpenBinFile(fileName) = True Then
                btnFlash.Enabled = True
                txtMOT.Text = fileName
            Else
                btnFlash.Enabled = False
                txtMOT.Text = ""
            End If
        End If
    End Sub

    Private Sub btnFlash_Click(sender As System.Object, e As System.EventArgs) Handles btnFlash.Click
        Dim result As Boolean
        Dim i As Integer

        ' Controls stay disabled until one of the two exit labels re-enables them.
        SetControl(False)

        txtFlash.Text = ""

        ' The image is reloaded from the stored path, so a file that changed or vanished since it
        ' was selected stops the flash.
        If cpu.OpenBinFile(txtMOT.Text) = False Then
            btnFlash.Enabled = False
            txtMOT.Text = ""
            GoTo ERROR_EXIT
        End If

        txtFlash.Text = "Uart check"
        ' "AL" is a link check; if the reply is not OK, the port is closed and reopened at the
        ' normal baud rate.
        If SerialPortHelper.SioSendData("AL", 200) <> "OK" Then

            SerialPortHelper.SioClose()
            System.Threading.Thread.Sleep(100)
            SerialPortHelper.BAUD_RATE = BaudRateNormal
            If SerialPortHelper.SioSendData("AL", 200) <> "OK" Then
            End If
        End If

        ' モデル名をチェック
        strRx = SerialPortHelper.SioSendData("AL~WHO", 200)
        If strRx <> "" Then
            ' Compares up to 8 reply characters with the image bytes from &HFFF00; i reaches 8
            ' only if all match, and a shorter reply such as "ABC" stops at i = 3.
            For i = 0 To 7
                If i >= Len(strRx) OrElse cpu(&HFFF00 + i) <> Asc(Mid(strRx, i + 1, 1)) Then
                    Exit For
                End If
            Next
            If i <> 8 Then
                ' If the model bytes differ, the image is still accepted when all 8 of them are
                ' &HFF.
                For i = 0 To 7
                    If cpu(&HFFF00 + i) <> &HFF Then
                        Exit For
                    End If
                Next
                If i <> 8 Then
                    MsgBox("MODEL NG")
                    ' A model mismatch shows its own message and leaves through the normal exit,
                    ' without the ERROR box.
                    GoTo NORMAL_EXIT
                End If
            End If

        End If

        ' An empty model reply skips the model check entirely, and the port is reset to the normal
        ' rate before flashing.
        SerialPortHelper.SioClose()
        System.Threading.Thread.Sleep(100)
        SerialPortHelper.BAUD_RATE = BaudRateNormal


        ' These cpu settings must be set before FlashMacro, which reports progress through
        ' txtFlash and WriteProgress.
        cpu.ROM_SIZE = 384
        cpu.SKIP_FONT = True
        cpu.INCLUDE_OS = False
        result = cpu.FlashMacro(True, txtFlash, WriteProgress)
        If result = False Then
            GoTo ERROR_EXIT
        End If

' Both exits restore the baud rate, close the port, hide the progress bar and re-enable the
' controls.
NORMAL_EXIT:
        SerialPortHelper.BAUD_RATE = BaudRateNormal
        SerialPortHelper.SioClose()
        WriteProgress.Visible = False
        SetControl(True)
        Exit Sub

ERROR_EXIT:

        MsgBox("ERROR")
        SerialPortHelper.BAUD_RATE = BaudRateNormal
        SerialPortHelper.SioClose()
        WriteProgress.Visible = False
        SetControl(True)

    End Sub

    Private Sub UsersManualToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UsersManualToolStripMenuItem.Click
        ' Opens the user's manual in the default handler for web addresses.
        System.Diagnostics.Process.Start("https://www.radio-maker.example/manual/users-manual.pdf")
    End Sub

    Private Sub btReadPairing_Click(sender As System.Object, e As System.EventArgs) Handles btReadPairing.Click
        Dim i, cnt1, cnt2 As Integer

        ' Tries up to 10 times, waiting 200 ms after each empty reply, and shows a message once
        ' the last try fails.
        i = 10
        Do While i <> 0
            ' CAT端子からコマンドを送信
            strRx = SerialPortHelper.SioSendData("AL~BTPI?", 100)

            If String.IsNullOrEmpty(strRx) Then

                i = i - 1
                If (i <> 0) Then
                    System.Threading.Thread.Sleep(200)

                Else
                    MsgBox("ペアリング情報を取得できませんでした")
                    Exit Do
                End If

            Else
                ' NG means Bluetooth is off on the radio, "0" means no pairings, and a reply that is
                ' not one digit is a failure.
                If (strRx = "NG") Then
                    MsgBox("Bluetoothの設定をONにしてからボタンを押してください")
                    Exit Do

                ElseIf (strRx = "0") Then
                    MsgBox("ペアリングされた機器はありません")
                    listPairing.Items.Clear()
                    Exit Do
                ElseIf (strRx.Length = 1) Then
                    listPairing.Items.Clear()
                    ' A one-character reply is taken as the pairing count n, and entries 0 to n-1
                    ' are each requested and listed, cut to 99 characters.
                    cnt1 = CInt(strRx)
                    For cnt2 = 0 To cnt1 - 1
                        strRx = SerialPortHelper.SioSendData("AL~BTPI" & cnt2, 100)
                        listPairing.Items.Add(Mid(strRx, 1, 99))
                    Next

                    Exit Do

                Else
                    MsgBox("ペアリング情報を取得できませんでした")
                    Exit Do
                End If

            End If

        Loop
        ' The port is closed however the loop ends.
        SerialPortHelper.SioClose()
    End Sub

    Private Sub btConnectPairing_Click(sender As System.Object, e As System.EventArgs) Handles btConnectPairing.Click
        If listPairing.SelectedItem <> "" Then
            ' The first 12 characters of the selected entry form the device ID sent to the radio,
            ' and the same command is shown in the debug box.
            txtDebug.Text = "AL~BTSID" & Mid(listPairing.SelectedItem, 1, 12)

            strRx = SerialPortHelper.SioSendData("AL~BTSID" & Mid(listPairing.SelectedItem, 1, 12), 100)


        End If
        ' The port is closed even when no entry is selected.
        SerialPortHelper.SioClose()
    End Sub

End Class

'cmb.SelectedIndex = 0 --> CH、　1 --> PR
