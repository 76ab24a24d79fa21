''' <summary>
''' The program's screens, as listed by their "Form" entry in the base dictionary.
''' </summary>
Public Class Class_SolretorFormulario

    ''' <summary>
    ''' One row per screen: "Form" is the screen's name (the key), "Formulário" its title in the
    ''' user's language.
    ''' </summary>
    Public Shared Function GetView() As DataTable
        Dim dtRes As New DataTable

        dtRes.Columns.Add("Form")
        dtRes.Columns.Add("Formulário")

        For Each solretor As Class_SolretorDicionario In Class_SolretorDicionario.GetForms().OrderBy(Function(f) f.nomeForm)
            dtRes.Rows.Add(solretor.nomeForm, Class_SolretorDicionario.UpdateText(solretor.nomeForm, "Form"))
        Next

        Return dtRes
    End Function

End Class
