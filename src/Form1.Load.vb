' Builds the main form at load time: it fills lookup string tables, creates a grid of setting
' controls, seeds the working system strings with fixed defaults, lays out the window and applies
' the mode chosen by the text in txtDistributor. Form1_Load drives the sequence: PutControls must
' create the cmbSettings, chkSettings and lblSettings arrays before handlers are attached and
' before RefreshControls and the Expand routines touch them. RefreshControls and cmb_Changed then
' adjust visibility and colours of those controls, and RefreshControls also rebuilds the channel
' grid through InitChData.
Imports System.Text.RegularExpressions
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim item As String

        Dim i, n As Integer

        ' Held True for the whole setup and cleared only after InitSetmodeCombobox has run.
        blSkipChangedModel = True

        ' Index 0 of each option table holds the "off" or base entry, and later indexes are
        ' zero-padded numbers, so list position equals the numeric value.
        strScrCode(0) = "オフ"
        For n = 1 To strScrCode.Length - 1
            strScrCode(n) = Format(n, "00000")
        Next n
        strUC(0) = "オフ"
        For n = 1 To 511
            strUC(n) = Format(n, "000")
        Next n

        strScrType(0) = "標準秘話"
        For n = 1 To 15
            strScrType(n) = "強化秘話" + Format(n, "00")
        Next n

        strPow(0) = "送信禁止"
        strPow(1) = "1W"
        strPow(2) = "2W"
        strPow(3) = "5W"

        strVox(0) = "オフ"
        strVox(1) = "通常VOX動作"
        strVox(2) = "送信開始時PTTｷｰ"
        strVox(3) = "送信終了時PTTｷｰ"


        ' Indexes 0–29 become CH01–CH30, then index 14 gets its own label and indexes 30–34 get a
        ' suffix counting 1–5 (index 30 gives 1).
        For i = 0 To 29
            strChNumberDP(i) = "CH" + Format(i + 1, "00")
        Next i
        strChNumberDP(14) = "呼出CH15"
        For i = 30 To 34
            strChNumberDP(i) = "上空S" + Format(i + 1 - 30, "0")
        Next i

        Me.Height = 515

        ' The combo lists every port the machine reports.
        For Each item In My.Computer.Ports.SerialPortNames
            cmbCom.Items.Add(item)
        Next

        ' Selecting the first port up front gives a fallback selection before the saved port name
        ' is applied; with no ports present, SerialPortHelper.COMM receives Nothing.
        If cmbCom.Items.Count > 0 Then
            cmbCom.SelectedIndex = 0
        End If
        cmbCom.SelectedItem = My.Settings.comm
        SerialPortHelper.COMM = cmbCom.SelectedItem

        strSysX1 = "A5020608010200000001000A000003000100010100000003060006000000001E0000000102050000000105008905000001010105070100960000000001000000"
        strSys1X1 = "A500001000200000000001010400000104000001010000000000000104040004140001000000010100000001000000000A000F0201010000040103030000010A"
        strSys2X1 = "A502010000FF000000000002000005000000010100040000000000FF000004010000000001000000000000050517170117000200005D5D5D0A00010008010101"
        strSys4X1 = "A50032000000"
        ' The combined string is the four blocks joined in the order 0, 1, 2, 4; strMinAllX1 below
        ' joins its blocks in the same order.
        strSysAllX1 = strSysX1 + strSys1X1 + strSys2X1 + strSys4X1
        strSys22X1 = "5AA5010000000000E40CFF032C013200F40100002C010100BC022602EA01EA01"
        strSysMinX1 = "00000001010000000001000000000000010000000000000000000000000000010000000101010000000005000901000001010100000100000000000000000000"
        strSys1MinX1 = "00000000000000000000010101000000010000010100000000000000000000011400010000000100000000000000000001000001000100000100010100000000"
        strSys2MinX1 = "00000000000000000000000000000000000001010002000000000001000002000000000000000000000000000000000001000000000000000000000001010101"
        strSys4MinX1 = "000001000000"
        strMinAllX1 = strSysMinX1 + strSys1MinX1 + strSys2MinX1 + strSys4MinX1

        strDisReset = "00"
        strDisEntSet = "00"

        ' The working strings start from the X1 defaults, so later code can change them without
        ' losing the defaults.
        strSys = strSysX1
        strSys1 = strSys1X1
        strSys2 = strSys2X1
        strSys4 = strSys4X1
        strSysAll = strSysAllX1
        strSys22 = strSys22X1
        strSysMin = strSysMinX1
        strSys1Min = strSys1MinX1
        strSys2Min = strSys2MinX1
        strSys4Min = strSys4MinX1
        strMinAll = strMinAllX1

        ' PutControls has to run first because the AddHandler calls and RefreshControls index into
        ' the control arrays it fills.
        PutControls()
        AddHandler cmbSettings(GetOrder(47)).SelectedIndexChanged, AddressOf cmb_Changed
        AddHandler cmbSettings(GetOrder(12)).SelectedIndexChanged, AddressOf cmb_Changed

        ' RefreshControls returns at once while this flag is False, so it is set just before the
        ' call.
        blEnableRefreshControl = True
        RefreshControls()

        InitSetmodeCombobox()

        blSkipChangedModel = False

        uc.Items.AddRange(strUC)
        scrCode.Items.AddRange(strScrCode)
        scrType.Items.AddRange(strScrType)
        For Each item In arChAssign
            chNumber.Items.Add(item)
        Next
        vox.Items.AddRange(strVox)

        ExpandSettings()
        ExpandDisReset()
        ExpandDisEntEzSet()
        ExpandDisEntSet()

        ChannelGrid.TopLeftHeaderCell.Value = "CH"
        ChannelGrid.RowHeadersWidth = 100
        ChannelGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ChannelGrid.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


        TabControl1.Width = 1085
        TabControl1.Height = 650
        ' The port combo and the read/write buttons sit in a column 10 pixels right of the tab
        ' control, and the form width adds 120 pixels to the tab width to hold them.
        cmbCom.Left = TabControl1.Left + TabControl1.Width + 10
        cmbCom.Top = 153
        btRead.Left = cmbCom.Left
        btRead.Top = 190
        btWrite.Left = cmbCom.Left
        btWrite.Top = 260
        Me.Width = TabControl1.Width + 120
        Me.Height = 745
        ' Sizes the progress bar so its right edge ends 100 pixels short of the tab control's
        ' right edge, whatever its left offset.
        WriteProgress.Width = TabControl1.Width - (WriteProgress.Left - TabControl1.Left) - 100

        TabControl1.SelectedIndex = 1

        Me.Text = Me.GetType().Assembly.GetName().Name + " " + TITLE_FILE_NAME

        txtDistributor2.Left = 1062
        txtDistributor2.Top = 29
        txtDistributor2.Top = 4

        strHideSetmode = ""
        ' Builds a string of exactly 256 "F" characters.
        Do Until Len(strHideSetmode) >= 256
            strHideSetmode = strHideSetmode + "F"
        Loop

        ' The value of txtDistributor decides which extra controls are shown, through
        ' SetToyamaControl.
        If (Regex.IsMatch(txtDistributor.Text, "^\*(bralera)?富山")) Then
            SetToyamaControl(True)
        Else
            SetToyamaControl(False)
        End If

        ' An exact match on this text hides every serial read/write entry point and marks some
        ' controls with distinct styles; dgv_CellMouseEnter checks the same pattern.
        If (Regex.IsMatch(txtDistributor.Text, "^データ作成ツール$")) Then
            WriteToolStripMenuItem.Visible = False
            btRead.Visible = False
            btWrite.Visible = False
            cmbCom.Visible = False
            cmbSettings(0).FlatStyle = FlatStyle.Popup
            cmbSettings(0).BackColor = Color.Red
            uc.FlatStyle = FlatStyle.Flat
        End If

        Me.Text = Me.GetType().Assembly.GetName().Name + " "
        Me.Text = Regex.Replace(Me.Text, "_", "/")

        Me.ActiveControl = TabControl1
    End Sub

    ''' <summary>
    ''' Shows or hides one fixed group of labels, text boxes and buttons together, so they always
    ''' share the same visibility.
    ''' </summary>
    Private Sub SetToyamaControl(ByVal val As Boolean)

        lblCSM.Visible = val
        lblSER.Visible = val
        lblVer.Visible = val
        lblReceiptNo.Visible = val
        txtCSM.Visible = val
        txtSER.Visible = val
        txtVer.Visible = val
        txtReceiptNo.Visible = val

        btCSMclear.Visible = val
        btSERclear.Visible = val

        btnOpenMOT.Visible = val
        txtMOT.Visible = val
        btnFlash.Visible = val
        txtFlash.Visible = val

    End Sub

    Private Sub dgv_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles ChannelGrid.CellMouseEnter
        Dim dgv As DataGridView

        If (Regex.IsMatch(txtDistributor.Text, "^データ作成ツール$")) Then
            ' Header cells report an index of -1, so only body cells are recoloured.
            If (e.ColumnIndex >= 0 And e.RowIndex >= 0) Then
                dgv = DirectCast(sender, DataGridView)
                dgv(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Red
                dgv(e.ColumnIndex, e.RowIndex).Style.SelectionBackColor = Color.Blue
            End If
        End If
    End Sub

    Private Sub dgv_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)

    End Sub

    ''' <summary>
    ''' Resets one channel by copying its default preset into strPreset and then calling ExpandCh
    ''' for that channel.
    ''' </summary>
    Private Sub InitChData(ByVal ch As Integer)

        strPreset(ch) = arPresetDef(ch)
        ExpandCh(ch)

    End Sub

    ''' <summary>
    ''' Creates a combo box, check box and label for each row of arSettingsLabel and places them on
    ''' a grid of 8 columns spaced 130 pixels apart, with rows 50 pixels apart. Each row's check box
    ''' and label share a position, and its combo box sits 20 pixels below them.
    ''' </summary>
    Private Sub PutControls()
        Dim ctrlCount, ctrlSlot As Integer
        Dim ctrlNumber As Integer

        For ctrlCount = 0 To arSettingsLabel.GetLength(0) - 1

            cmbSettings(ctrlCount) = New ComboBox

            chkSettings(ctrlCount) = New CheckBox
            lblSettings(ctrlCount) = New Label

            If (ctrlCount < arSettingsLabel.GetLength(0)) Then

                ' Slot numbers leave gaps between groups: counts 0–13 use slots 0–13, 14–45 use
                ' slots 24–55, 46–50 use slots 64–68, and later counts start at slot 80. For
                ' example, count 14 gives slot 24, which is column 0 and row 3, so x = 20 and y =
                ' 165. Numbering restarts at 1 for the second group.
                If (ctrlCount < 14) Then
                    ctrlSlot = ctrlCount
                    ctrlNumber = ctrlCount + 1

                ElseIf (ctrlCount < 46) Then
                    ctrlSlot = ctrlCount + 10
                    ctrlNumber = ctrlCount - 13

                ElseIf (ctrlCount < 51) Then
                    ctrlSlot = ctrlCount + 18

                Else
                    ctrlSlot = ctrlCount + 29

                End If

                With chkSettings(ctrlCount)
                    .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Text = ctrlNumber & "." & arSettingsLabel(ctrlCount, 1)
                    .Size = New Size(120, 20)
                    .Location = New Point(20 + (.Size.Width + 10) * (ctrlSlot Mod 8), 15 + (ctrlSlot \ 8) * 50)
                    .TabStop = False
                    .Checked = True
                End With

                With lblSettings(ctrlCount)
                    .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Text = arSettingsLabel(ctrlCount, 1)
                    .Size = New Size(120, 20)
                    .Location = New Point(20 + (.Size.Width + 10) * (ctrlSlot Mod 8), 15 + (ctrlSlot \ 8) * 50)
                    .TabStop = False
                End With

                With cmbSettings(ctrlCount)
                    .Font = New Font("ＭＳ ゴシック", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    .Size = New Size(120, 20)
                    .Text = ""
                    .Location = New Point(20 + (.Size.Width + 10) * (ctrlSlot Mod 8), 35 + (ctrlSlot \ 8) * 50)
                    .TabStop = False
                    .DropDownStyle = ComboBoxStyle.DropDownList

                    ' A value of 9999 in column 2 keeps the combo hidden.
                    If (arSettingsLabel(ctrlCount, 2) = 9999) Then
                        .Visible = False

                    End If


                End With

            End If

            ' Each combo is added to TabCH and then to TabSettings, and is listed in TabSettings'
            ' controls after the second call.
            TabCH.Controls.Add(cmbSettings(ctrlCount))


            TabSettings.Controls.Add(cmbSettings(ctrlCount))
            TabSettings.Controls.Add(chkSettings(ctrlCount))
            TabSettings.Controls.Add(lblSettings(ctrlCount))

        Next

    End Sub

    ''' <summary>
    ''' Makes sure the channel grid has 50 rows, then sets each setting control's visibility from
    ''' arSettingsLabel and the rdoDPX1 option, and finally shows or hides the Bluetooth tab.
    ''' </summary>
    Private Sub RefreshControls()
        Dim ctrlCount As Integer

        If blEnableRefreshControl = False Then
            Exit Sub
        End If

        ' The grid is hidden while rows are rebuilt. Rows are rebuilt only when the count is not
        ' 50, so existing channel data survives later refreshes.
        ChannelGrid.Visible = False
        If (ChannelGrid.RowCount <> 50) Then
            ChannelGrid.Rows.Clear()
            For ctrlCount = 1 To 50
                ChannelGrid.Rows.Add()
                ChannelGrid.Rows(ctrlCount - 1).HeaderCell.Value() = ctrlCount.ToString()
                ' Channels are numbered 1–50 here, and strPreset index 0 is reset separately just
                ' below.
                InitChData(ctrlCount)
            Next
        End If
        ChannelGrid.Visible = True

        strPreset(0) = arPresetDef(0)
        For ctrlCount = 0 To arSettingsLabel.GetLength(0) - 1
            ' Column 3 chooses between a plain label (HS_NON) and a check box for the same
            ' caption, so exactly one of them is visible.
            If (arSettingsLabel(ctrlCount, 3) = hidesettings.HS_NON) Then
                lblSettings(ctrlCount).Visible = True
                chkSettings(ctrlCount).Visible = False
            Else
                lblSettings(ctrlCount).Visible = False
                chkSettings(ctrlCount).Visible = True
            End If
            ' Rows marked 2 in column 4 are hidden completely while rdoDPX1 is checked. Otherwise
            ' the combo is shown and the label or check box rule above is applied again.
            If (arSettingsLabel(ctrlCount, 4) = 2) Then
                If (rdoDPX1.Checked = True) Then
                    lblSettings(ctrlCount).Visible = False
                    cmbSettings(ctrlCount).Visible = False
                    chkSettings(ctrlCount).Visible = False
                Else
                    cmbSettings(ctrlCount).Visible = True
                    If (arSettingsLabel(ctrlCount, 3) = hidesettings.HS_NON) Then
                        lblSettings(ctrlCount).Visible = True
                        chkSettings(ctrlCount).Visible = False
                    Else
                        lblSettings(ctrlCount).Visible = False
                        chkSettings(ctrlCount).Visible = True
                    End If
                End If
            End If
        Next ctrlCount

        If (rdoDPX1.Checked = True) Then
            ' The current tab is moved off index 2 before the Bluetooth tab is removed.
            If (TabControl1.SelectedIndex = 2) Then
                TabControl1.SelectedIndex = 1
            End If
            TabControl1.TabPages.Remove(TabBluetooth)
        Else
            ' The tab is removed before it is added, so it appears only once and always ends up
            ' last.
            TabControl1.TabPages.Remove(TabBluetooth)
            TabControl1.TabPages.Add(TabBluetooth)
        End If

    End Sub

    ''' <summary>
    ''' Handles both combos wired up in Form1_Load, recolouring their check box groups from their
    ''' current selection. Any selection above index 0 colours the group: red for orders 47–51 and
    ''' green for orders 12–13; index 0 or no selection returns them to black. Each group is
    ''' recomputed on every call, so the colours stay in step whichever combo fired.
    ''' </summary>
    Private Sub cmb_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Dim cmb As ComboBox

        cmb = TryCast(sender, ComboBox)

        If Not cmb Is Nothing Then
            If (cmbSettings(GetOrder(47)).SelectedIndex > 0) Then
                chkSettings(GetOrder(47)).ForeColor = Color.Red
                chkSettings(GetOrder(48)).ForeColor = Color.Red
                chkSettings(GetOrder(49)).ForeColor = Color.Red
                chkSettings(GetOrder(50)).ForeColor = Color.Red
                chkSettings(GetOrder(51)).ForeColor = Color.Red
            Else
                chkSettings(GetOrder(47)).ForeColor = Color.Black
                chkSettings(GetOrder(48)).ForeColor = Color.Black
                chkSettings(GetOrder(49)).ForeColor = Color.Black
                chkSettings(GetOrder(50)).ForeColor = Color.Black
                chkSettings(GetOrder(51)).ForeColor = Color.Black
            End If
            If (cmbSettings(GetOrder(12)).SelectedIndex > 0) Then
                chkSettings(GetOrder(12)).ForeColor = Color.Green
                chkSettings(GetOrder(13)).ForeColor = Color.Green

            Else
                chkSettings(GetOrder(12)).ForeColor = Color.Black
                chkSettings(GetOrder(13)).ForeColor = Color.Black
            End If

        End If

    End Sub

End Class
