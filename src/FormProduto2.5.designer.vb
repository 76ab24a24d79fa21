Partial Class FormProduto2
    Inherits System.Windows.Forms.Form

End Class
