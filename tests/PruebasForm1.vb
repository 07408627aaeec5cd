Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports WindowsApplication1
Imports Xunit

Public Class PruebasForm1

    ' Crea una carpeta temporal con un JPG por tamaño y apunta a ella la carpeta Imágenes.
    Private Shared Function CarpetaImagenes(ByVal ParamArray Tamaños() As Size) As String
        Dim Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Carpeta)
        For Each Tamaño As Size In Tamaños
            Using Imagen As New Bitmap(Tamaño.Width, Tamaño.Height)
                Imagen.Save(Path.Combine(Carpeta, Tamaño.Width & "x" & Tamaño.Height & ".jpg"), ImageFormat.Jpeg)
            End Using
        Next
        Environment.SetEnvironmentVariable("XDG_PICTURES_DIR", Carpeta)
        Return Carpeta
    End Function 'CarpetaImagenes

    ' Al primer tic del reloj, ya dentro del bucle de la ventana o del diálogo modal, actúa sobre
    ' la última ventana abierta. Devuelve el reloj, que se desecha si no se abre ninguna.
    Private Shared Function AlAbrirse(ByVal Accion As Action(Of Form)) As Timer
        Dim Reloj As New Timer With {.Interval = 200}
        AddHandler Reloj.Tick, Sub()
                                   Reloj.Dispose()
                                   Accion(Application.OpenForms(Application.OpenForms.Count - 1))
                               End Sub
        Reloj.Start()
        Return Reloj
    End Function 'AlAbrirse

    ' Levanta un evento de la ventana o de un control por su método protegido On...
    Private Shared Sub Levantar(ByVal Control As Control, ByVal Metodo As String, ByVal Argumentos As EventArgs)
        GetType(Control).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Control, New Object() {Argumentos})
    End Sub 'Levantar

    Private Shared Sub Clic(ByVal Control As Control, ByVal Boton As MouseButtons)
        Levantar(Control, "OnMouseClick", New MouseEventArgs(Boton, 1, 0, 0, 0))
    End Sub 'Clic

    ' Pulsa el botón del diálogo que lleva ese texto (sin el & del atajo).
    Private Shared Sub Pulsar(ByVal Dialogo As Form, ByVal Texto As String)
        Dialogo.Controls.OfType(Of Button)().First(Function(Boton) Boton.Text.Replace("&", "") = Texto).PerformClick()
    End Sub 'Pulsar

    ' El texto de un MessageBox de Mono, que lo guarda en un campo privado.
    Private Shared Function Mensaje(ByVal Dialogo As Form) As String
        Return CStr(Dialogo.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Dialogo))
    End Function 'Mensaje

    ' La imagen se ve a su tamaño en una ventana de ese tamaño, centrada en la pantalla.
    Private Shared Sub ComprobarCentrada(ByVal Imagen As Image, ByVal Ventana As Rectangle, ByVal Tamaño As Size)
        Dim Pantalla As Rectangle = Screen.PrimaryScreen.Bounds
        Assert.Equal(Tamaño, Imagen.Size)
        Assert.Equal(New Rectangle(CInt((Pantalla.Width - Tamaño.Width) / 2), CInt((Pantalla.Height - Tamaño.Height) / 2), Tamaño.Width, Tamaño.Height), Ventana)
    End Sub 'ComprobarCentrada

    <Fact>
    Public Sub AlArrancarMuestraUnaImagenCentrada()
        CarpetaImagenes(New Size(300, 200))
        Dim Imagen As Image = Nothing, Ventana As Rectangle
        AlAbrirse(Sub(Vista)
                      Imagen = DirectCast(Vista, Form1).PictureBox1.Image
                      Ventana = Vista.Bounds
                      Vista.Dispose()
                  End Sub)
        WindowsApplication1.My.MyApplication.Main(New String() {})
        ComprobarCentrada(Imagen, Ventana, New Size(300, 200))
    End Sub 'AlArrancarMuestraUnaImagenCentrada

    <Fact>
    Public Sub ClicIzquierdoMuestraOtraImagenAleatoria()
        CarpetaImagenes(New Size(300, 200))
        Using Vista As New Form1
            Vista.Show()
            CarpetaImagenes(New Size(240, 160))
            Clic(Vista.PictureBox1, MouseButtons.Left)
            ComprobarCentrada(Vista.PictureBox1.Image, Vista.Bounds, New Size(240, 160))
            ' Los archivos que no son imágenes, como los .xmp que acompañan a las fotos, no se eligen.
            Dim Carpeta As String = CarpetaImagenes(New Size(320, 180))
            For Numero As Integer = 1 To 50
                File.WriteAllText(Path.Combine(Carpeta, Numero & ".xmp"), "<x:xmpmeta/>")
            Next
            Dim Reloj As Timer = AlAbrirse(Sub(Dialogo) Pulsar(Dialogo, "OK"))
            Clic(Vista, MouseButtons.Left)
            Reloj.Dispose()
            ComprobarCentrada(Vista.PictureBox1.Image, Vista.Bounds, New Size(320, 180))
        End Using
    End Sub 'ClicIzquierdoMuestraOtraImagenAleatoria

    <Fact>
    Public Sub DobleClicAbreElJPGElegidoYCanceladoNoCambiaNada()
        ' Tras una imagen estirada, la elegida, tan ancha como la pantalla, también se estira.
        Dim Ancho As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim Elegida As String = Path.Combine(CarpetaImagenes(New Size(Ancho, 120)), Ancho & "x120.jpg")
        CarpetaImagenes(New Size(Ancho, 100))
        Using Vista As New Form1
            Vista.Show()
            Dim Titulo As String = Nothing
            AlAbrirse(Sub(Dialogo)
                          Titulo = Dialogo.Text
                          Dialogo.Controls.OfType(Of ComboBox)().First(Function(Lista) Lista.DropDownStyle = ComboBoxStyle.DropDown AndAlso Lista.GetType() Is GetType(ComboBox)).Text = Elegida
                          Pulsar(Dialogo, "Open")
                      End Sub)
            Levantar(Vista, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal("Imagen ", Titulo)
            Assert.Equal("Archivo de imagen JPG|*.jpg", Vista.OpenFileDialog1.Filter)
            Assert.Equal(New Size(Ancho, 120), Vista.PictureBox1.Image.Size)
            Assert.Equal(New Size(200, 200), Vista.Size)

            Dim Anterior As Image = Vista.PictureBox1.Image
            AlAbrirse(Sub(Dialogo) Pulsar(Dialogo, "Cancel"))
            Levantar(Vista.PictureBox1, "OnDoubleClick", EventArgs.Empty)
            Assert.Same(Anterior, Vista.PictureBox1.Image)
        End Using
    End Sub 'DobleClicAbreElJPGElegidoYCanceladoNoCambiaNada

    <Fact>
    Public Sub ClicDerechoCierraSoloSiSeContestaSi()
        CarpetaImagenes(New Size(300, 200))
        Dim Vista As New Form1
        Vista.Show()
        Dim Pregunta As String = Nothing
        AlAbrirse(Sub(Dialogo)
                      Pregunta = Mensaje(Dialogo)
                      Pulsar(Dialogo, "No")
                  End Sub)
        Clic(Vista, MouseButtons.Right)
        Assert.Equal("Desea salir de fotografías?", Pregunta)
        Assert.False(Vista.IsDisposed)
        AlAbrirse(Sub(Dialogo) Pulsar(Dialogo, "Yes"))
        Clic(Vista.PictureBox1, MouseButtons.Right)
        Assert.True(Vista.IsDisposed)
    End Sub 'ClicDerechoCierraSoloSiSeContestaSi

    <Fact>
    Public Sub ImagenTanAnchaOTanAltaComoLaPantallaSeEstira()
        Dim Pantalla As Rectangle = Screen.PrimaryScreen.Bounds
        CarpetaImagenes(New Size(300, 200))
        Using Vista As New Form1
            Vista.Show()
            ' Tras la carga Mono vuelve a centrar la ventana (StartPosition CenterScreen): la
            ' ubicación propia de SubUbicarImagenMonitor se ve tras un clic.
            For Each Tamaño As Size In {New Size(Pantalla.Width, 100), New Size(100, Pantalla.Height)}
                CarpetaImagenes(Tamaño)
                Clic(Vista, MouseButtons.Left)
                Assert.Equal(PictureBoxSizeMode.StretchImage, Vista.PictureBox1.SizeMode)
                Assert.Equal(New Size(150, 150), Vista.PictureBox1.Size)
                Assert.Equal(New Rectangle(CInt((Pantalla.Width - 200) / 2), CInt(((Pantalla.Height - 200) / 2) * 0.8), 200, 200), Vista.Bounds)
            Next
        End Using
    End Sub 'ImagenTanAnchaOTanAltaComoLaPantallaSeEstira

    <Fact>
    Public Sub UnErrorSeInformaConSuTextoYLaVentanaSigueAbierta()
        Dim Mensajes As New List(Of String)
        Dim Aceptar As Action(Of Form) = Sub(Dialogo)
                                             Mensajes.Add(Mensaje(Dialogo))
                                             Pulsar(Dialogo, "OK")
                                         End Sub
        CarpetaImagenes()
        AlAbrirse(Aceptar)
        Using Vista As New Form1
            Vista.Show()
            Dim Rota As String = Path.Combine(CarpetaImagenes(), "rota.jpg")
            File.WriteAllText(Rota, "no es una imagen")
            AlAbrirse(Aceptar)
            Clic(Vista, MouseButtons.Left)
            Assert.True(Vista.Visible)
            Assert.Equal({Assert.Throws(Of ArgumentOutOfRangeException)(Function() New List(Of String)().ElementAt(0)).Message,
                          Assert.ThrowsAny(Of Exception)(Function() Image.FromFile(Rota)).Message}, Mensajes)
        End Using
    End Sub 'UnErrorSeInformaConSuTextoYLaVentanaSigueAbierta
End Class
