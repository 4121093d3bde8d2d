' Reads a radio's settings over the serial port and shows them on the form, and also prepares the
' form's settings combo boxes, toggles its controls and formats memory addresses.
' InitSetmodeCombobox fills every settings combo box with its choices, picking each box through
' GetOrder with a setting number, so the item positions match the indexes that the later decoding
' steps select. btRead_Click disables the controls through SetControl and runs a fixed command
' sequence: handshake, model identification, optional identity queries, then system,
' hidden-setting and preset blocks. Each block is stored in shared form strings before its Expand
' routine runs. Every exit path closes the port and re-enables the controls.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "初期化"
    Private Sub InitSetmodeCombobox()
        Dim i As Integer

        ' One combo per row of arSettingsLabel; BeginUpdate holds redrawing until the matching
        ' EndUpdate loop at the end, and Clear keeps a second call from duplicating items.
        For i = 0 To arSettingsLabel.GetLength(0) - 1
            cmbSettings(i).BeginUpdate()
            cmbSettings(i).Items.Clear()
        Next

        cmbSettings(GetOrder(11)).Items.AddRange(strUC)
        cmbSettings(GetOrder(12)).Items.AddRange(strScrCode)
        cmbSettings(GetOrder(13)).Items.AddRange(strScrType)
        cmbSettings(GetOrder(10)).Items.AddRange(strVox)

        For Each oo In New String() {"親機", "子機"}
            cmbSettings(GetOrder(17)).Items.Add(oo)
        Next

        For Each oo In New String() {"オフ", "ハンド", "タッチ", "ボイス"}
            cmbSettings(GetOrder(47)).Items.Add(oo)
        Next

        For Each oo In New String() {"オフ", "オン"}
            ' オンオフコンボリスト
            cmbSettings(GetOrder(18)).Items.Add(oo)
            cmbSettings(GetOrder(8)).Items.Add(oo)
            cmbSettings(GetOrder(21)).Items.Add(oo)
            cmbSettings(GetOrder(22)).Items.Add(oo)
            cmbSettings(GetOrder(26)).Items.Add(oo)
            cmbSettings(GetOrder(36)).Items.Add(oo)
            cmbSettings(GetOrder(16)).Items.Add(oo)
            cmbSettings(GetOrder(15)).Items.Add(oo)
            cmbSettings(GetOrder(28)).Items.Add(oo)
            cmbSettings(GetOrder(56)).Items.Add(oo)
            cmbSettings(GetOrder(58)).Items.Add(oo)
        Next

        For Each oo In New String() {"許可する", "禁止する"}
            ' 禁止許可リスト
            cmbSettings(GetOrder(39)).Items.Add(oo)
            cmbSettings(GetOrder(40)).Items.Add(oo)
            cmbSettings(GetOrder(41)).Items.Add(oo)
        Next

        For Each oo In New String() {"1秒", "5秒", "10秒", "20秒",
                                     "30秒"}
            cmbSettings(GetOrder(19)).Items.Add(oo)
        Next

        For Each oo In New String() {"チャンネルモード", "プリセットモード"}
            cmbSettings(GetOrder(52)).Items.Add(oo)
        Next

        cmbSettings(GetOrder(0)).Items.AddRange(strPow)

        For Each oo In New String() {"低い(-6dB)", "標準(+3dB)", "高い(+9dB)"}
            cmbSettings(GetOrder(20)).Items.Add(oo)
        Next

        For Each oo In New String() {"低い", "標準", "高い"}
            cmbSettings(GetOrder(49)).Items.Add(oo)
        Next

        For Each oo In New String() {"最小(-15dB)", "-4(-12dB)", "-3(-9dB)", "-2(-6dB)", "-1(-3dB)", "標準(0dB)",
                                     "+1(+3dB)", "+2(+6dB)", "+3(+9dB)", "最大(+12dB)"}
            cmbSettings(GetOrder(2)).Items.Add(oo)
        Next

        ' Both boxes share one seven-step list, so the same index means the same level in either
        ' box.
        For Each oo In New String() {"1:大声で動作", "2", "3", "4", "5", "6", "7:小声で動作"}
            cmbSettings(GetOrder(3)).Items.Add(oo)
            cmbSettings(GetOrder(48)).Items.Add(oo)
        Next

        For Each oo In New String() {"オフ", "大音抑制", "小音増幅弱", "小音増幅強"}
            cmbSettings(GetOrder(23)).Items.Add(oo)
        Next

        For Each oo In New String() {"オフ", "抑制レベル弱", "抑制レベル強"}
            cmbSettings(GetOrder(24)).Items.Add(oo)
            cmbSettings(GetOrder(25)).Items.Add(oo)
        Next

        For Each oo In New String() {"高い", "低い"}
            cmbSettings(GetOrder(27)).Items.Add(oo)
        Next

        For Each oo In New String() {"オフ", "1回のみ", "30秒ごと", "1分ごと", "2分ごと", "5分ごと", "10分ごと"}
            cmbSettings(GetOrder(35)).Items.Add(oo)
        Next

        For Each oo In New String() {"オフ", "低音レベル1", "高音レベル1", "低音レベル2", "高音レベル2", "低音レベル3", "高音レベル3"}
            cmbSettings(GetOrder(7)).Items.Add(oo)
            cmbSettings(GetOrder(44)).Items.Add(oo)
        Next

        For Each oo In New String() {"オフ", "30分", "1時間", "2時間", "3時間", "4時間", "5時間", "6時間"}
            cmbSettings(GetOrder(14)).Items.Add(oo)
        Next

        cmbSettings(GetOrder(34)).Items.AddRange(strChNumberDP)

        cmbSettings(GetOrder(30)).Items.AddRange(strChNumberDP)
        cmbSettings(GetOrder(31)).Items.AddRange(strChNumberDP)
        cmbSettings(GetOrder(37)).Items.AddRange(strChNumberDP)

        For Each oo In New String() {"CHダウン", "PTT", "送信出力切替", "最終録音再生", "プライベートCH",
                                     "ｽｷｬﾝのｵﾝ･ｵﾌ", "ﾃﾞｭｱﾙのｵﾝ･ｵﾌ", "ucのｵﾝ･ｵﾌ", "秘話ｺｰﾄﾞのｵﾝ･ｵﾌ"}
            cmbSettings(GetOrder(9)).Items.Add(oo)
        Next

        For Each oo In New String() {"ビジー", "タイマー5秒", "タイマー10秒", "タイマー20秒", "タイマー30秒", "タイマー60秒"}
            cmbSettings(GetOrder(29)).Items.Add(oo)
        Next

        For Each oo In New String() {"5秒", "10秒", "15秒", "30秒", "60秒"}
            cmbSettings(GetOrder(50)).Items.Add(oo)
        Next

        For Each oo In New String() {"小", "中", "大"}
            cmbSettings(GetOrder(1)).Items.Add(oo)
        Next

        ' Items are added as Integer values, not strings, so SelectedItem returns a number equal
        ' to its index here.
        For i = 0 To 32
            cmbSettings(GetOrder(42)).Items.Add(i)
        Next

        For i = 0 To 15
            cmbSettings(GetOrder(57)).Items.Add(i)
        Next

        For i = 1 To 10
            cmbSettings(GetOrder(32)).Items.Add(CStr(i) & "秒")
        Next

        For i = 0 To 4
            cmbSettings(GetOrder(5)).Items.Add(i)
        Next

        ' Putting "オフ" first makes index n stand for value n, with 1 to 5 following at indexes 1
        ' to 5.
        cmbSettings(GetOrder(6)).Items.Add("オフ")
        For i = 1 To 5
            cmbSettings(GetOrder(6)).Items.Add(i)
            cmbSettings(GetOrder(51)).Items.Add(CStr(i) & "秒")
        Next

        For i = 1 To 4
            cmbSettings(GetOrder(4)).Items.Add(i)
        Next

        For i = 1 To 50
            cmbSettings(GetOrder(53)).Items.Add(i)
        Next

        ' The end bound is 2.01 rather than 2.0 because repeated 0.1 steps in Double drift
        ' slightly, and 2.0 could otherwise be skipped; this yields the 16 items 0.5秒 to 2.0秒,
        ' with Format hiding the drift.
        For sec As Double = 0.5 To 2.01 Step 0.1
            cmbSettings(GetOrder(33)).Items.Add(Format(sec, "0.0") & "秒")
        Next

        For Each oo In New String() {"オフ", "オン", "オン(解除不可)"}
            cmbSettings(GetOrder(38)).Items.Add(oo)
        Next

        For i = 0 To arSettingsLabel.GetLength(0) - 1
            cmbSettings(i).EndUpdate()
        Next
    End Sub
#End Region
#Region "コントロールの表示/非表示"
    ''' <summary>
    ''' Called with False before serial traffic and True afterwards, so the user cannot start a
    ''' second read or write mid-transfer.
    ''' </summary>
    Private Sub SetControl(val As Boolean)
        WriteToolStripMenuItem.Enabled = val
        FileToolStripMenuItem.Enabled = val
        btRead.Enabled = val
        btWrite.Enabled = val
        btChkAll.Enabled = val
        TabControl1.Enabled = val
        cmbCom.Enabled = val
    End Sub
#End Region
#Region "メモリー番号を表す文字列を返す。"
    ''' <summary>
    ''' Address = baseAdr + 16 * ch as upper-case hex, left-padded with zeros to at least four
    ''' digits; e.g. baseAdr 0, ch 5 gives &amp;H50, padded to "0050", while longer results are not
    ''' truncated.
    ''' </summary>
    Private Function MakeChAdr(baseAdr As Int64, ch As Integer) As String
        Dim s As String
        s = Hex(baseAdr + &H10 * ch)
        Do While s.Length < 4
            s = "0" & s
        Loop
        Return s
    End Function
#End Region
#Region "機器からデータ・メモリ（パラメータ）の読込"

    Private Sub btRead_Click(sender As Object, e As EventArgs) Handles btRead.Click
        Dim i As Integer

        Dim s As String

        SetControl(False)

        SerialPortHelper.BAUD_RATE = BaudRateNormal
        ' Up to ten handshake attempts; an empty reply or any reply other than "OK" simply moves
        ' to the next attempt.
        For i = 0 To 9
            s = SerialPortHelper.SioSendData("AL~LCDX ", 100)
            If String.IsNullOrEmpty(s) Then
            ElseIf s = "OK" Then
                Exit For
            End If
        Next
        ' i reaches 10 only when the loop ran out without Exit For; this path skips the ERROR
        ' message.
        If i = 10 Then GoTo finish

        ' The model string sent depends on the radio button, and the radio must answer "OK" before
        ' any block is read.
        If rdoDPX2.Checked Then
            s = SerialPortHelper.SioSendData("AL~DJ-DPX2 ", 100)
        Else
            s = SerialPortHelper.SioSendData("AL~DJ-DPX1 ", 100)
        End If
        If String.IsNullOrEmpty(s) Then GoTo bad
        ' "Locked" gets its own message and bypasses the generic ERROR.
        If s = "Locked" Then
            MsgBox("無線機のロックを解除してください")
            GoTo finish
        ElseIf s <> "OK" Then
            GoTo bad
        End If

        ' Identity values are queried only when their text box is visible, and an empty reply
        ' aborts the whole read.
        If txtCSM.Visible Then
            s = SerialPortHelper.SioSendData("AL~CSM", 100)
            If String.IsNullOrEmpty(s) Then GoTo bad
            txtCSM.Text = s
        End If
        If txtSER.Visible Then
            s = SerialPortHelper.SioSendData("AL~SER", 100)
            If String.IsNullOrEmpty(s) Then GoTo bad
            txtSER.Text = s
        End If
        If txtVer.Visible Then
            s = SerialPortHelper.SioSendData("AL~VER", 100)
            If String.IsNullOrEmpty(s) Then GoTo bad
            txtVer.Text = s
        End If

        WriteProgress.Value = 0
        WriteProgress.Maximum = 9
        WriteProgress.Visible = True

        ' Net effect is one step forward; eight such steps leave Value at 8, one below the Maximum
        ' of 9.
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        ' The 512-character reply is cut into four 128-character blocks at 1-based Mid positions
        ' 1, 129, 257 and 385.
        s = SerialPortHelper.SioSendData("AL~F0000M", 1000)
        If (Not String.IsNullOrEmpty(s) AndAlso s.Length = 512) Then
        Else
            GoTo bad
        End If
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        strSysAll = s
        strSys = Mid(strSysAll, 1, 128)
        strSys1 = Mid(strSysAll, &H81, 128)
        strSys2 = Mid(strSysAll, &H101, 128)
        strSys4 = Mid(strSysAll, &H181, 128)
        ' ExpandSettings must run only after this reply is stored, because all five system strings
        ' are assigned by then.
        s = SerialPortHelper.SioSendData("AL~F0180R", 1000)
        If (Not String.IsNullOrEmpty(s) AndAlso s.Length = 128) Then
        Else
            GoTo bad
        End If
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        strSys22 = s

        ' system
        ExpandSettings()

        s = SerialPortHelper.SioSendData("AL~F0203R", 1000)
        If (Not String.IsNullOrEmpty(s) AndAlso s.Length = 128) Then
        Else
            GoTo bad
        End If
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        ' Only the first two characters of each 128-character reply are kept for these three
        ' settings.
        strDisEntEzSet = Mid(s, 1, 2)

        ExpandDisEntEzSet()

        s = SerialPortHelper.SioSendData("AL~F0204R", 1000)
        If (Not String.IsNullOrEmpty(s) AndAlso s.Length = 128) Then
        Else
            GoTo bad
        End If
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        strDisEntSet = Mid(s, 1, 2)

        ExpandDisEntSet()

        s = SerialPortHelper.SioSendData("AL~F0205R", 1000)
        If (Not String.IsNullOrEmpty(s) AndAlso s.Length = 128) Then
        Else
            GoTo bad
        End If
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        strDisReset = Mid(s, 1, 2)

        ExpandDisReset()

        s = SerialPortHelper.SioSendData("AL~F0100M", 1000)
        If (Not String.IsNullOrEmpty(s) AndAlso s.Length = 512) Then
        Else
            GoTo bad
        End If
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        ' Only the first 256 of the 512 characters are kept.
        strHideSetmode = Mid(s, 1, &H100)

        ExpandHideSetmode()

        ' The longest transfer gets a 2000 ms timeout and must be exactly 2048 characters.
        s = SerialPortHelper.SioSendData("AL~F1300L", 2000)
        If (Not String.IsNullOrEmpty(s) AndAlso s.Length = 2048) Then
        Else
            GoTo bad
        End If
        WriteProgress.Value += 2 : WriteProgress.Value -= 1

        ' Cuts 51 slices of 32 characters into strPreset(0) to strPreset(50), using 1632
        ' characters; Mid(s, 33) drops each consumed slice, and the remaining 416 characters are
        ' not used.
        For i = 0 To 50
            strPreset(i) = Mid(s, 1, 32)
            s = Mid(s, 33)
        Next

        For i = 1 To 50
            ' 各chのデータを入れる
            ExpandCh(i)
        Next
        ' Slot 0 is decoded only when this combo is at index 1, "プリセットモード" in the list built at
        ' initialisation.
        If cmbSettings(GetOrder(52)).SelectedIndex = 1 Then
            ExpandCh(0)
        End If

        ' After the eight steps Value is 8, so lowering Maximum to 8 makes the bar show as full.
        If WriteProgress.Value = WriteProgress.Maximum - 1 Then WriteProgress.Maximum -= 1

        ' The title drops the file name because the displayed data now comes from the device
        ' rather than a file.
        TITLE_FILE_NAME = ""
        Text = Me.GetType().Assembly.GetName().Name & " " & txtDistributor.Text & TITLE_FILE_NAME

        GoTo finish

' Falls through into finish after the message, so cleanup runs on errors too.
bad:
        MsgBox("ERROR")

' Reached on success, on failure, on a locked radio and on a failed handshake; the port is always
' closed here and the controls re-enabled.
finish:
        SerialPortHelper.SioClose()

        WriteProgress.Visible = False
        SetControl(True)
    End Sub
#End Region
End Class
