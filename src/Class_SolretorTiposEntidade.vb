''' <summary>
''' Groups integer codes for entity kinds. Entidades holds two shared, reassignable fields, while
''' EntidadesFornecedoras holds four constants numbered 1 to 4.
''' </summary>
Public Class Class_SolretorTiposEntidade
    Public Structure Entidades
        Public Shared FORNECEDOR As Integer = 1
        Public Shared CLIENTE As Integer = 2
    End Structure

    Public Structure EntidadesFornecedoras
        Public Const FORNECEDOR As Integer = 1
        Public Const CLIENTE_FORNECEDOR As Integer = 2
        Public Const CLIENTE As Integer = 3
        Public Const PRODUCAO_INTERNA As Integer = 4
    End Structure
End Class
