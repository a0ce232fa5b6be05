' Frames from the board: drawn from the palette at the right places once 16 '*' end them.
Public Class FrameTests
    ' A small frame: palette entry 1 is colour a, entry 2 colour b, then one full-size row
    ' whose first byte holds index 1 (low nibble, first pixel) and index 2 (second pixel).
    Shared Function Frame(ByVal a As Color, ByVal b As Color, ByVal marker As String) As Byte()
        Dim bytes(64 + 400 - 1) As Byte
        bytes(5) = a.B : bytes(6) = a.G : bytes(7) = a.R
        bytes(9) = b.B : bytes(10) = b.G : bytes(11) = b.R
        bytes(64) = &H21
        Return bytes.Concat(Text.Encoding.ASCII.GetBytes(marker)).ToArray()
    End Function

    Shared Function Shows(ByVal f As P2_LA.Form1, ByVal x As Integer, ByVal c As Color) As Boolean
        Return f.PictureBox1.Image IsNot Nothing AndAlso CType(f.PictureBox1.Image, Bitmap).GetPixel(x, 0).ToArgb() = c.ToArgb()
    End Function

    <Fact>
    Public Sub A_frame_is_drawn_in_its_colours_and_the_next_command_draws_the_next_frame()
        Using line As New Line()
            Dim f = Ui.Start(port:=line.Name, baud:="115200")
            f.Button6.PerformClick()
            Dim a = Color.FromArgb(200, 10, 150), b = Color.FromArgb(20, 250, 130)
            line.Far.Write(Frame(a, b, New String("*"c, 16)), 0, 480)
            Ui.Pump(3000, Function() Shows(f, 0, a))
            Assert.True(Shows(f, 0, a) And Shows(f, 1, b))
            Assert.True(Shows(f, 2, Color.Black))

            f.Button10.PerformClick()
            Assert.Equal("z+", line.Received(2))
            line.Far.Write(Frame(b, a, New String("*"c, 16)), 0, 480)
            Ui.Pump(3000, Function() Shows(f, 0, b))
            Assert.True(Shows(f, 0, b) And Shows(f, 1, a))

            ' XGA rows are 1024 pixels wide: the picture shows the first 800 of each.
            f.xga.Checked = True
            line.Far.Write(Frame(a, b, New String("*"c, 16)), 0, 480)
            Ui.Pump(3000, Function() Shows(f, 0, a))
            Assert.True(Shows(f, 0, a) And Shows(f, 1, b))
            f.Button6.PerformClick()
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Fewer_than_16_marks_draw_nothing_and_16_in_a_row_draw()
        Using line As New Line()
            Dim f = Ui.Start(port:=line.Name, baud:="115200")
            f.Button6.PerformClick()
            Dim a = Color.FromArgb(200, 10, 150)
            line.Far.Write(Frame(a, a, New String("*"c, 15) & "x"), 0, 480)
            Ui.Pump(500)
            Assert.Null(f.PictureBox1.Image)

            line.Far.Write(New String("*"c, 16))
            Ui.Pump(3000, Function() Shows(f, 0, a))
            Assert.True(Shows(f, 0, a))
            f.Button6.PerformClick()
            f.Close()
        End Using
    End Sub
End Class
