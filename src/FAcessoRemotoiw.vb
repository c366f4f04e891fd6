''' <summary>
''' Remote access window: Module1 reads the remote ID typed or chosen in cbo_id_remoto.
''' </summary>
Public Class FAcessoRemotoiw

End Class
