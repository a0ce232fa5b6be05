' A serial line made as stubs/serial-line.sh makes it: a pty pair whose program end is linked as
' a free /dev/ttyUSB<n>. The test holds the far end, in the board's place.
Public Class Line
    Implements IDisposable

    Public ReadOnly Name As String
    Public ReadOnly Far As IO.Ports.SerialPort
    ReadOnly farName As String
    ReadOnly socat As Process

    Public Sub New()
        Dim n = 0
        Do While IO.File.Exists("/dev/ttyUSB" & n)
            n += 1
        Loop
        Name = "/dev/ttyUSB" & n
        farName = "/tmp/p2la-far" & n
        socat = Process.Start("socat", "pty,raw,echo=0,link=" & Name & " pty,raw,echo=0,link=" & farName)
        Do Until IO.File.Exists(Name) And IO.File.Exists(farName)
            Threading.Thread.Sleep(20)
        Loop
        Far = New IO.Ports.SerialPort(farName, 115200) With {.ReadTimeout = 2000}
        Far.Open()
    End Sub

    ' What the program wrote, waiting up to ReadTimeout for count bytes.
    Function Received(ByVal count As Integer) As String
        Dim bytes(count - 1) As Byte
        Dim n = 0
        Do While n < count
            n += Far.Read(bytes, n, count - n)
        Loop
        Return Text.Encoding.ASCII.GetString(bytes)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Far.Close()
        socat.Kill()
        socat.WaitForExit()
        ' A killed socat leaves its links behind.
        IO.File.Delete(Name)
        IO.File.Delete(farName)
    End Sub
End Class
