' Stand-in for the webcam behind frmcamera, a device that cannot be had here: it hands out plain
' frames, a coloured card with the time on it.

Namespace Webcam
    Public Class Camera
        Public Function Quadro() As Bitmap
            Dim imagem As New Bitmap(320, 240)
            Using g = Graphics.FromImage(imagem)
                g.Clear(Color.SteelBlue)
                g.DrawString(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), SystemFonts.DefaultFont, Brushes.White, 10, 10)
            End Using
            Return imagem
        End Function
    End Class
End Namespace
