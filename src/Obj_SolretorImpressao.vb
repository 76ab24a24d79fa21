''' <summary>
''' Nests Entrada, which keeps the FormEtiquetaEntrada given to its constructor and can blank that
''' form's seven LabelSolretor labels.
''' </summary>
Public Class Obj_SolretorImpressao

    Public Class Entrada
        Private FormularioEtiqueta As FormEtiquetaEntrada
        Public Sub New(form As FormEtiquetaEntrada)
            FormularioEtiqueta = form
        End Sub
        ''' <summary>
        ''' Sets each label's Text to an empty string; the form passed to New must not be Nothing,
        ''' or these assignments throw.
        ''' </summary>
        Public Sub Limpar()
            'limpa o General
            FormularioEtiqueta.LabelSolretorCodArtigo.Text = ""
            FormularioEtiqueta.LabelSolretorDataConf.Text = ""
            FormularioEtiqueta.LabelSolretorDescritivo.Text = ""
            FormularioEtiqueta.LabelSolretorEncomenda.Text = ""
            FormularioEtiqueta.LabelSolretorLote.Text = ""
            FormularioEtiqueta.LabelSolretorQtd.Text = ""
            FormularioEtiqueta.LabelSolretorRequezição.Text = ""
        End Sub
    End Class
End Class
