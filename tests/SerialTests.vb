' The jobs on the serial line: the port list at start, Open/Close port and the command buttons.
Public Class SerialTests
    <Fact>
    Public Sub Start_lists_the_line_and_selects_the_saved_port_or_else_the_first()
        ' Line links a fresh pty as a free /dev/ttyUSB<n>, so it shows in the port list and can be
        ' the saved port.
        Using line As New Line()
            Dim f = Ui.Start(port:=line.Name)
            Assert.Contains(line.Name, f.ComboBox1.Items.Cast(Of String)())
            Assert.Equal(line.Name, f.ComboBox1.Text)
            f.Close()

            ' A saved port that is not in the list falls back to the first item.
            f = Ui.Start(port:="/dev/ttyUSB-gone")
            Assert.Equal(f.ComboBox1.Items(0), f.ComboBox1.Text)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Open_port_opens_and_remembers_the_choice_and_a_second_click_closes()
        Using line As New Line()
            ' No port is saved here, so the test types the line's name; the speed comes from the
            ' saved setting.
            Dim f = Ui.Start(baud:="115200")
            f.ComboBox1.Text = line.Name
            f.Button6.PerformClick()
            Assert.True(f.SerialPort1.IsOpen)
            Assert.Equal("Close port", f.Button6.Text)
            ' While the port is open both choice boxes are disabled, and the opened port and speed
            ' are written to the settings.
            Assert.False(f.ComboBox1.Enabled Or f.ComboBox2.Enabled)
            Assert.Equal(line.Name, Global.P2_LA.My.Settings.last_port)
            Assert.Equal("115200", Global.P2_LA.My.Settings.last_baud)

            f.Button6.PerformClick()
            Assert.False(f.SerialPort1.IsOpen)
            Assert.Equal("Open port", f.Button6.Text)
            Assert.True(f.ComboBox1.Enabled And f.ComboBox2.Enabled)

            ' A line that ends while open (the board unplugged) stops the frames, not the program.
            Dim gone As New Line()
            ' Disposing gone kills socat and deletes its links while the port is open; after
            ' pumping, one click must leave the button at Open port.
            f.ComboBox1.Text = gone.Name
            f.Button6.PerformClick()
            gone.Dispose()
            Ui.Pump(200)
            f.Button6.PerformClick()
            Assert.Equal("Open port", f.Button6.Text)
            ' Back to the live line, so the dual-mode open below has a first port that exists.
            f.ComboBox1.Text = line.Name

            ' In dual mode the second port opens and closes with the first.
            Using line2 As New Line()
                f.dual.Checked = True
                f.SerialPort2.PortName = line2.Name
                f.SerialPort2.BaudRate = 115200 ' a pty refuses its 12 Mbaud
                f.Button6.PerformClick()
                Assert.True(f.SerialPort2.IsOpen)
                f.Button6.PerformClick()
                Assert.False(f.SerialPort2.IsOpen)
            End Using
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub A_missing_port_or_speed_stays_closed_with_a_message()
        ' Three choices: an unknown port with a speed, an unknown port without one, and no port
        ' with a speed.
        For Each choice In {({"/dev/ttyUSB-gone", "115200"}), ({"/dev/ttyUSB-gone", ""}), ({"", "115200"})}
            Dim f = Ui.Start(baud:=choice(1))
            Dim message As String = Nothing
            f.ComboBox1.Text = choice(0)
            ' Armed before the click, because the message box is modal and PerformClick returns
            ' only once it closes.
            Ui.Answer(Sub(box) message = Ui.Dismiss(box))
            f.Button6.PerformClick()
            Assert.NotNull(message)
            Assert.False(f.SerialPort1.IsOpen)
            Assert.Equal("Open port", f.Button6.Text)
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub Each_command_button_writes_its_two_characters_only_while_open()
        Using line As New Line()
            Dim f = Ui.Start(port:=line.Name, baud:="115200")
            ' Fourteen buttons, each sending a two-character command, so 28 bytes are expected, in
            ' this order.
            Dim buttons = {f.Button9, f.Button10, f.Button11, f.Button12, f.Button17, f.Button18, f.Button21,
                           f.Button13, f.Button14, f.Button15, f.Button16, f.Button19, f.Button20, f.info}
            For Each b In buttons
                b.PerformClick()
            Next
            ' Pumping gives any stray writes time to arrive before the far end is checked for zero
            ' bytes.
            Ui.Pump(200)
            Assert.Equal(0, line.Far.BytesToRead)

            f.Button6.PerformClick()
            For Each b In buttons
                b.PerformClick()
            Next
            Assert.Equal("Rnz+z-z0<pp>p0<ff>c^cv<PP>i?", line.Received(28))
            f.Button6.PerformClick()
            f.Close()
        End Using
    End Sub
End Class
