''' <summary>
''' Shows the camera's picture; Capturar saves it as Foto\sisfoto_&lt;xx&gt;.jpg for the employee
''' code that FRelogio puts in xx.
''' </summary>
Public Class frmcamera
    Private ReadOnly camera As New Webcam.Camera

    Private Sub frmcamera_Load(sender As Object, e As EventArgs) Handles Me.Load
        pic_camera.Image = camera.Quadro()
        tmr_camera.Start()
    End Sub

    Private Sub tmr_camera_Tick(sender As Object, e As EventArgs) Handles tmr_camera.Tick
        pic_camera.Image = camera.Quadro()
    End Sub

    Private Sub frmcamera_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        tmr_camera.Stop()
    End Sub

    Private Sub cmd_capturar_Click(sender As Object, e As EventArgs) Handles cmd_capturar.Click
        Dim w_arquivo As String
        ' Image.Save does not go through Mono's MONO_IOMAP, so it gets the path with "/" (Windows
        ' takes it too).
        w_arquivo = f_arquivo_foto(xx)
        pic_camera.Image.Save(Replace(w_arquivo, "\", "/"), Imaging.ImageFormat.Jpeg)
        Me.Close()
    End Sub
End Class
