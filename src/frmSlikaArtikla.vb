' Shows an article image chosen from disk and shares its path with the rest of the program through
' preslSlikaArtiklaPath, which is read on load and written back on close. Loading or browsing
' checks that the file exists, then grows the form to 666 pixels to reveal the picture, or shrinks
' it to 99 pixels when there is no file. PictureBox1 either stretches the image or shows it at
' natural size. When CheckBox1 is checked, FitPictureToBox draws a proportionally scaled copy into
' PictureBox2 and shows that box instead.
Imports System.Data.SqlClient
Imports System.Math
Imports DataAccessLayer

Public Class frmSlikaArtikla


    Private Sub frmSlikaArtikla_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The label's text is stored as the shared path, so after btnBrisi the stored path becomes
        ' "-".
        preslSlikaArtiklaPath = lblDir.Text
    End Sub

    Private Sub frmSlikaArtikla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The / operator yields a Double, which VB rounds when assigning it to Left.
            Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            Me.Top = 60

            lblDir.Text = preslSlikaArtiklaPath
            If System.IO.File.Exists(lblDir.Text) Then
                PictureBox1.ImageLocation = lblDir.Text

                ' The image is loaded a second time only to read its size, then disposed so the
                ' file is not left locked; ImageLocation loads its own copy.
                Dim img As Image = Image.FromFile(lblDir.Text)
                Dim height As Integer = img.Height
                ' Stretch if either side reaches the box size. For example, in an 800x600 box a
                ' 1200x300 image is stretched, while a 400x300 one is shown unscaled at the top
                ' left.
                If img.Height >= PictureBox1.Height Or img.Width >= PictureBox1.Width Then
                    PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                Else
                    PictureBox1.SizeMode = PictureBoxSizeMode.Normal
                End If
                img.Dispose()
                Me.Height = 666
                btnOtvori.Visible = False
                PictureBox2.Visible = False
            Else
                Me.Height = 99
                btnOtvori.Visible = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDir.Click
        Try
            OpenFileDialog1.FileName = PohranaFajl
            OpenFileDialog1.DefaultExt = "jpg"
            OpenFileDialog1.Filter = "Image files (*.BMP, *.JPG, *.GIF)|*.bmp;*.jpg;*.gif"
            OpenFileDialog1.InitialDirectory = "c:\"

            Dim dir = OpenFileDialog1.ShowDialog()

            ' 1 is DialogResult.OK, so cancelling the dialog stops here and keeps the current
            ' picture.
            If dir <> 1 Then
                MsgBox("Onda ništa ...")
                Exit Sub
            End If

            dir = OpenFileDialog1.FileName
            lblDir.Text = dir

            If System.IO.File.Exists(lblDir.Text) Then
                PictureBox1.ImageLocation = lblDir.Text
                Me.Height = 666
                Dim img As Image = Image.FromFile(lblDir.Text)
                Dim height As Integer = img.Height


                If img.Height >= PictureBox1.Height Or img.Width >= PictureBox1.Width Then
                    PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                Else
                    PictureBox1.SizeMode = PictureBoxSizeMode.Normal
                End If
                img.Dispose()
                ' With fit mode on, a newly chosen file is rescaled into PictureBox2 right away.
                If CheckBox1.Checked Then
                    FitPictureToBox(PictureBox1, PictureBox2)
                End If

            Else
                Me.Height = 99
            End If
            btnOtvori.Visible = False


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        PictureBox1.ImageLocation = lblDir.Text
    End Sub

    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Me.Height = 99
        lblDir.Text = "-"
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()


    End Sub

    Private Sub FitPictureToBox(ByVal pic_src As PictureBox, ByVal pic_dst As PictureBox)
        ' The source is reread from the path in lblDir, and the target size comes from PictureBox1
        ' itself.
        Dim src_bm As Image = Image.FromFile(lblDir.Text)
        ' Get the image's aspect ratio.
        Dim ratio = src_bm.Height / src_bm.Width

        ' Calculate the scaled image dimensions.
        Dim dest As Size
        dest.Width = Me.PictureBox1.Width
        dest.Height = dest.Width * ratio
        ' For an 800x600 box and a 1000x1000 image, the ratio is 1 and dest is 800x800. That is
        ' too tall, so the ratio becomes 0.75 and dest becomes 600x600.
        If dest.Height > Me.PictureBox1.Height Then
            ratio = Me.PictureBox1.Height / dest.Height
            dest.Width = dest.Width * ratio
            dest.Height = dest.Height * ratio
        End If

        ' Resize the image.
        If (dest.Width > 0) And (dest.Height > 0) Then
            Dim old_bm As Image = Me.PictureBox2.Image
            Me.PictureBox2.Image = New Bitmap(src_bm, dest)
            ' The previous scaled bitmap is freed only after the new one is assigned, so the box
            ' never holds a disposed image.
            If old_bm IsNot Nothing Then old_bm.Dispose()
        End If
        src_bm.Dispose()
        PictureBox1.Visible = False
        PictureBox2.Visible = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FitPictureToBox(PictureBox1, PictureBox2)
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click

        ' On Click, Checked already holds the toggled state.
        If CheckBox1.Checked Then
            FitPictureToBox(PictureBox1, PictureBox2)
        Else
            PictureBox1.Visible = True
            PictureBox2.Visible = False
        End If

    End Sub


End Class
