Namespace EditTri
Partial Class FrmEditTri
    Inherits System.Windows.Forms.Form

End Class
End Namespace
