' Grabs frames that a logic analyzer sends over one or two serial ports and draws them as a
' 16-colour picture. The receive handlers append each byte to buffer (port 1) or buffer2 (port 2)
' at idx or idx2. Port 1's stream is also scanned for runs of byte 42, and a run of 16 sets do_it.
' Timer1 checks do_it on every tick and calls go on the UI thread. go reads a palette from the
' first 64 bytes, unpacks 4-bit pixels into bm, shows it, then resets both indices so the next
' frame fills from element 0. Buttons open and close the ports, send two-character commands, and
' save or clear the picture.
Imports System.IO.Ports
Imports System.Threading
Imports System.IO


Public Class Form1
    ' Prop2 Logic Analyzer frame grabber

    Dim bm As New Bitmap(800, 600)
    ''' <summary>
    ''' Holds one port-1 frame as byte values, one per element: bytes 0-63 are the palette, pixel
    ''' bytes follow from 64, and the closing run of 42s is stored at the end like any other byte.
    ''' </summary>
    Dim buffer(1000000) As Integer
    ''' <summary>
    ''' Port 2's bytes, appended at idx2 with no marker scan; go reads them from element 1, so
    ''' element 0 is never drawn.
    ''' </summary>
    Dim buffer2(600000) As Integer
    ''' <summary>
    ''' Next free slot in buffer and buffer2; go resets both to 0, Button5 resets only idx.
    ''' </summary>
    Dim idx, idx2 As Integer
    ''' <summary>
    ''' Filled by go from the frame header; only entries 0-15 are used, since a pixel is a 4-bit
    ''' value.
    ''' </summary>
    Dim mycolors(16) As Color
    ''' <summary>
    ''' Set by SerialPort1_DataReceived when the end marker is complete, polled by Timer1_Tick,
    ''' cleared by go.
    ''' </summary>
    Dim do_it As Boolean
    ''' <summary>
    ''' Length of the current run of consecutive 42 bytes; kept across calls, so a marker split
    ''' between two reads still counts.
    ''' </summary>
    Dim marker As Integer
    Dim filecount As Integer
    Const baud_rate = 12000000   ' second port at 1-bit 12 Mbaud

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mys() As String
        Dim i As Integer
        Dim found As Boolean
        Dim sport As String

        ComboBox2.Items.Add("115200")
        ComboBox2.Items.Add("1000000")
        ComboBox2.Items.Add("1500000")
        ComboBox2.Items.Add("2000000")
        ComboBox2.Items.Add("3000000")
        ComboBox2.Items.Add("5000000")
        ComboBox2.Items.Add("8000000")
        ComboBox2.Items.Add("12000000")

        ' The saved baud is selected only if it equals a list entry; otherwise ComboBox2 stays
        ' empty and the check below leaves SerialPort1's baud as it was.
        For i = 0 To ComboBox2.Items.Count - 1
            If ComboBox2.Items(i) = My.Settings.last_baud Then
                ComboBox2.Text = ComboBox2.Items(i)
                Exit For
            End If
        Next

        mys = SerialPort.GetPortNames()
        found = False
        For Each sport In mys
            ComboBox1.Items.Add(sport)
            If sport = My.Settings.last_port Then found = True
        Next
        ' Falls back to the first port found when the saved one is absent; with no ports at all
        ' the box stays empty.
        If found Then
            ComboBox1.Text = My.Settings.last_port
        ElseIf ComboBox1.Items.Count > 0 Then
            ComboBox1.Text = ComboBox1.Items(0)

        End If


        If ComboBox2.Text <> "" Then
            ' The text is converted implicitly to the Integer baud rate.
            SerialPort1.BaudRate = ComboBox2.Text
        End If


        SerialPort1.DataBits = 8
        SerialPort1.StopBits = StopBits.Two
        SerialPort1.Parity = Parity.None
        ' Button6_Click overwrites this name with ComboBox1's text before each open.
        SerialPort1.PortName = "com6"
        ' A single-byte encoding yields one char per received byte, so the handlers can index the
        ' string per byte and advance the index by its length.
        SerialPort1.Encoding = System.Text.Encoding.GetEncoding("windows-1252")
        SerialPort1.ReadBufferSize = 300000

        ' creo che questa non servirà
        SerialPort2.BaudRate = baud_rate
        SerialPort2.DataBits = 8
        SerialPort2.StopBits = StopBits.One
        SerialPort2.Parity = Parity.None
        ' dual_CheckedChanged replaces this with the port numbered one above ComboBox1's.
        SerialPort2.PortName = "com11"
        SerialPort2.Encoding = System.Text.Encoding.GetEncoding("windows-1252")
        SerialPort2.ReadBufferSize = 300000

        Timer1.Interval = 50

        Me.Text = My.Application.Info.AssemblyName

    End Sub

    ''' <summary>
    ''' Under .NET this runs on a serial-port thread, not the UI thread; under Mono, which never
    ''' raises DataReceived, Timer1_Tick calls it. It only appends bytes at idx and raises do_it;
    ''' the drawing is left to the timer.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim myInStr2 As String
        Dim i, n2 As Integer

        myInStr2 = SerialPort1.ReadExisting
        n2 = Len(myInStr2)
        For i = 1 To n2
            ' Mid is 1-based, so char i goes to slot idx + i - 1; idx is advanced only after the
            ' whole chunk is stored.
            buffer(i - 1 + idx) = Asc(Mid(myInStr2, i, 1))

            ' control code
            If buffer(i - 1 + idx) = 42 Then
                marker += 1
                If marker = 16 Then do_it = True
            Else
                marker = 0
            End If

        Next i

        idx += Len(myInStr2)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        go()

    End Sub


    ''' <summary>
    ''' Draws the frame in buffer and buffer2 into bm in one of four layouts picked by full_size and
    ''' xga. pixstep is the loop step, xfill the pixels per drawn row, and yadd the bytes skipped
    ''' after each row.
    ''' </summary>
    Sub go()
        ' the "buffer" exists and contains data even AFTER the serial port is closed

        Dim x As Integer, y As Integer, pix As Integer, i1 As Integer
        Dim pixstep, yadd, xfill As Integer
        Dim ccount As Integer
        Dim cidx As Integer
        Dim sw As New Stopwatch


        ' Half size: only each byte's low nibble is drawn, 400 bytes make a 400-pixel row, and the
        ' next 400 bytes are skipped, so every other 400-byte row is dropped.
        pixstep = 2
        yadd = 400
        xfill = 400

        If full_size.Checked = True Then
            ' Full size: both nibbles are drawn, 400 bytes make an 800-pixel row, and rows follow
            ' with no gap.
            pixstep = 1
            yadd = 0
            xfill = 800
        End If

        If xga.Checked = True Then
            ' XGA half size: 512 bytes drawn one pixel each, then the next 512 skipped.
            pixstep = 2
            yadd = 512
            xfill = 512
            If full_size.Checked = True Then
                ' A row is 1024 pixels (512 bytes) but the picture is 800 wide: draw the first
                ' 400 bytes and skip the other 112.
                pixstep = 1
                yadd = 112
                xfill = 800
            End If
        End If

        sw.Reset()
        sw.Start()

        do_it = False
        ' Entry n takes red, green, blue from bytes 4n+3, 4n+2, 4n+1; byte 4n is not read.
        ' Example: entry 1 uses bytes 7, 6 and 5.
        For i1 = 0 To 15
            cidx = i1 * 4
            mycolors(i1) = Color.FromArgb(255, buffer(cidx + 3), buffer(cidx + 2), buffer(cidx + 1))
        Next

        ccount = 64
        ' i1 only bounds the loop: in half size it grows by two per pixel, matching one byte drawn
        ' and one skipped; the y = 600 check can end it sooner.
        For i1 = 1 To idx - 64 Step pixstep
            ' The low nibble is the left pixel; in full size the high nibble follows as the right
            ' one, and >> 4 gives 0-15 because elements hold byte values.
            pix = buffer(ccount) And 15
            bm.SetPixel(x, y, mycolors(pix))
            x += 1
            If full_size.Checked = True Then
                pix = buffer(ccount) >> 4
                bm.SetPixel(x, y, mycolors(pix))
                x += 1
            End If


            ' At a row's end ccount jumps yadd bytes, and the ccount += 1 below lands on the next
            ' row's first byte. XGA full size: bytes 64-463 form row 0, 464-575 are skipped, row 1
            ' starts at 576.
            If x = xfill Then
                x = 0
                y += 1
                ccount += yadd
                If y = 600 Then Exit For
            End If
            ccount += 1
        Next


        ' Port 2's data starts at byte 1, drawn from row 150, 192, 300 or 384 according to the
        ' mode, with the same layout and the same y = 600 cap.
        ccount = 1
        x = 0
        y = 150
        If xga.Checked = True Then
            y = 192
        End If
        If full_size.Checked = True And Not xga.Checked Then
            y = 300
        End If
        If full_size.Checked = True And xga.Checked Then
            y = 384
        End If
        ' idx2 bounds this loop as idx - 64 does above, with no header to subtract.
        For i1 = 1 To idx2 Step pixstep
            pix = buffer2(ccount) And 15
            bm.SetPixel(x, y, mycolors(pix))
            x += 1
            If full_size.Checked = True Then
                pix = buffer2(ccount) >> 4
                bm.SetPixel(x, y, mycolors(pix))
                x += 1
            End If


            If x = xfill Then
                x = 0
                y += 1
                ccount += yadd
                If y = 600 Then Exit For
            End If
            ccount += 1
        Next

        PictureBox1.Image = bm

        ' Resetting both indices makes the next frame land from element 0, where the palette is
        ' read; the flush below drops bytes already queued so they are not taken as its header.
        idx = 0
        idx2 = 0
        do_it = False
        filecount += 1
        sw.Stop()

        ' flush the input buffer
        If SerialPort1.BytesToRead > 0 Then SerialPort1.ReadExisting()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer polls the flag set by the receive handler, so go always runs on the UI thread.
        ' At 50 ms a finished frame waits at most about one tick.
        ' Mono never raises DataReceived, so there the timer hands the waiting bytes on.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            Try
                ' Each call takes what is waiting; looping repeats until nothing is left or the
                ' port closes.
                Do While SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0
                    SerialPort1_DataReceived(SerialPort1, Nothing)
                Loop
                Do While SerialPort2.IsOpen AndAlso SerialPort2.BytesToRead > 0
                    SerialPort2_DataReceived(SerialPort2, Nothing)
                Loop
            Catch ex As IOException
                ' An unplugged line: as under .NET, its data just stop until the port is closed.
            End Try
        End If
        If do_it = True Then
            go() ' disable if looking at the input buffer
        End If
        ' Shown on every tick, whether or not a frame was drawn.
        idx_val.Text = idx.ToString()
        mk_val.Text = marker.ToString

    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closes only SerialPort1; SerialPort2 and Button6's colour and text stay as they are.
        SerialPort1.Close()
    End Sub

    Private Sub full_size_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles full_size.CheckedChanged
        ' pulisce picturebox
        Dim GraphicsObj As Graphics = Graphics.FromImage(bm)
        GraphicsObj.Clear(Color.White) ' Clear the picturebox and set Background to White
        GraphicsObj.Dispose()


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Saves bm as JPEG under the chosen name; cancelling writes nothing.
        Dim result As DialogResult
        SaveFileDialog1.Filter = "JPEG Image file (*.jpg)|*.jpg"
        SaveFileDialog1.DefaultExt = "jpg"
        result = SaveFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.Cancel Then Exit Sub

        bm.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
        MessageBox.Show(SaveFileDialog1.FileName & " saved")

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Shows the bytes received since the last reset, then restarts filling at element 0
        ' without touching marker or idx2.
        MessageBox.Show(idx.ToString)
        idx = 0
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' open / close serial port 
        ' usato come start - stop


        If SerialPort1.IsOpen Then
            ' Closing ends both receive streams and unlocks the selectors for the next open.
            SerialPort1.Close()
            SerialPort2.Close()

            Button6.BackColor = Button1.BackColor
            Button6.Text = "Open port"
            ComboBox1.Enabled = True
            ComboBox2.Enabled = True
        Else
            ' Name and baud are read from the combo boxes only at open time; on failure the
            ' message is shown and the button is left unchanged.
            Try
                SerialPort1.PortName = ComboBox1.Text
                SerialPort1.BaudRate = ComboBox2.Text
                SerialPort1.Open()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try

            ' SerialPort2 opens under the name dual_CheckedChanged gave it.
            If dual.Checked Then
                Try
                    SerialPort2.Open()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try

            End If


            ' Settings are saved only after a successful open, so Form1_Load restores the last
            ' port and baud that opened.
            If SerialPort1.IsOpen Then
                Button6.BackColor = Color.Lime
                Button6.Text = "Close port"
                My.Settings.last_port = SerialPort1.PortName
                My.Settings.last_baud = ComboBox2.Text
                ComboBox1.Enabled = False
                ComboBox2.Enabled = False
            End If
        End If

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim GraphicsObj As Graphics = Graphics.FromImage(bm)
        GraphicsObj.Clear(Color.Blue)
        GraphicsObj.Dispose()
        PictureBox1.Image = bm
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' capture 
        ' Sends 1,000,000 "U" characters in one write while the port is open.
        If SerialPort1.IsOpen Then SerialPort1.Write(StrDup(1000000, "U"))

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' This and the buttons below each send a two-character string on SerialPort1 and do
        ' nothing while it is closed.
        If SerialPort1.IsOpen Then SerialPort1.Write("Rn") ' run

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("z+")
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("z-")

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("z0")
    End Sub

   
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("<f")
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("f>")
    End Sub

    Private Sub info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles info.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("i?")
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("c^")
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("cv")

    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("<p")
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("p>")
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("<P")
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("P>")
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        If SerialPort1.IsOpen Then SerialPort1.Write("p0")
    End Sub


    ''' <summary>
    ''' Works like SerialPort1's handler but into buffer2 at idx2 and with no marker scan, so port 2
    ''' never triggers a draw.
    ''' </summary>
    Private Sub SerialPort2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort2.DataReceived
        Dim myInStr2 As String
        Dim i, n2 As Integer

        myInStr2 = SerialPort2.ReadExisting
        n2 = Len(myInStr2)
        For i = 1 To n2
            buffer2(i - 1 + idx2) = Asc(Mid(myInStr2, i, 1))
        Next i

        idx2 += Len(myInStr2)
    End Sub


    ''' <summary>
    ''' Locks a blank bitmap the size of bm, copies its bytes out, sets bytes 1,2 then 4,5 and so on
    ''' to 100 while leaving every third byte from 0 alone, copies them back and draws the result at
    ''' (0, 150).
    ''' </summary>
    Private Sub LockUnlockBitsExample(ByVal e As PaintEventArgs)
        ' Create a new bitmap.

        Dim bmp As New Bitmap(bm.Width, bm.Height)

        ' Lock the bitmap's bits.  
        Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
        Dim bmpData As System.Drawing.Imaging.BitmapData = _
            bmp.LockBits(rect, System.Drawing.Imaging.ImageLockMode.ReadWrite, _
            bm.PixelFormat)

        ' Get the address of the first line.
        Dim ptr As IntPtr = bmpData.Scan0

        ' Declare an array to hold the bytes of the bitmap. 
        ' This code is specific to a bitmap with 24 bits per pixels. 
        Dim bytes As Int32 = Math.Abs(bmpData.Stride) * bmp.Height
        ' Stride times height covers every row with its padding; Math.Abs handles a negative
        ' stride.
        Dim rgbValues(bytes - 1) As Byte

        ' Copy the RGB values into the array.
        System.Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, bytes)

        Dim counter As Integer
        For counter = 2 To rgbValues.Length - 1 Step 3
            rgbValues(counter) = 100
            rgbValues(counter - 1) = 100
        Next counter

        ' Copy the RGB values back to the bitmap
        System.Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, bytes)

        ' Unlock the bits.
        bmp.UnlockBits(bmpData)

        ' Draw the modified image.
        e.Graphics.DrawImage(bmp, 0, 150)

    End Sub

    Private Sub dual_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dual.CheckedChanged
        Dim s As String
        Dim p As Integer

        ' Checking dual while port 1 is open is undone; setting checked to False raises this
        ' handler again, which takes the Else path and clears second_port.
        If SerialPort1.IsOpen And sender.checked Then
            sender.checked = False
        Else
            ' compute the second port for dual port
            s = ComboBox1.Text
            If s.StartsWith("COM") Then
                ' Takes up to two characters after COM and adds one: COM6 gives 7, COM12 gives 13.
                ' A name not starting with COM, or with no digits, leaves p at 0 and shows ???.
                s = Mid(s, 4, 2)
                p = Val(s)
                If p <> 0 Then p = p + 1
            End If
            If sender.checked Then
                ' Any nonzero p counts as True.
                If p Then
                    s = "COM" & p.ToString
                    second_port.Text = s
                    SerialPort2.PortName = s
                Else
                    second_port.Text = "???"
                End If
            Else
                second_port.Text = ""
            End If
        End If

    End Sub


    ''' <summary>
    ''' Copies bytes 2048-6143, 4096 in all, of a chosen file to a new file, each written as one
    ''' character by Print; the source must hold at least 6144 bytes.
    ''' </summary>
    Private Sub p1_font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles p1_font.Click
        Dim result As DialogResult
        Dim counter As Integer
        Dim myfile As Byte()

        OpenFileDialog1.Filter = "Dat file (*.dat)|*.dat"
        result = OpenFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.Cancel Then Exit Sub
        myfile = IO.File.ReadAllBytes(OpenFileDialog1.FileName)
        result = SaveFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.Cancel Then Exit Sub
        FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)

        For counter = 2048 To 6143
            Print(1, Chr(myfile(counter)))
        Next

        FileClose()
        MessageBox.Show("Done.")

    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint


    End Sub
End Class
