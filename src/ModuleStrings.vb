''' <summary>
''' Keeps the user-facing Portuguese message texts as public constants, so forms can show the same
''' wording for permission, selection, validation and confirmation messages.
''' </summary>
Public Module ModuleStrings
    Public Const SemPermissaoCriar As String = "Sem permissão para criar"
    Public Const SemPermissaoEliminar As String = "Sem permissão para eliminar"
    Public Const SemPermissaoEditar As String = "Sem permissão para editar"
    Public Const SelecioneLinha As String = "Selecione uma linha"
    Public Const NaoFoiPossivelDeterminarID As String = "Não foi possível determinar o ID"
    Public Const ItemJaEliminado As String = "O item já se encontra eliminado"
    Public Const CodigoNaoValido As String = "Código não válido"
    Public Const DescricaoNaoValida As String = "Descrição não válida"
    Public Const ChavePrimariaRepetida As String = "Já existe um item com a mesma chave primária"
    Public Const ArtigoNaoValido As String = "Artigo não válido"
    Public Const NumeroNaoValido As String = "Número não válido"
    Public Const TotalCavNaoValido As String = "Nº de total de cavidades não válido"
    Public Const UtilizCavNaoValido As String = "Nº de cavidades utilizadas não válido"
    Public Const PantoneNaoValido As String = "Pantone não válido"
    ''' <summary>
    ''' The token [CODIGO] stays literal in this text, for the caller to replace with the item's
    ''' code before asking.
    ''' </summary>
    Public Const QuestEliminarPosicao As String = "Deseja eliminar o item com o código [CODIGO]?"
    ''' <summary>
    ''' Likewise, [ID] is left in the text for the caller to replace with the line's ID.
    ''' </summary>
    Public Const QuestAlterarLinha As String = "Deseja alterar a linha com o ID [ID]?"
    Public Const ErroObterDadosLinha As String = "Não foi possível obter os dados da linha selecionada"
End Module
