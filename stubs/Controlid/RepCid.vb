Namespace Controlid
    Public Class RepCid
    End Class
End Namespace
