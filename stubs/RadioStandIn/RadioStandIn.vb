' Stand-in for the radio, a device (not part of the program). It answers the commands of
' shared/radio-protocol.md on a pseudo-terminal linked as /dev/ttyUSB<n>, from a state file in
' KEY:VALUE lines that it reads at the start and writes back after every change:
'   MODEL:DPX2  LOCKED:0  CSM:..  SER:..  VER:..  WHO:<8 characters>  PAIR:<address> <name> (one a
'   pairing)  CONNECTED:<address>  RESTARTS:<count>  MEM:<8 KB data memory as hex>
'   CODE<aaaaa>:<one 2 KB block of code flash as hex> (blocks that are all FF are left out)
'   REFUSE:<command start> (answers NG to such commands, as a radio that refuses them)
' Usage: mono RadioStandIn.exe <state file>; it prints the link's path when ready.
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Main loads the state file into the fields, opens a pseudo-terminal master, keeps its slave open
''' in raw mode and links it under the first free /dev/ttyUSB&lt;n&gt;, then loops reading the
''' master: bytes gather into a line, LF is dropped, and each CR passes the line to Answer and
''' writes the reply back ended by CR. Answer checks REFUSE prefixes before anything else, so they
''' override every command; a command that changes memory, code, pairs or keys calls SaveState,
''' which rewrites the whole file from the fields.
''' </summary>
Module RadioStandIn

    Declare Function posix_openpt Lib "libc" (flags As Integer) As Integer
    Declare Function grantpt Lib "libc" (fd As Integer) As Integer
    Declare Function unlockpt Lib "libc" (fd As Integer) As Integer
    Declare Function ptsname Lib "libc" (fd As Integer) As IntPtr
    Declare Function open Lib "libc" (path As String, flags As Integer) As Integer
    Declare Function read Lib "libc" (fd As Integer, buf As Byte(), count As IntPtr) As IntPtr
    Declare Function write Lib "libc" (fd As Integer, buf As Byte(), count As IntPtr) As IntPtr
    Declare Function tcgetattr Lib "libc" (fd As Integer, termios As Byte()) As Integer
    Declare Sub cfmakeraw Lib "libc" (termios As Byte())
    Declare Function tcsetattr Lib "libc" (fd As Integer, actions As Integer, termios As Byte()) As Integer
    Declare Function symlink Lib "libc" (target As String, link As String) As Integer
    Declare Function unlink Lib "libc" (path As String) As Integer

    Const O_RDWR As Integer = 2
    Const O_NOCTTY As Integer = &H100

    Dim statePath As String
    Dim state As New Dictionary(Of String, String)
    Dim pairs As New List(Of String)
    Dim refuse As New List(Of String)
    Dim mem(8191) As Byte
    Dim code As New Dictionary(Of Integer, Byte())

    Sub Main(args As String())
        Dim master, slave, n As Integer
        Dim termios(255) As Byte
        Dim buf(4095) As Byte
        Dim line As New StringBuilder
        Dim link As String

        statePath = args(0)
        LoadState()

        master = posix_openpt(O_RDWR Or O_NOCTTY)
        grantpt(master)
        unlockpt(master)
        Dim slaveName As String = Marshal.PtrToStringAnsi(ptsname(master))
        ' Kept open here, or reading the master fails each time the program closes the port.
        slave = open(slaveName, O_RDWR Or O_NOCTTY)
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)

        n = 0
        Do While IO.File.Exists("/dev/ttyUSB" & n)
            n += 1
        Loop
        link = "/dev/ttyUSB" & n
        unlink(link)
        symlink(slaveName, link)
        Console.WriteLine(link)
        Console.Out.Flush()

        Do
            Dim count As Integer = read(master, buf, New IntPtr(buf.Length)).ToInt32()
            If count <= 0 Then
                Threading.Thread.Sleep(10)
                Continue Do
            End If
            For i As Integer = 0 To count - 1
                If buf(i) = 13 Then
                    Dim reply As Byte() = Encoding.ASCII.GetBytes(Answer(line.ToString()) & vbCr)
                    write(master, reply, New IntPtr(reply.Length))
                    line.Clear()
                ElseIf buf(i) <> 10 Then
                    line.Append(ChrW(buf(i)))
                End If
            Next
        Loop
    End Sub

    Function Answer(cmd As String) As String
        Dim address, size, n As Integer
        Dim arg As String

        For Each start As String In refuse
            If cmd.StartsWith(start) Then Return "NG"
        Next
        If cmd = "AL" OrElse cmd = "AL~LCDX " Then Return "OK"
        If cmd = "AL~DJ-DPX1 " OrElse cmd = "AL~DJ-DPX2 " Then
            If Value("LOCKED") = "1" Then Return "Locked"
            Return If(cmd = "AL~DJ-" & Value("MODEL") & " ", "OK", "NG")
        End If
        If cmd = "AL~WHO" Then Return Value("WHO")
        If cmd = "AL~RESTART" Then
            state("RESTARTS") = CStr(Val(Value("RESTARTS")) + 1)
            SaveState()
            Return "OK"
        End If
        For Each key As String In {"CSM", "SER", "VER"}
            If cmd = "AL~" & key Then Return Value(key)
            If cmd.StartsWith("AL~" & key) AndAlso key <> "VER" Then
                state(key) = cmd.Substring(3 + key.Length)
                SaveState()
                Return "OK"
            End If
        Next

        Try
            If cmd.StartsWith("AL~F") AndAlso cmd.Length >= 9 Then
                address = Convert.ToInt32(cmd.Substring(4, 4), 16)
                arg = cmd.Substring(9)
                Select Case cmd(8)
                    Case "R"c, "M"c, "L"c
                        size = If(cmd(8) = "R"c, 64, If(cmd(8) = "M"c, 256, 1024))
                        If arg <> "" OrElse address + size > mem.Length Then Return "NG"
                        Return ToHex(mem, address, size)
                    Case "W"c
                        If address + arg.Length \ 2 > mem.Length Then Return "NG"
                        FromHex(arg, mem, address)
                        SaveState()
                        Return "OK"
                End Select
            End If
            If cmd.StartsWith("AL~E") AndAlso cmd.Length = 9 Then
                code.Remove(Convert.ToInt32(cmd.Substring(4), 16) And &HFF800)
                SaveState()
                Return "OK"
            End If
            If cmd.StartsWith("AL~P") AndAlso cmd.Length >= 10 Then
                address = Convert.ToInt32(cmd.Substring(4, 5), 16) And &HFFFFF
                If Not code.ContainsKey(address And &HFF800) Then
                    code(address And &HFF800) = Enumerable.Repeat(CByte(&HFF), &H800).ToArray()
                End If
                If cmd(9) = "R"c AndAlso cmd.Length = 10 Then Return ToHex(code(address And &HFF800), address And &H7FF, 128)
                If cmd(9) = "W"c AndAlso cmd.Length = 10 + 256 Then
                    FromHex(cmd.Substring(10), code(address And &HFF800), address And &H7FF)
                    SaveState()
                    Return "OK"
                End If
            End If
        Catch ex As FormatException
            Return "NG"
        End Try

        If cmd = "AL~BTPI?" Then Return If(mem(&H7E) = 0, "NG", CStr(pairs.Count))
        If cmd.StartsWith("AL~BTPI") Then
            n = Val(cmd.Substring(7))
            Return If(n < pairs.Count, pairs(n), "NG")
        End If
        If cmd.StartsWith("AL~BTSID") OrElse cmd.StartsWith("AL~BTPC") Then
            arg = cmd.Substring(If(cmd.StartsWith("AL~BTSID"), 8, 7))
            Dim found As String = pairs.Find(Function(p) p.StartsWith(arg & " "))
            If arg = "" OrElse found Is Nothing Then Return "NG"
            If cmd.StartsWith("AL~BTPC") Then pairs.Remove(found) Else state("CONNECTED") = arg
            SaveState()
            Return "OK"
        End If
        Return "NG"
    End Function

    Function Value(key As String) As String
        Return If(state.ContainsKey(key), state(key), "")
    End Function

    Function ToHex(data As Byte(), start As Integer, size As Integer) As String
        Return BitConverter.ToString(data, start, size).Replace("-", "")
    End Function

    Sub FromHex(hex As String, data As Byte(), start As Integer)
        For i As Integer = 0 To hex.Length \ 2 - 1
            data(start + i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
        Next
    End Sub

    Sub LoadState()
        For i As Integer = 0 To mem.Length - 1
            mem(i) = &HFF
        Next
        For Each line As String In IO.File.ReadAllLines(statePath)
            Dim kv As String() = line.Split(New Char() {":"c}, 2)
            If kv.Length < 2 Then Continue For
            If kv(0) = "PAIR" Then
                pairs.Add(kv(1))
            ElseIf kv(0) = "REFUSE" Then
                refuse.Add(kv(1))
            ElseIf kv(0) = "MEM" Then
                FromHex(kv(1), mem, 0)
            ElseIf kv(0).StartsWith("CODE") Then
                code(Convert.ToInt32(kv(0).Substring(4), 16)) = New Byte(&H7FF) {}
                FromHex(kv(1), code(Convert.ToInt32(kv(0).Substring(4), 16)), 0)
            Else
                state(kv(0)) = kv(1)
            End If
        Next
    End Sub

    Sub SaveState()
        Dim text As New StringBuilder
        For Each kv In state
            text.AppendLine(kv.Key & ":" & kv.Value)
        Next
        For Each p As String In pairs
            text.AppendLine("PAIR:" & p)
        Next
        For Each r As String In refuse
            text.AppendLine("REFUSE:" & r)
        Next
        text.AppendLine("MEM:" & ToHex(mem, 0, mem.Length))
        For Each block In code
            If block.Value.Any(Function(b) b <> &HFF) Then
                text.AppendLine("CODE" & block.Key.ToString("X5") & ":" & ToHex(block.Value, 0, &H800))
            End If
        Next
        IO.File.WriteAllText(statePath, text.ToString())
    End Sub

End Module
