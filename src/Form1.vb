''' <summary>
''' Shows a random JPG from the top level of the user's Pictures folder, then sizes and centres the
''' form on the primary monitor to fit it. Load and each left click run SubImagenAleatorio and then
''' SubUbicarImagenMonitor, in that order, because placement reads the size the PictureBox took from
''' the new image. A double click lets the user pick a JPG to show instead. A right click asks
''' FormClosing to confirm before the form closes.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' The primary monitor's size is read once, when the form is created. All placement is measured
    ''' against it.
    ''' </summary>
    Private Ancho As Integer = Screen.PrimaryScreen.Bounds.Width
    Private Alto As Integer = Screen.PrimaryScreen.Bounds.Height

    Private Sub Form1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick, Me.DoubleClick
        Try
            With OpenFileDialog1
                .Title = "Imagen "
                ' Clearing the name makes an empty FileName after ShowDialog mean the user
                ' cancelled, since the dialog result is never checked.
                .FileName = ""
                .DefaultExt = "jpg"
                .Filter = "Archivo de imagen JPG|*.jpg"

                .ShowDialog()

                If .FileName <> "" Then
                    Dim ImagenAnterior = PictureBox1.Image
                    PictureBox1.Image = Image.FromFile(.FileName)
                    ' The old image is disposed only after the new one has loaded, so a failed
                    ' load leaves the current picture on screen.
                    If ImagenAnterior IsNot Nothing Then ImagenAnterior.Dispose()
                    ' The size of the new image, not that of a stretched one, decides its placement.
                    PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
                    SubUbicarImagenMonitor()
                End If
            End With ' OpenFileDialog1
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'Form1_DoubleClick

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Answering No cancels every close, including the right-click Close.
        If MessageBox.Show("Desea salir de fotografías?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        End If
    End Sub 'Form1_FormClosing

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Height = 200
            Me.Width = 200
            ' The image is loaded before placement, because AutoSize must first give the
            ' PictureBox its new size.
            SubImagenAleatorio()
            SubUbicarImagenMonitor()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub ' Form1_Load

    Private Sub Form1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        Try
            If e.Button = MouseButtons.Left Then
                SubImagenAleatorio()
                SubUbicarImagenMonitor()
            ElseIf e.Button = MouseButtons.Right Then
                Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub ' Form1_MouseClick

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Try
            ' This repeats the form's click handling, because clicks on the picture do not reach
            ' the form underneath.
            If e.Button = MouseButtons.Left Then
                SubImagenAleatorio()
                SubUbicarImagenMonitor()
            ElseIf e.Button = MouseButtons.Right Then
                Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SubImagenAleatorio()
        Try
            Dim ArchivosFotografias = My.Computer.FileSystem.GetFiles(My.Computer.FileSystem.SpecialDirectories.MyPictures, FileIO.SearchOption.SearchTopLevelOnly, "*.jpg", "*.JPG")
            ' The seed is the current millisecond, from 0 to 999.
            Randomize(Date.Now.Millisecond)
            ' Resetting the form to 200x200 sets what the stretch branch of SubUbicarImagenMonitor
            ' falls back to: a 150x150 picture.
            Me.Height = 200
            Me.Width = 200
            PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
            ' The picture is hidden while it loads and is shown again in both the success path and
            ' the Catch.
            PictureBox1.Visible = False
            ' Rnd() is in [0,1), so the index runs from 0 to Count-1. With 250 files and Rnd 0.5
            ' it is 125. A folder with no JPG or a JPG that is not an image throws here and is
            ' reported by the Catch, which shows the previous picture again.
            Dim ImagenAnterior = PictureBox1.Image
            PictureBox1.Image = Image.FromFile(ArchivosFotografias.ElementAt(CInt(Int(Rnd() * ArchivosFotografias.Count))))
            If ImagenAnterior IsNot Nothing Then ImagenAnterior.Dispose()
            PictureBox1.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            PictureBox1.Visible = True
        End Try
    End Sub ' SubImagenAleatorio

    Private Sub SubUbicarImagenMonitor()
        Try
            ' Both sides are always evaluated, and the picture must be strictly smaller than the
            ' screen in both directions. For example, on a 1920x1080 screen an 800x600 picture
            ' gives a form of 800x600 with Left 560 and Top 240.
            If Alto > PictureBox1.Height And Ancho > PictureBox1.Width Then
                PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
                Me.Height = PictureBox1.Height
                Me.Width = PictureBox1.Width
                Me.Left = (Ancho - Me.Width) / 2
                Me.Top = (Alto - Me.Height) / 2
            Else
                ' For a picture that is too large, such as 3000x2000, it is stretched into the
                ' form less 50 pixels. From 200x200 that is 150x150, with Left (1920-200)/2 = 860
                ' and Top 440*0.8 = 352.
                PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                PictureBox1.Height = Me.Height - 50
                PictureBox1.Width = Me.Width - 50
                Me.Left = (Ancho - Me.Width) / 2
                Me.Top = ((Alto - Me.Height) / 2) * 0.8
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub 'SubUbicarImagenMonitor
End Class
