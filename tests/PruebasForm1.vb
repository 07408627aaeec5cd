Imports System.Drawing.Imaging
Imports System.IO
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
    ' la última ventana abierta.
    Private Shared Sub AlAbrirse(ByVal Accion As Action(Of Form))
        Dim Reloj As New Timer With {.Interval = 200}
        AddHandler Reloj.Tick, Sub()
                                   Reloj.Dispose()
                                   Accion(Application.OpenForms(Application.OpenForms.Count - 1))
                               End Sub
        Reloj.Start()
    End Sub 'AlAbrirse

    <Fact>
    Public Sub AlArrancarMuestraUnaImagenCentrada()
        Dim Carpeta As String = CarpetaImagenes(New Size(300, 200))
        Dim Imagen As Size, Ventana As Rectangle
        AlAbrirse(Sub(Vista)
                      Imagen = DirectCast(Vista, Form1).PictureBox1.Image.Size
                      Ventana = Vista.Bounds
                      Vista.Dispose()
                  End Sub)
        WindowsApplication1.My.MyApplication.Main(New String() {})

        Dim Pantalla As Rectangle = Screen.PrimaryScreen.Bounds
        Assert.Equal(New Size(300, 200), Imagen)
        Assert.Equal(New Rectangle(CInt((Pantalla.Width - 300) / 2), CInt((Pantalla.Height - 200) / 2), 300, 200), Ventana)
    End Sub 'AlArrancarMuestraUnaImagenCentrada
End Class
