Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '----------------------------------------------
    'Control interface
    '----------------------------------------------

    'User Interface settings
    Enum hidesettings
        ''' <summary>
        ''' Members carry no explicit values, so they number from 0 in declaration order: HS_NON is
        ''' 0, HS_UC 1, HS_SCR_CODE 2. Adding or moving a member renumbers every member after it, so
        ''' any stored or compared numeric value of this enum shifts with it.
        ''' </summary>
        HS_NON
        HS_UC
        HS_SCR_CODE
        HS_SCR_TYPE
        HS_CHILD
        HS_ENABLE_IND
        HS_IND_TARGET
        HS_MY_ID
        HS_MY_GRP
        HS_IND_SW_YOUR_ID
        HS_IND_SW_GRP
        HS_IND_SW_ALL
        HS_EMG_TARGET
        HS_SUB_TARGET
        HS_UD_KEY
        HS_PLAY_LIST
        HS_REC
        HS_REC_ERASE
        HS_REC_SILENT
        HS_RX_SMS_LIST
        HS_SMS_ERASE
        HS_TX_SMS_LIST
        HS_ENABLE_SMS
        HS_SMS_AUTO_DISP
        HS_TX_POWER
        HS_MG_BODY
        HS_MG_EXT
        HS_MG_EMG
        HS_PTT_HOLD
        HS_CB
        HS_VOX
        HS_VOX_LV
        HS_NC
        HS_NOISE_SUPPRESS
        HS_TONE_SUPPRESS
        HS_BCLO
        HS_VOICE_LEVELING
        HS_LFIL
        HS_HFIL
        HS_NOT_SUBJECT_SIG
        HS_SQL
        HS_RX_GAIN
        HS_BELL
        HS_MELODY
        HS_VOICE
        HS_LOWBATT_ALM
        HS_TX_ALM
        HS_WEAK_ALM
        HS_EARPHONE_CHECK
        HS_LAMP
        HS_COLOR
        HS_DIMMER
        HS_CONTRAST2
        HS_DIMMER_RGB
        HS_HIDE
        HS_FREQ_MODE
        HS_SMETER_DISP
        HS_RSSI_DISP
        HS_BEEP
        HS_STARTP
        HS_ENDP
        HS_BS
        HS_APO
        HS_SKY_EN
        HS_SEPARATE
        HS_SPK
        HS_PRV_CH
        HS_SIDE_BTN
        HS_SUB_PTT
        HS_SCAN_TYPE
        HS_SCAN_CH
        HS_VOL_EXT
        HS_VOL_FIX
        HS_VOL_LV
        HS_VOL_MAX
        HS_VOL_MIN
        HS_DUAL_EN
        HS_DUAL_CH0
        HS_DUAL_CH1
        HS_DUAL_TIMER
        HS_DUAL_SPD
        HS_ENABLE_EMG
        HS_ENABLE_EMG_RX
        HS_ALM_SOUND_ONLY
        HS_ALM_EMG_SOUND
        HS_ALM_EMG_SILENT
        HS_ALM_VOICE_TX
        HS_ALM_RX
        HS_ALM_COUNT
        HS_ALM_RESEND
        HS_EMG_BP_IN
        HS_EMG_BP_OUT
        HS_LIS
        HS_LIS_M1AXIS
        HS_LIS_THS0
        HS_LIS_M1TIME
        HS_LIS_THS1
        HS_LIS_REMOCON
        HS_TEMP
        HS_TEMP_H
        HS_TEMP_L
        HS_EN_BK2
        HS_BK2_CH
        HS_BK2_GRP
        HS_BK2_TX_VOL
        HS_BK2_RX_VOL
        HS_DEVICE_INFO
        HS_CUSTOMER_MODE
        HS_CUSTOMER_VOICE_LV
        HS_CUSTOMER_TOUCH_LV
        HS_CUSTOMER_TIME_OUT
        HS_CUSTOMER_KEEP_TM
        HS_VOL_VOICE
        HS_BT_ENABLE
    End Enum

    'グリッドの列
    Enum cell
        ''' <summary>
        ''' The columns number 0 to 4 in this order, from chNumber as 0 to vox as 4, so reordering
        ''' members changes which column index each name yields.
        ''' </summary>
        chNumber
        uc
        scrCode
        scrType
        vox
    End Enum

    'idx no
    Enum item_name
        ''' <summary>
        ''' Every member without an explicit value continues counting from the one before. The
        ''' commented numbers and the explicit REC, SCAN_TYPE and TX_ALM values all agree with that
        ''' count, so the sequence runs unbroken from TX_POWER at 0 to BT_VOL_ENABLE at 58.
        ''' </summary>
        TX_POWER '=              0
        VOL_EXT
        MG_EXT '=                2
        VOX_LV
        VOL_VOICE
        BEEP '=                  5
        CB
        STARTP
        PTT_HOLD
        SIDE_BTN
        VOX '=                  10
        UC
        SCR_CODE
        SCR_TYPE
        APO
        BS '=                   15
        EARPHONE_CHECK
        CHILD
        ''' <summary>
        ''' An explicit value restarts the count here. If a member were inserted above, CHILD would
        ''' become 18 and share that value with REC, and VB accepts that silently.
        ''' </summary>
        REC = 18
        REC_SILENT
        MG_BODY
        NOISE_SUPPRESS
        TONE_SUPPRESS '=        22
        VOICE_LEVELING
        LFIL
        HFIL
        NOT_SUBJECT_SIG
        RX_GAIN
        SKY_EN
        ''' <summary>
        ''' Pinned like REC. Members after it continue as DUAL_CH0 = 30 through LOWBATT_ALM = 35.
        ''' </summary>
        SCAN_TYPE = 29
        DUAL_CH0
        DUAL_CH1
        DUAL_TIMER
        DUAL_SPD
        PRV_CH
        LOWBATT_ALM
        TX_ALM = 36
        ''' <summary>
        ''' The count continues from TX_ALM, so NOW_CH is 37, VOL_LV 42, CUSTOMER_MODE 47 and
        ''' BT_ENABLE 56.
        ''' </summary>
        NOW_CH
        KEY_LOCK
        DIS_RESET
        DIS_ENTSET1
        DIS_ENTSET2
        VOL_LV
        WEAK_ALM
        ENDP
        BELL
        MELODY
        CUSTOMER_MODE
        CUSTOMER_VOICE_LV
        CUSTOMER_TOUCH_LV
        CUSTOMER_TIME_OUT
        CUSTOMER_KEEP_TM
        PRESET_MODE
        PRESET_CH
        PLAY_LIST
        REC_ERASE
        BT_ENABLE
        BT_VOL_LV
        BT_VOL_ENABLE
    End Enum

    ''' <summary>
    ''' Sends a delete-pairing command for the selected list entry, reports the radio's reply in a
    ''' message box, then closes the serial port.
    ''' </summary>
    Private Sub btDeletePairing_Click(sender As Object, e As EventArgs) Handles btDeletePairing.Click
        ' With no selection the item is Nothing, which compares equal to "", so nothing is sent.
        If listPairing.SelectedItem <> "" Then
            ' Shows the exact command sent below; keep both strings identical.
            txtDebug.Text = "AL~BTPC" & Mid(listPairing.SelectedItem, 1, 12)
            ' Mid returns at most the first 12 characters, or the whole text if it is shorter. An
            ' entry "0123456789AB phone" is sent as "AL~BTPC0123456789AB". The reply stays in the
            ' shared strRx field after this handler returns.
            strRx = SerialPortHelper.SioSendData("AL~BTPC" & Mid(listPairing.SelectedItem, 1, 12), 500)
            ' Only an exact "OK" reply counts as success; an empty or Nothing reply is also a
            ' failure.
            If String.IsNullOrEmpty(strRx) Then
                MsgBox("ペアリング情報を解除できませんでした。")
            ElseIf strRx = "OK" Then
                MsgBox("ペアリング情報を解除しました")
            Else
                ' Any non-empty reply other than "OK" lands here with the same failure text as the
                ' empty case, apart from the final full stop.
                MsgBox("ペアリング情報を解除できませんでした")
            End If
        End If
        ' Runs whether or not a command was sent, including when nothing was selected.
        SerialPortHelper.SioClose()
    End Sub

    Private Sub btnListClear_Click(sender As Object, e As EventArgs) Handles btnListClear.Click
        ' Clears only the on-screen list; pairings stored in the radio are untouched.
        listPairing.Items.Clear()
    End Sub

    '----------------------------------------------
    '      View
    '----------------------------------------------

    Private Sub rdoDPX1_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDPX1.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked, so one switch refreshes twice.
        RefreshControls()
    End Sub


    ''' <summary>
    ''' Ignores sender and e, like rdoDPX1's handler. RefreshControls therefore gets no hint of
    ''' which button changed or whether it became checked.
    ''' </summary>
    Private Sub rdoDPX2_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDPX2.CheckedChanged
        RefreshControls()
    End Sub

End Class
