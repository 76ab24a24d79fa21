''' <summary>
''' Builds the attachment folder paths once, at type initialization, from
''' Class_SolretorGlobais.PathAnexosRoot. A backslash is added only when the root lacks one, so a
''' root of X:\Root yields X:\Root\TABELAS\ARTIGOS. Later changes to the root are not reflected.
''' TIPOS holds the attachment category names as string constants.
''' </summary>
Public Class Class_SolretorAnexos

#Region "Tabelas > CAMINHOS"
    Public Shared ReadOnly path_tabelas As String = Class_SolretorGlobais.PathAnexosRoot & If(Class_SolretorGlobais.PathAnexosRoot.EndsWith("\"), "", "\") & "TABELAS"

    Public Shared ReadOnly path_artigos As String = path_tabelas & "\ARTIGOS"
    Public Shared ReadOnly path_clientes As String = path_tabelas & "\CLIENTES"
    Public Shared ReadOnly path_fornecedores As String = path_tabelas & "\FORNECEDORES"

    Public Shared ReadOnly path_documentos As String = Class_SolretorGlobais.PathAnexosRoot & If(Class_SolretorGlobais.PathAnexosRoot.EndsWith("\"), "", "\") & "DOCUMENTOS"

    Public Shared ReadOnly path_enc_cli As String = path_documentos & "\ENCCLI"
    Public Shared ReadOnly path_enc_for As String = path_documentos & "\ENCFOR"
#End Region

    Structure TIPOS
        Public Const PDF As String = "PDF"
        Public Const _2D As String = "2D"
        Public Const _3D As String = "3D"
        Public Const OUTROS As String = "OUTROS"
    End Structure
End Class
