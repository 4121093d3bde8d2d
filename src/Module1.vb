''' <summary>
''' Shares strModel across forms; HexFix zero-pads Hex(val) to at least digit characters, so
''' HexFix(10, 4) gives "000A", while longer results are left untruncated.
''' </summary>
Module Module1

    Public strModel As String

    Public Function HexFix(val As Integer, digit As Integer) As String
        Dim str As String
        str = Hex(val)
        Do While Len(str) < digit
            str = "0" & str
        Loop
        HexFix = str
    End Function

End Module
