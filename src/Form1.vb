' Declares a Windows Forms window and its state: its controls, a set of working strings, three
' parallel arrays of settings controls, and three fixed tables. The tables are 56 setting rows, 51
' default preset strings and 36 channel labels. The constant is implicitly Shared. Every other
' field belongs to one form instance and is set up by its initializer when that instance is built.
' The constructor then runs InitializeComponent, which fills the WithEvents control fields. Code
' that reads a control field therefore has to run after construction has finished.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is the designer-pattern container. It stays Nothing unless something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, methods can attach through Handles clauses. Assigning a different control
    ''' to one of these fields moves those handlers onto the new control. Friend makes the fields
    ''' visible to the rest of the assembly.
    ''' </summary>
    Friend WithEvents txt1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbCom As System.Windows.Forms.ComboBox
    Friend WithEvents btRead As System.Windows.Forms.Button
    Friend WithEvents btWrite As System.Windows.Forms.Button
    Friend WithEvents WriteProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WriteALLDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabCH As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents bt00 As System.Windows.Forms.Button
    Friend WithEvents TabSettings As System.Windows.Forms.TabPage
    Friend WithEvents txt2 As System.Windows.Forms.TextBox
    Friend WithEvents TabBluetooth As System.Windows.Forms.TabPage
    Friend WithEvents ChannelGrid As System.Windows.Forms.DataGridView
    Friend WithEvents chkAllch As System.Windows.Forms.CheckBox
    Friend WithEvents txtDistributor2 As System.Windows.Forms.TextBox
    Friend WithEvents btChkAll As System.Windows.Forms.Button
    Friend WithEvents txtReceiptNo As System.Windows.Forms.TextBox
    Friend WithEvents lblReceiptNo As System.Windows.Forms.Label
    Friend WithEvents txtVer As System.Windows.Forms.TextBox
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents btSERclear As System.Windows.Forms.Button
    Friend WithEvents lblSER As System.Windows.Forms.Label
    Friend WithEvents lblCSM As System.Windows.Forms.Label
    Friend WithEvents btCSMclear As System.Windows.Forms.Button
    Friend WithEvents txtSER As System.Windows.Forms.TextBox
    Friend WithEvents txtCSM As System.Windows.Forms.TextBox
    Friend WithEvents txtMOT As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenMOT As System.Windows.Forms.Button
    Friend WithEvents btnFlash As System.Windows.Forms.Button
    Friend WithEvents txtFlash As System.Windows.Forms.TextBox
    Friend WithEvents txtDistributor As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each cell in these combo columns takes its choices from the column's Items unless the cell
    ''' overrides them. If a cell holds a value that is not in its list, the grid raises its
    ''' DataError event.
    ''' </summary>
    Friend WithEvents chNumber As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents uc As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents scrCode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents scrType As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents vox As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents lblPresetOnOff As System.Windows.Forms.Label
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsersManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectModelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoDPX2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDPX1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnListClear As System.Windows.Forms.Button
    Friend WithEvents btReadPairing As System.Windows.Forms.Button
    Friend WithEvents listPairing As System.Windows.Forms.ListBox
    Friend WithEvents txtDebug As System.Windows.Forms.TextBox
    Friend WithEvents btDeletePairing As System.Windows.Forms.Button
    Friend WithEvents btConnectPairing As System.Windows.Forms.Button

    ''' <summary>
    ''' A Const is implicitly Shared and is inlined at compile time. Changing 115200 therefore takes
    ''' effect only where the code using it is rebuilt.
    ''' </summary>
    Const BaudRateNormal As Integer = 115200
    ''' <summary>
    ''' This starts False, so any behaviour gated on it stays off until code sets it to True.
    ''' </summary>
    Dim blEnableRefreshControl As Boolean = False
#Region "CPU array"
    ''' <summary>
    ''' There is no initializer, so the value starts False.
    ''' </summary>
    Dim blSkipChangedModel As Boolean
    ''' <summary>
    ''' The field initializer creates one instance per form, before the constructor body runs
    ''' InitializeComponent.
    ''' </summary>
    Dim cpu As New RX113_CPU
    ''' <summary>
    ''' String fields with no initializer, such as this one and those down to strDisEntEzSet, start
    ''' as Nothing. Concatenating them with &amp; treats Nothing as empty text. Calling a member
    ''' such as Length on one throws NullReferenceException until it is assigned.
    ''' </summary>
    Dim strSys As String
    Dim strSys1 As String
    Dim strSys2 As String
    Dim strSys4 As String
    Dim strSys22 As String
    Dim strSysAll As String
    Dim strSysMin As String
    Dim strSys1Min As String
    Dim strSys2Min As String
    Dim strSys4Min As String
    Dim strMinAll As String
    Dim strSysX1 As String
    Dim strSys1X1 As String
    Dim strSys2X1 As String
    Dim strSys4X1 As String
    Dim strSys22X1 As String
    Dim strSysAllX1 As String
    Dim strSysMinX1 As String
    Dim strSys1MinX1 As String
    Dim strSys2MinX1 As String
    Dim strSys4MinX1 As String
    Dim strMinAllX1 As String
    Dim strHideSetmode As String
    Dim strDisReset As String
    Dim strDisEntSet As String
    Dim strDisEntEzSet As String
    ''' <summary>
    ''' Despite the constant-style name, this is a mutable instance field and starts as Nothing.
    ''' </summary>
    Dim TITLE_FILE_NAME As String
    ''' <summary>
    ''' In a VB declaration the number is the upper index. strUC therefore holds 512 entries (0 to
    ''' 511), and strScrCode below holds 32768 (0 to 32767). Every element starts as Nothing.
    ''' </summary>
    Dim strUC(511) As String
    Dim strScrCode(32767) As String
    ''' <summary>
    ''' strScrType has 16 slots (0 to 15), strPow and strVox have 4 each (0 to 3), and strChNumberDP
    ''' has 35 (0 to 34). All are indexed from 0 and start as Nothing.
    ''' </summary>
    Dim strScrType(15) As String
    Dim strPow(3) As String
    Dim strVox(3) As String
    Dim strChNumberDP(34) As String
#Region "Presets array"
    ''' <summary>
    ''' This has 51 slots (0 to 50), the same count as the strings in arPresetDef. Of those strings,
    ''' the first 31 begin with A6 and the last 20 consist only of F characters. Each is 32 hex
    ''' characters long.
    ''' </summary>
    Dim strPreset(50) As String
#End Region

    ''' <summary>
    ''' This starts as an empty string, unlike strRx on the next line, which starts as Nothing.
    ''' Members such as Length work on strClip immediately but throw on strRx until it is assigned.
    ''' </summary>
    Dim strClip As String = ""
    Dim strRx As String
 
#End Region


#Region "array setting"
    ''' <summary>
    ''' These are three parallel arrays of 107 slots each (0 to 106), so one index is valid in all
    ''' three. Each slot is Nothing until a control is stored in it.
    ''' </summary>
    Dim cmbSettings(106) As ComboBox
    Dim chkSettings(106) As CheckBox
    Dim lblSettings(106) As Label
    ''' <summary>
    ''' Each of the 56 rows has five columns: an item_name member, a Japanese display label, an
    ''' integer, a hidesettings member, and 1 or 2. The field is typed only as Array, so cells are
    ''' read with GetValue(row, column) or late binding, and GetLength(0) returns 56. The last
    ''' column is 2 only in the BT_ENABLE, BT_VOL_LV and BT_VOL_ENABLE rows. Every row from
    ''' PRESET_MODE onward uses HS_NON. The integer column repeats 999 and 9999 across several rows,
    ''' so it cannot serve as a unique key.
    ''' </summary>
    Public arSettingsLabel As Array = New Object(,) _
  {{item_name.TX_POWER, "送信出力", 14, hidesettings.HS_TX_POWER, 1},
   {item_name.VOL_EXT, "外部音量", 91, hidesettings.HS_VOL_EXT, 1},
   {item_name.MG_EXT, "外部マイク感度", 171, hidesettings.HS_MG_EXT, 1},
   {item_name.VOX_LV, "VOX動作レベル", 80, hidesettings.HS_VOX_LV, 1},
   {item_name.VOL_VOICE, "ガイダンス音量", 115, hidesettings.HS_VOL_VOICE, 1},
   {item_name.BEEP, "ビープ音量", 5, hidesettings.HS_BEEP, 1},
   {item_name.CB, "コールバック", 47, hidesettings.HS_CB, 1},
   {item_name.ENDP, "エンドピー", 30, hidesettings.HS_ENDP, 1},
   {item_name.STARTP, "PTTビープ", 23, hidesettings.HS_STARTP, 1},
   {item_name.PTT_HOLD, "PTTホールド", 20, hidesettings.HS_PTT_HOLD, 1},
   {item_name.SIDE_BTN, "短縮キー動作", 189, hidesettings.HS_SIDE_BTN, 1},
   {item_name.CUSTOMER_MODE, "接客モード", 119, hidesettings.HS_CUSTOMER_MODE, 1},
   {item_name.PLAY_LIST, "録音ﾃﾞｰﾀ再生", 9999, hidesettings.HS_PLAY_LIST, 1},
   {item_name.BT_ENABLE, "Bluetooth", 126, hidesettings.HS_BT_ENABLE, 2},
   {item_name.CUSTOMER_VOICE_LV, "ボイスの感度", 120, hidesettings.HS_CUSTOMER_VOICE_LV, 1},
   {item_name.CUSTOMER_TOUCH_LV, "タッチの感度", 121, hidesettings.HS_CUSTOMER_TOUCH_LV, 1},
   {item_name.CUSTOMER_TIME_OUT, "接客切り忘れ", 122, hidesettings.HS_CUSTOMER_TIME_OUT, 1},
   {item_name.CUSTOMER_KEEP_TM, "ﾎﾞｲｽの保持時間", 123, hidesettings.HS_CUSTOMER_KEEP_TM, 1},
   {item_name.VOX, "VOX動作", 10, hidesettings.HS_VOX, 1},
   {item_name.UC, "ユーザーコード", 999, hidesettings.HS_UC, 1},
   {item_name.SCR_CODE, "秘話コード", 999, hidesettings.HS_SCR_CODE, 1},
   {item_name.SCR_TYPE, "秘話タイプ", 62, hidesettings.HS_SCR_TYPE, 1},
   {item_name.APO, "ｵｰﾄﾊﾟﾜｰｵﾌ", 6, hidesettings.HS_APO, 1},
   {item_name.BS, "ﾊﾞｯﾃﾘｰｾｰﾌﾞ", 7, hidesettings.HS_BS, 1},
   {item_name.EARPHONE_CHECK, "ｲﾔﾎﾝ断線検出", 186, hidesettings.HS_EARPHONE_CHECK, 1},
   {item_name.CHILD, "親機子機切替", 143, hidesettings.HS_CHILD, 1},
   {item_name.REC, "録音動作", 177, hidesettings.HS_REC, 1},
   {item_name.REC_ERASE, "録音ﾃﾞｰﾀ消去", 9999, hidesettings.HS_REC_ERASE, 1},
   {item_name.REC_SILENT, "録音停止時間", 178, hidesettings.HS_REC_SILENT, 1},
   {item_name.MG_BODY, "内部ﾏｲｸ感度", 130, hidesettings.HS_MG_BODY, 1},
   {item_name.NOISE_SUPPRESS, "ﾉｲｽﾞ抑制機能", 159, hidesettings.HS_NOISE_SUPPRESS, 1},
   {item_name.TONE_SUPPRESS, "ﾄｰﾝ抑制機能", 161, hidesettings.HS_TONE_SUPPRESS, 1},
   {item_name.VOICE_LEVELING, "音量一定化", 50, hidesettings.HS_VOICE_LEVELING, 1},
   {item_name.LFIL, "低音域抑制", 70, hidesettings.HS_LFIL, 1},
   {item_name.HFIL, "高音域抑制", 71, hidesettings.HS_HFIL, 1},
   {item_name.NOT_SUBJECT_SIG, "対象外受信", 81, hidesettings.HS_NOT_SUBJECT_SIG, 1},
   {item_name.RX_GAIN, "受信ゲイン", 156, hidesettings.HS_RX_GAIN, 1},
   {item_name.SKY_EN, "上空用CH受信", 40, hidesettings.HS_SKY_EN, 1},
   {item_name.SCAN_TYPE, "ｽｷｬﾝﾀｲﾌﾟ", 157, hidesettings.HS_SCAN_TYPE, 1},
   {item_name.DUAL_CH0, "DUALメインCH", 35, hidesettings.HS_DUAL_CH0, 1},
   {item_name.DUAL_CH1, "DUALサブCH", 36, hidesettings.HS_DUAL_CH1, 1},
   {item_name.DUAL_TIMER, "DUAL再開時間設定", 37, hidesettings.HS_DUAL_TIMER, 1},
   {item_name.DUAL_SPD, "CH切替間隔", 42, hidesettings.HS_DUAL_SPD, 1},
   {item_name.PRV_CH, "ﾌﾟﾗｲﾍﾞｰﾄCH", 191, hidesettings.HS_PRV_CH, 1},
   {item_name.LOWBATT_ALM, "減電池警告", 41, hidesettings.HS_LOWBATT_ALM, 1},
   {item_name.TX_ALM, "送信制限警告", 18, hidesettings.HS_TX_ALM, 1},
   {item_name.PRESET_MODE, "運用モード", 118, hidesettings.HS_NON, 1},
   {item_name.PRESET_CH, "ﾌﾟﾘｾｯﾄﾁｬﾝﾈﾙ", 117, hidesettings.HS_NON, 1},
   {item_name.NOW_CH, "通常チャンネル", 9, hidesettings.HS_NON, 1},
   {item_name.VOL_LV, "音量", 11, hidesettings.HS_NON, 1},
   {item_name.BT_VOL_LV, "BT音量", 127, hidesettings.HS_NON, 2},
   {item_name.KEY_LOCK, "キーロック状態", 13, hidesettings.HS_NON, 1},
   {item_name.DIS_RESET, "リセット動作", 999, hidesettings.HS_NON, 1},
   {item_name.DIS_ENTSET1, "標準ｾｯﾄﾓｰﾄﾞ", 999, hidesettings.HS_NON, 1},
   {item_name.DIS_ENTSET2, "詳細ｾｯﾄﾓｰﾄﾞ", 999, hidesettings.HS_NON, 1},
   {item_name.BT_VOL_ENABLE, "BT音量本体操作", 197, hidesettings.HS_NON, 2}}

    'Inner memory's initial value
    Public arPresetDef As Array = New String() _
    {"A6010300000000000000000000000000",
     "A6040300B00000000000000000000000",
     "A6160300060000000000000000000000",
     "A6090300030100000000000000000000",
     "A6120300A30100000000000000000000",
     "A6150300F60100000000000000000000",
     "A6010300810100000000000000000000",
     "A6170300080000000000000000000000",
     "A60E0300D90000000000000000000000",
     "A6060300F90100000000000000000000",
     "A6020300980000000000000000000000",
     "A61E0300030000000000000000000000",
     "A60A0300450100000000000000000000",
     "A61A0300C40000000000000000000000",
     "A60C030000004A730000000000000000",
     "A6100300000081440000000000000000",
     "A61903000000E7640000000000000000",
     "A60703000000DE200000000000000000",
     "A60D030000008B360000000000000000",
     "A6080300260000000002000000000000",
     "A6130300360100000002000000000000",
     "A61C03000000FF4D0002000000000000",
     "A60303006A0000000003000000000000",
     "A6110300ED0100000003000000000000",
     "A61403000000144F0003000000000000",
     "A60E03000B0000000001000000000000",
     "A60503006B0100000001000000000000",
     "A61B0300260100000001000000000000",
     "A60B0300C50100000001000000000000",
     "A618030000003B450001000000000000",
     "A61D03000000AB700001000000000000",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF",
     "FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF"}

    ''' <summary>
    ''' This table has 36 entries. Index 0 holds 無効. Indexes 1 to 30 hold CH1 to CH30, so the index
    ''' equals the channel number; index 15 carries an extra 呼出 prefix. Indexes 31 to 35 hold 上空S1
    ''' to 上空S5. Because the field is typed as Array, reads go through GetValue(i).
    ''' </summary>
    Public arChAssign As Array = New String() _
    {"無効",
     "CH1",
     "CH2",
     "CH3",
     "CH4",
     "CH5",
     "CH6",
     "CH7",
     "CH8",
     "CH9",
     "CH10",
     "CH11",
     "CH12",
     "CH13",
     "CH14",
     "呼出CH15",
     "CH16",
     "CH17",
     "CH18",
     "CH19",
     "CH20",
     "CH21",
     "CH22",
     "CH23",
     "CH24",
     "CH25",
     "CH26",
     "CH27",
     "CH28",
     "CH29",
     "CH30",
     "上空S1",
     "上空S2",
     "上空S3",
     "上空S4",
     "上空S5"}

#End Region

    ''' <summary>
    ''' By this point the field initializers have already built cpu and the three tables. The
    ''' control fields remain Nothing until InitializeComponent returns, so any added setup that
    ''' touches controls must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
