''' <summary>
''' The firmware image for the radio's RX113 CPU and the steps that flash it over SerialPortHelper.
''' The image is the top 1 MB of the address space (FFF00000-FFFFFFFF), indexed by address And
''' &amp;HFFFFF.
''' </summary>
Public Class RX113_CPU

    Const BLOCK_SIZE As Integer = &H800
    Const UNIT_SIZE As Integer = 128

    Private image(&HFFFFF) As Byte

    ''' <summary>
    ''' Size in KB of the range written: the top ROM_SIZE KB of the image.
    ''' </summary>
    Public ROM_SIZE As Integer = 1024
    ''' <summary>
    ''' Leaves the font area, &amp;HA0000-&amp;HBFFFF, alone.
    ''' </summary>
    Public SKIP_FONT As Boolean
    ''' <summary>
    ''' Writes the OS area too, the top 8 KB with the model name and the vectors.
    ''' </summary>
    Public INCLUDE_OS As Boolean

    Default Public ReadOnly Property Item(address As Integer) As Byte
        Get
            Return image(address And &HFFFFF)
        End Get
    End Property

    ''' <summary>
    ''' Loads a Motorola S-record file. False for a missing file or any bad record.
    ''' </summary>
    Public Function OpenBinFile(fileName As String) As Boolean
        Dim i, length, addrLen, address, sum As Integer
        Dim rec() As Byte

        For i = 0 To image.Length - 1
            image(i) = &HFF
        Next
        Try
            For Each line As String In System.IO.File.ReadAllLines(fileName)
                line = line.Trim()
                If line = "" Then Continue For
                If line.Length < 4 OrElse line(0) <> "S"c Then Return False
                rec = New Byte((line.Length - 2) \ 2 - 1) {}
                For i = 0 To rec.Length - 1
                    rec(i) = CByte("&H" & line.Substring(2 + i * 2, 2))
                Next
                length = rec(0)
                If line.Length <> 4 + length * 2 Then Return False
                sum = 0
                For i = 0 To length - 1
                    sum += rec(i)
                Next
                If ((Not sum) And &HFF) <> rec(length) Then Return False

                Select Case line(1)
                    Case "0"c, "5"c, "6"c, "7"c, "8"c, "9"c
                        Continue For
                    Case "1"c, "2"c, "3"c
                        addrLen = Val(line(1)) + 1
                    Case Else
                        Return False
                End Select
                If length < addrLen + 1 Then Return False
                address = 0
                For i = 1 To addrLen
                    address = (address << 8) Or rec(i)
                Next
                For i = addrLen + 1 To length - 1
                    image((address + i - addrLen - 1) And &HFFFFF) = rec(i)
                Next
            Next
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Erases and writes each 2 KB block of the range, reads written units back when verify is
    ''' set, and restarts the radio. txt shows the step and then OK or NG; bar counts the blocks.
    ''' </summary>
    Public Function FlashMacro(verify As Boolean, txt As TextBox, bar As ProgressBar) As Boolean
        Dim first As Integer = &H100000 - ROM_SIZE * 1024
        Dim block, unit, i As Integer
        Dim data As String

        bar.Value = 0
        bar.Maximum = (&H100000 - first) \ BLOCK_SIZE
        bar.Visible = True

        For block = first To &HFFFFF Step BLOCK_SIZE
            bar.Value += 1
            If SKIP_FONT AndAlso block >= &HA0000 AndAlso block <= &HBFFFF Then Continue For
            If Not INCLUDE_OS AndAlso block >= &HFE000 Then Continue For

            txt.Text = "Erase"
            txt.Refresh()
            If SerialPortHelper.SioSendData("AL~E" & HexFix(block, 5), 1000) <> "OK" Then GoTo NG_TARGET

            For unit = block To block + BLOCK_SIZE - 1 Step UNIT_SIZE
                data = ""
                For i = unit To unit + UNIT_SIZE - 1
                    data &= HexFix(image(i), 2)
                Next
                If data = New String("F"c, UNIT_SIZE * 2) Then Continue For

                txt.Text = "Write"
                txt.Refresh()
                If SerialPortHelper.SioSendData("AL~P" & HexFix(unit, 5) & "W" & data, 500) <> "OK" Then GoTo NG_TARGET
                If verify Then
                    txt.Text = "Verify"
                    txt.Refresh()
                    If SerialPortHelper.SioSendData("AL~P" & HexFix(unit, 5) & "R", 500) <> data Then GoTo NG_TARGET
                End If
            Next
        Next

        If SerialPortHelper.SioSendData("AL~RESTART", 3000) <> "OK" Then GoTo NG_TARGET
        txt.Text = "OK"
        Return True

NG_TARGET:
        txt.Text = "NG"
        Return False
    End Function

End Class
