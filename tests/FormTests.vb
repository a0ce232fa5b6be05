' The jobs that need no serial port: the speed box at start, Clear and Save Image.
Public Class FormTests
    <Fact>
    Public Sub Start_lists_the_speeds_and_reselects_only_a_listed_saved_one()
        ' Start stores "1500000" as the saved speed before the form is built; it is one of the
        ' eight listed speeds, so the box shows it.
        Dim f = Ui.Start(baud:="1500000")
        Assert.Equal({"115200", "1000000", "1500000", "2000000", "3000000", "5000000", "8000000", "12000000"}, f.ComboBox2.Items.Cast(Of String)())
        Assert.Equal("1500000", f.ComboBox2.Text)
        f.Close()

        ' A saved speed outside the list, such as 9600, is not reselected: the box stays empty
        ' rather than holding the unlisted value.
        f = Ui.Start(baud:="9600")
        Assert.Equal("", f.ComboBox2.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Clear_turns_the_whole_picture_blue()
        Dim f = Ui.Start()
        f.Button7.PerformClick()
        Dim picture As Bitmap = f.PictureBox1.Image
        ' Stepping by seven ends at column 798 and row 595, so the bottom-right corner is checked
        ' on its own below.
        For x = 0 To 799 Step 7
            For y = 0 To 599 Step 7
                Assert.Equal(Color.Blue.ToArgb(), picture.GetPixel(x, y).ToArgb())
            Next
        Next
        Assert.Equal(Color.Blue.ToArgb(), picture.GetPixel(799, 599).ToArgb())
        f.Close()
    End Sub

    <Fact>
    Public Sub Save_image_writes_the_chosen_jpeg_and_cancel_writes_nothing()
        Dim f = Ui.Start()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".jpg")
        Dim message As String = Nothing
        ' Clearing first gives an 800 by 600 blue picture to save; JPEG is lossy, so the centre
        ' pixel is only checked for a strong blue.
        f.Button7.PerformClick()
        ' Both replies are armed before the click, since Button4 blocks in the modal file dialog;
        ' the path goes into the dialog's editable combo box, and the message box that follows is
        ' read and closed.
        Ui.Answer(Sub(d)
                      d.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                      Ui.Answer(Sub(box) message = Ui.Dismiss(box))
                      d.AcceptButton.PerformClick()
                  End Sub)
        f.Button4.PerformClick()
        Assert.Equal(file & " saved", message)
        Using saved = Image.FromFile(file)
            Assert.Equal(Imaging.ImageFormat.Jpeg, saved.RawFormat)
            Assert.Equal(New Size(800, 600), saved.Size)
            Assert.True(CType(saved, Bitmap).GetPixel(400, 300).B > 200)
        End Using
        IO.File.Delete(file)

        ' The file was deleted above, so its absence after Cancel shows that nothing was written.
        Ui.Answer(Sub(d)
                      d.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                      d.CancelButton.PerformClick()
                  End Sub)
        f.Button4.PerformClick()
        Assert.False(IO.File.Exists(file))
        f.Close()
    End Sub
End Class
