Imports System.IO.Ports

''' <summary>
''' The serial line to the radio. A command is ASCII text ended by CR, and so is the reply.
''' </summary>
Module SerialPortHelper

    ''' <summary>
    ''' The port name chosen in cmbCom, e.g. "/dev/ttyUSB0" or "COM3".
    ''' </summary>
    Public COMM As String
    Public BAUD_RATE As Integer = 115200

    Private port As SerialPort

    ''' <summary>
    ''' Opens COMM when it is not open yet, drops stale input, sends the command with CR and returns
    ''' the reply without its CR. Returns "" when no whole reply comes within timeoutMs, and on any
    ''' failure.
    ''' </summary>
    Public Function SioSendData(command As String, timeoutMs As Integer) As String
        Dim reply As New System.Text.StringBuilder
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Dim c As Integer

        Try
            If port Is Nothing OrElse Not port.IsOpen Then
                port = New SerialPort(COMM, BAUD_RATE, Parity.None, 8, StopBits.One)
                port.Open()
            End If
            port.DiscardInBuffer()
            port.Write(command & vbCr)
            Do
                If watch.ElapsedMilliseconds >= timeoutMs Then Return ""
                port.ReadTimeout = timeoutMs - CInt(watch.ElapsedMilliseconds)
                c = port.ReadByte()
                If c = 13 Then Return reply.ToString()
                reply.Append(Chr(c))
            Loop
        Catch
            Return ""
        End Try
    End Function

    Public Sub SioClose()
        Try
            If port IsNot Nothing AndAlso port.IsOpen Then port.Close()
        Catch
        End Try
        port = Nothing
    End Sub

End Module
