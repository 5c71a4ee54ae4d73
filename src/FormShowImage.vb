''' <summary>
''' Shows one image file, named by the shared StringaNomeFile inside the PathFilesInInput folder,
''' stretched over a picture box sized to the whole form when it loads. A click on either the form
''' or the picture closes it, and closing clears CtrlPress and disposes the loaded image.
''' </summary>
Friend Class FormShowImage
    Private Sub FormShowImage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PictureBox1.Left = 0
        PictureBox1.Top = 0
        PictureBox1.Width = Width
        PictureBox1.Height = Height
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        Call CaricaImmagineFormShowImage()
    End Sub

    Private Sub CaricaImmagineFormShowImage()
        Text = "Image:  " & StringaNomeFile
        ' Image.FromFile keeps the file locked until the image is disposed in the Closed handler.
        PictureBox1.Image = Image.FromFile(System.IO.Path.GetFullPath(PathFilesInInput & "\" & StringaNomeFile))
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub FormShowImage_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        Me.Close()
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Me.Close()
    End Sub

    Private Sub FormShowImage_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        CtrlPress = False
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
    End Sub
End Class
