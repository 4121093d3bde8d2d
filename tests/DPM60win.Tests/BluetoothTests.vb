Public Class BluetoothTests

    Const HEADSET As String = "0123456789AB Headset"
    Const SPEAKER As String = "A1B2C3D4E5F6 Speaker"

    <Fact>
    Public Sub ReadPairingList()
        Using form = OpenForm(), dialogs As New Dialogs
            form.TabControl1.SelectedTab = form.TabBluetooth
            Using radio As New Radio("PAIR:" & HEADSET, "PAIR:" & SPEAKER)
                SerialPortHelper.COMM = radio.Port
                form.btReadPairing.PerformClick()
                Assert.Equal({HEADSET, SPEAKER}, form.listPairing.Items.Cast(Of String))
            End Using
            Using radio As New Radio()
                SerialPortHelper.COMM = radio.Port
                form.btReadPairing.PerformClick()
                Assert.Empty(form.listPairing.Items)
            End Using
            Using radio As New Radio("PAIR:" & HEADSET, Memory(&H7E, "00"))
                SerialPortHelper.COMM = radio.Port
                form.btReadPairing.PerformClick()
            End Using
            ' Ten pairings give a two-digit count, which the read ends on as a failure.
            Using radio As New Radio(Enumerable.Range(0, 10).Select(Function(n) "PAIR:" & HEADSET.Replace("B ", n & " ")).ToArray())
                SerialPortHelper.COMM = radio.Port
                form.btReadPairing.PerformClick()
            End Using
            ' No device exists at this path, so opening the port throws and SioSendData returns an
            ' empty reply.
            SerialPortHelper.COMM = "/dev/ttyUSB-none"
            form.btReadPairing.PerformClick()
            ' In order: no paired devices, turn Bluetooth on first, then a failed read for both
            ' the ten-pairing radio and the missing port; the first radio raises no box.
            Assert.Equal({"ペアリングされた機器はありません", "Bluetoothの設定をONにしてからボタンを押してください",
                          "ペアリング情報を取得できませんでした", "ペアリング情報を取得できませんでした"}, dialogs.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectDeleteAndClear()
        Using radio As New Radio("PAIR:" & HEADSET, "PAIR:" & SPEAKER)
            Using form = OpenForm(), dialogs As New Dialogs
                form.TabControl1.SelectedTab = form.TabBluetooth
                SerialPortHelper.COMM = radio.Port
                form.btReadPairing.PerformClick()
                form.listPairing.SelectedIndex = 1
                form.btConnectPairing.PerformClick()
                Assert.Equal("AL~BTSIDA1B2C3D4E5F6", form.txtDebug.Text)
                Assert.Equal("A1B2C3D4E5F6", radio.State("CONNECTED"))

                form.listPairing.SelectedIndex = 0
                form.btDeletePairing.PerformClick()
                Assert.DoesNotContain("PAIR:" & HEADSET, IO.File.ReadAllLines(radio.StatePath))
                ' A second delete is expected to fail, giving the could-not-release box after the
                ' released one.
                form.btDeletePairing.PerformClick()
                Assert.Equal({"ペアリング情報を解除しました", "ペアリング情報を解除できませんでした"}, dialogs.Texts)

                form.btnListClear.PerformClick()
                Assert.Empty(form.listPairing.Items)
                Assert.Contains("PAIR:" & SPEAKER, IO.File.ReadAllLines(radio.StatePath))
            End Using
        End Using
    End Sub

End Class
