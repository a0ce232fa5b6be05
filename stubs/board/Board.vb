' Stands in for the Prop2 logic analyzer board, which is not here. It holds the board's end of
' the serial line (stubs/serial-line.sh), reads the two-character commands that Form1's buttons
' send, and after each one sends a frame drawn from its state: a 64-byte palette, 600 rows of
' 400 bytes (two 4-bit palette indices a byte, low nibble first) and 16 '*' as end marker.
' Palette index 10 is never drawn, so pixel bytes never hold a '*' (42).
Module Board
    Const Channels = 8
    Dim zoom As Integer = 1, pan As Integer, fine As Integer, channel As Integer, cursor As Integer, capture As Integer

    Sub Main(ByVal args() As String)
        Dim line As New IO.Ports.SerialPort(args(0), 115200)
        Dim command As String = ""
        line.Open()
        Do
            command = Right(command & Chr(line.ReadByte()), 2)
            Select Case command
                Case "Rn" : capture += 1
                Case "z+" : zoom = Math.Min(zoom * 2, 64)
                Case "z-" : zoom = Math.Max(zoom \ 2, 1)
                Case "z0" : zoom = 1
                Case "<p" : pan -= 100
                Case "p>" : pan += 100
                Case "p0" : pan = 0 : fine = 0
                Case "<f" : fine -= 1
                Case "f>" : fine += 1
                Case "c^" : channel = (channel + Channels - 1) Mod Channels
                Case "cv" : channel = (channel + 1) Mod Channels
                Case "<P" : cursor = NextEdge(-1)
                Case "P>" : cursor = NextEdge(1)
                Case "i?"
                Case Else : Continue Do
            End Select
            command = ""
            Dim frame() As Byte = Draw()
            line.Write(frame, 0, frame.Length)
        Loop
    End Sub

    ' A sample of channel ch at time t: each channel is a square wave of its own period,
    ' shifted by each new capture.
    Function Sample(ByVal ch As Integer, ByVal t As Integer) As Integer
        Return ((t + capture * 37) \ (3 + ch * 5)) And 1
    End Function

    Function SampleAt(ByVal ch As Integer, ByVal x As Integer) As Integer
        Return Sample(ch, pan + fine + x \ zoom)
    End Function

    ' The row a channel's trace stands at in column x: 10 rows below its band's top when high, 40 when low.
    Function Row(ByVal ch As Integer, ByVal x As Integer) As Integer
        Return 60 + ch * 70 + 40 - SampleAt(ch, x) * 30
    End Function

    ' The next column, in direction dir, where the selected channel changes level.
    Function NextEdge(ByVal dir As Integer) As Integer
        Dim x As Integer = cursor + dir
        Do While x > 0 And x < 799 AndAlso SampleAt(channel, x) = SampleAt(channel, x - 1)
            x += dir
        Loop
        Return Math.Min(Math.Max(x, 0), 799)
    End Function

    Function Draw() As Byte()
        ' palette: 0 black, 1 green trace, 2 yellow selected trace, 3 red cursor (+1 blue, +2 green, +3 red)
        Dim colours() As Integer = {&H0, &HC000, &HFFFF, &HFF}
        Dim frame(64 + 600 * 400 + 15) As Byte
        Dim pixels(799, 599) As Integer
        Dim i, ch, x, y, level, last As Integer
        For i = 0 To colours.Length - 1
            frame(i * 4 + 1) = (colours(i) >> 16) And 255
            frame(i * 4 + 2) = (colours(i) >> 8) And 255
            frame(i * 4 + 3) = colours(i) And 255
        Next
        For ch = 0 To Channels - 1
            For x = 0 To 799
                level = Row(ch, x)
                last = If(x = 0, level, Row(ch, x - 1))
                For y = Math.Min(level, last) To Math.Max(level, last)
                    pixels(x, y) = If(ch = channel, 2, 1)
                Next
            Next
        Next
        For y = 0 To 599
            pixels(cursor, y) = 3
        Next
        For y = 0 To 599
            For x = 0 To 799 Step 2
                frame(64 + y * 400 + x \ 2) = pixels(x, y) Or (pixels(x + 1, y) << 4)
            Next
        Next
        For i = frame.Length - 16 To frame.Length - 1
            frame(i) = 42
        Next
        Return frame
    End Function
End Module
