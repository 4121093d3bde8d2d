Public Class FirmwareTests

    ''' <summary>An S3 record (32-bit address) with its checksum.</summary>
    Private Shared Function S3(address As UInteger, data As Byte()) As String
        ' On a little-endian host GetBytes gives the low byte first, so Reverse puts the address
        ' high byte first; the inserted count covers address, data and checksum. For FFFC0000 with
        ' 1,2,3,4: count 09, the bytes 09 FF FC 00 00 01 02 03 04 sum to 20E, and low byte 0E
        ' complemented is F1, giving S309FFFC000001020304F1, the rule OpenBinFile checks.
        Dim bytes = BitConverter.GetBytes(address).Reverse().Concat(data).ToList()
        bytes.Insert(0, CByte(bytes.Count + 1))
        Return "S3" & BitConverter.ToString(bytes.ToArray()).Replace("-", "") & HexFix(Not bytes.Sum(Function(b) CInt(b)) And &HFF, 2)
    End Function

    ''' <summary>A .mot file: code at C0000, font at A0000, OS at FE000, the model name at FFF00.</summary>
    Private Shared Function MotFile(model As String) As String
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".mot")
        ' The loader keeps only address And FFFFF, so these land at C0000 and C0100 (one code
        ' block), A0000 (font), FE000 (OS) and FFF00 (model name, inside the OS area); the S0 and
        ' S7 lines are skipped by their type.
        IO.File.WriteAllLines(file, {"S00600004844521B", S3(&HFFFC0000UI, {1, 2, 3, 4}), S3(&HFFFC0100UI, {5, 6}),
                                     S3(&HFFFA0000UI, {9}), S3(&HFFFFE000UI, {9}),
                                     S3(&HFFFFFF00UI, model.Select(Function(c) CByte(AscW(c))).ToArray()), "S70500000000FA"})
        Return file
    End Function

    Const OLD_FONT As String = "CODEA0000:11"
    Const OLD_OS As String = "CODEFE000:22"
    Const OLD_CODE As String = "CODEC0000:33"

    Private Shared Function Pad(line As String) As String
        Return line.PadRight(10 + 4096, "F"c)
    End Function

    Private Shared Function Flash(radio As Radio, file As String, dialogs As Dialogs) As Form1
        Dim form = OpenForm("*富山")
        SerialPortHelper.COMM = radio.Port
        ' The file dialog opened by btnOpenMOT gets this name; once it is set back to Nothing,
        ' Dialogs answers no file dialog during flashing.
        dialogs.FileName = file
        form.btnOpenMOT.PerformClick()
        dialogs.FileName = Nothing
        form.btnFlash.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub OpenMotFile()
        Dim good = MotFile("DJ-DPX2 ")
        Dim bad = IO.Path.GetTempFileName()
        ' S3(FFFC0000, {1}) is S306FFFC000001 plus checksum FD; keeping those 14 characters and
        ' adding 00 leaves the length right but the checksum wrong, so OpenBinFile returns False.
        IO.File.WriteAllLines(bad, {S3(&HFFFC0000UI, {1}).Remove(14) & "00"})
        Using form = OpenForm("*富山"), dialogs As New Dialogs With {.FileName = good}
            form.btnOpenMOT.PerformClick()
            Assert.True(form.btnFlash.Enabled)
            Assert.Equal(good, form.txtMOT.Text)
            ' A bad checksum and a missing file (ReadAllLines throws, and OpenBinFile catches it)
            ' must each disable flashing and clear the shown path.
            For Each wrong In {bad, good & ".missing"}
                dialogs.FileName = wrong
                form.btnOpenMOT.PerformClick()
                Assert.False(form.btnFlash.Enabled)
                Assert.Equal("", form.txtMOT.Text)
                ' Re-enabled so that the next pass proves its own failed load disables the button
                ' again.
                form.btnFlash.Enabled = True
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FlashWritesTheImageOutsideFontAndOs()
        Using radio As New Radio("WHO:DJ-DPX2 ", Pad(OLD_FONT), Pad(OLD_OS), Pad(OLD_CODE)), dialogs As New Dialogs
            Using form = Flash(radio, MotFile("DJ-DPX2 "), dialogs)
                Assert.Empty(dialogs.Texts)
                Assert.Equal("OK", form.txtFlash.Text)
                Assert.True(form.btnFlash.Enabled AndAlso form.btRead.Enabled)
            End Using
            ' Offset 512 in hex is byte 100 of the block, so the expected block holds 01 02 03 04
            ' at C0000 and 05 06 at C0100 with FF elsewhere; the old 33 is gone because the block
            ' was erased first.
            Assert.Equal(Pad("CODEC0000:01020304").Remove(10 + 512, 4).Insert(10 + 512, "0506"), "CODEC0000:" & radio.State("CODEC0000"))
            ' The font and OS blocks keep their single old byte, so neither was erased or written.
            Assert.Equal(Pad(OLD_FONT), "CODEA0000:" & radio.State("CODEA0000"))
            Assert.Equal(Pad(OLD_OS), "CODEFE000:" & radio.State("CODEFE000"))
            Assert.Equal("1", radio.State("RESTARTS"))
        End Using
    End Sub

    <Fact>
    Public Sub ModelCheckAndRefusals()
        Using dialogs As New Dialogs
            Using radio As New Radio("WHO:DJ-OTHER", Pad(OLD_CODE))
                ' A different model stops the flash before any erase: one MODEL NG box, and the
                ' code block stays as seeded.
                Flash(radio, MotFile("DJ-DPX2 "), dialogs).Dispose()
                Assert.Equal({"MODEL NG"}, dialogs.Texts)
                Assert.Equal(Pad(OLD_CODE), "CODEC0000:" & radio.State("CODEC0000"))
            End Using
            ' A reply shorter than eight characters is a mismatch too, though it begins the image's name.
            Using radio As New Radio("WHO:DJ-DPX2", Pad(OLD_CODE))
                dialogs.Texts.Clear()
                Flash(radio, MotFile("DJ-DPX2 "), dialogs).Dispose()
                Assert.Equal({"MODEL NG"}, dialogs.Texts)
                Assert.Equal(Pad(OLD_CODE), "CODEC0000:" & radio.State("CODEC0000"))
            End Using
            Using radio As New Radio("WHO:DJ-OTHER")
                dialogs.Texts.Clear()
                ' With an image whose eight name bytes are all FF, the test expects no model
                ' check: no box appears, and the single restart shows that the flash ran to its
                ' end.
                Flash(radio, MotFile(New String(ChrW(&HFF), 8)), dialogs).Dispose()
                Assert.Empty(dialogs.Texts)
                Assert.Equal("1", radio.State("RESTARTS"))
            End Using
            ' Refusing every erase, or every write, must end the flash with one ERROR box and NG
            ' shown.
            For Each refused In {"AL~E", "AL~P"}
                Using radio As New Radio("WHO:DJ-DPX2 ", "REFUSE:" & refused)
                    dialogs.Texts.Clear()
                    Using form = Flash(radio, MotFile("DJ-DPX2 "), dialogs)
                        Assert.Equal({"ERROR"}, dialogs.Texts)
                        Assert.Equal("NG", form.txtFlash.Text)
                    End Using
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LoaderAddressWidthsBlankImageAndBadRecords()
        Dim cpu As New RX113_CPU
        Dim file = IO.Path.GetTempFileName()
        ' S1 (16-bit address 1234) and S2 (24-bit address 0F5678), each one byte.
        IO.File.WriteAllLines(file, {"S1041234AB0A", "S2050F5678CD50"})
        Assert.True(cpu.OpenBinFile(file))
        Assert.Equal({&HAB, &HCD}, {cpu(&H1234), cpu(&HF5678)})
        ' S1041235EF is 10 characters where a count of 04 needs 12, so the length check fails; the
        ' image was refilled with FF before parsing, so the byte loaded at 1234 earlier is gone.
        IO.File.WriteAllLines(file, {"S1041235EF", "S9030000FC"})
        Assert.False(cpu.OpenBinFile(file))
        Assert.Equal(&HFF, cpu(&H1234))
        ' The checksum matches the first S1 line, since the type character is not summed, so this
        ' fails only because S4 is not an accepted type.
        IO.File.WriteAllLines(file, {"S4041234AB0A"})
        Assert.False(cpu.OpenBinFile(file))
    End Sub

End Class
