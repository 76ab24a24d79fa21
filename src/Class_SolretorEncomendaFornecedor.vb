' Loads, saves and annuls supplier orders: a header row in Mov_EncomendasFornecedor_Cab, its lines
' in Mov_EncomendasFornecedor_Lin and each line's detail rows in
' Mov_EncomendasFornecedor_Lin_Detalhes, plus list and navigation queries. The outer class's Grava
' validates and writes the header, reloads it with GetData, then saves each nested Linha, whose
' own Grava replaces its Detalhe rows. Header and lines share the header's strHash, which is
' copied into each line's HashCab, and states go to Mov_EncomendasFornecedor_Estados under the
' same hash. Saves are refused when the updateStamp cached by GetData no longer matches the stored
' one, and each step uses its own connection with no transaction.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Windows.Forms

''' <summary>
''' Header of one supplier order. Its properties mirror the columns of Mov_EncomendasFornecedor_Cab
''' and are filled by GetData, and Linhas holds the lines that Grava writes after the header. A
''' caller loads an existing order through GetDados or by setting Numero_Str, edits the properties,
''' calls Grava or elimina, then reads message and afected_rows for the outcome.
''' </summary>
Public Class Class_SolretorEncomendaFornecedor

#Region "Variaveis Publicas"

    '[ID]
    Public Property Id As Integer = 0

    '[Código Empresa]
    Public Property CodEmp As String = String.Empty

    '[Tipo Documento]
    Public Property TipoDoc As String = String.Empty

    '[Ano]
    Public Property Ano As String = String.Empty

    '[Nr]
    Public Property Numero_Int As Integer = 0

    '[Número Documento]
    Public Property Numero_Str As String = String.Empty

    '[Número Documento Externo]
    Public Property NumExterno As String = String.Empty

    '[Hash]
    Public Property Hash As String = String.Empty

    '[Data Documento]
    Public Property Data As Date

    '[Estado]
    Public Property Estado As Integer? = Nothing

    '[Observação Estado]
    Public Property ObsEstado As String = String.Empty

    '[Cód. Fornecedor]
    Public Property CodFornecedor As String = String.Empty

    '[Nome Fornecedor]
    Public Property NomeFornecedor As String = String.Empty

    '[Proposta Fornecedor]
    Public Property PropostaFornecedor As String = String.Empty

    '[Data Entrega Prevista]
    Public Property DataEntPrevista As Date? = Nothing

    '[Cód Moeda]
    Public Property CodMoeda As String = String.Empty

    '[Nome Moeda]
    Public Property NomeMoeda As String = String.Empty

    '[Cambio]
    Public Property Cambio As Decimal = Nothing

    '[Contrato]
    Public Property Contrato As Integer = 0

    '[Dias Pagamento]
    Public Property DiasPagamento As Integer = Nothing

    '[Condição Pagamento]
    Public Property CondPagamento As String = String.Empty

    '[Meio Pagamento]
    Public Property MeioPagamento As String = String.Empty

    '[Pedido Cotação]
    Public Property PedidoCotacao As String = String.Empty

    '[Observações]
    Public Property Observacoes As String = String.Empty

    '[Satisfeita]
    Public Property Satisfeita As Boolean = False

    '[Data Satisfeita]
    Public Property DataSatisfeita As Date? = Nothing

    '[User Satisfeita]
    Public Property UserSatisfeita As String = String.Empty

    '[Total]
    Public Property Total As Decimal = Nothing

    '[TimeStamp]
    Public Property TimeStamp() As Byte() = Nothing

    '[Detalhes]
    Public Property Linhas As New List(Of Class_SolretorEncomendaFornecedor.Linha)

    '{CONTROLO}
    '[Data Registo]
    Public Property DataRegisto() As Date

    '[User Registo]
    Public Property UserRegisto() As String = String.Empty

    '[Data Alteração]
    Public Property DataAlteracao() As Date? = Nothing

    '[User Alteração]
    Public Property UserAlteracao() As String = String.Empty

    '[Eliminado]
    Public Property Eliminado As Boolean = False

    '[Data Eliminado]
    Public Property DataEliminado As Date? = Nothing

    '[User Eliminado]
    Public Property UserEliminado As String = String.Empty


    ''' <summary>
    ''' message holds the text of the last failure, or the success text after an annul. afected_rows
    ''' takes the count returned by the last ExecuteNonQuery and is reset to 0 at the start of Grava
    ''' and elimina. GetData changes neither of them.
    ''' </summary>
    Public Property message As String = String.Empty
    Public Property afected_rows As Integer = 0

#End Region

    '############################################### GRAVAR - COMUM ######################################

#Region "Gravar"

    ''' <summary>
    ''' Chooses between insert and update by asking whether a header with this strNumero already
    ''' exists. Only Numero_Str is used for this, not the company, type, year and number fields.
    ''' </summary>
    Private Function IsNew() As Boolean

        ' TRUE - Novo
        ' FALSE - já existe

        Dim result As Boolean = True
        ' Same pattern throughout the class: each call gets a fresh connection from
        ' Class_SolretorGlobais.conexao and closes it in Finally. Every query therefore runs on
        ' its own, and no transaction spans several calls.
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            ' The CASE returns the inverse of existence, so the bit already means "is new". An
            ' existing row yields 0, which means update. No matching row yields 1, which means
            ' insert.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_EncomendasFornecedor_Cab WHERE strNumero = @Numero) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = _Numero_Str
            result = CBool(cmd.ExecuteScalar)
        Catch ex As Exception
            ' A failed query reports the header as existing, so Grava takes the update path rather
            ' than inserting.
            result = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Reads the stored registration date by the four-part key (company, type, year, number) rather
    ''' than by strNumero. There is no Catch, so a connection or conversion failure reaches the
    ''' caller.
    ''' </summary>
    Private Shared Function GetDataRegisto(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero As Integer) As Date

        Dim result As Date
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT dtmDataRegisto FROM Mov_EncomendasFornecedor_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.NVarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
            ' ano is converted with CInt before binding, so it must hold digits only. Text such as
            ' an empty string throws InvalidCastException here, and that exception propagates out
            ' of the method.
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = CInt(ano)
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = numero
            result = CDate(cmd.ExecuteScalar)
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Saves the header and then every line, in a fixed order. Validation, including the stale-data
    ''' check, runs first. Then the header is written, and GetData reloads it so _Hash, _Id and
    ''' _TimeStamp reflect the stored row. Only then are the lines written with that hash. Returns
    ''' False when validation, the header write or any line fails; lines saved before a failing one
    ''' stay saved.
    ''' </summary>
    Public Function Grava() As Boolean

        Dim result As Boolean = False

        ' Reset so afected_rows reflects only this save; a validation failure leaves it at 0.
        afected_rows = 0

        If validate_save() = False Then Return result

        Dim novo As Boolean? = Me.IsNew()

        ' insert generates _Hash when it is empty. update keeps the stored hash and only adds a
        ' state row when the current state and observation are new for that hash.
        If novo Then
            result = insert()
        Else
            result = update()
        End If

        'Buscar info da linha alterada/gravada
        GetData()

        ' Lines are written only after a successful header write, because each line takes its
        ' HashCab from the header hash that the reload above has just read back.
        If result Then
            ' GRAVAR DETALHES
            For Each d As Linha In _Linhas
                ' Each line is given the header's key and hash before saving, overriding what the
                ' caller put there, so the line is stored under this header.
                d.CodEmp = _CodEmp
                d.TipoDoc = _TipoDoc
                d.Ano = _Ano
                d.Numero_Int = _Numero_Int
                d.HashCab = _Hash

                ' Linha.Grava validates the line, inserts or updates it, reloads it and replaces
                ' its Detalhe rows. Its message is copied up so the caller sees why that line
                ' failed.
                If d.Grava = False Then
                    message = d.message
                    ' Returning here skips the final reload. The header was already reloaded
                    ' above, but lines after this one are left unsaved and lines before it stay
                    ' written.
                    Return False
                End If
            Next

        End If

        ' Buscar info da linha alterada/gravada
        GetData()

        ' result reflects the header write; reaching this point with True means the header and
        ' every line were saved.
        Return result

    End Function

#End Region

    '############################################### ELIMINAR - COMUM #######################################

#Region "Anular/Desanular"

    ''' <summary>
    ''' Annuls the order by setting bitAnulado; the header row and its lines remain in the database.
    ''' The target flag is fixed to True here, so this method cannot reverse an annulment, even
    ''' though validate_delete and delete accept either value.
    ''' </summary>
    Public Function elimina() As Boolean

        Dim result As Boolean = False

        afected_rows = 0
        message = String.Empty

        Dim anular As Boolean = True

        ' validate_delete refuses in four cases: the stored row changed since loading, Numero_Str
        ' is empty, a non-deleted goods-receipt line points at this header's hash, or the order is
        ' already annulled.
        If validate_delete(anular) = False Then Return result

        ' delete() only writes the flag, date and user; the reload that follows copies them into
        ' _Eliminado, _DataEliminado and _UserEliminado.
        result = delete(anular)

        ' Buscar info da linha eliminada
        GetData()

        Return result

    End Function

#End Region

    '############################################### VALIDAÇÕES ###########################################

#Region "Validações"

    ''' <summary>
    ''' Detects edits made elsewhere since the last load. The header stamp and each line's stamp are
    ''' re-read from the database and compared with the values cached by GetData. The first mismatch
    ''' ends the check, and Grava then refuses the save with msg_alteracoes_externas.
    ''' </summary>
    Private Function validate_alteracoes_externas() As Boolean

        If Class_SolretorGlobais.ArraysEqual(_TimeStamp, Me.GetTimeStamp) = False Then Return False

        ' Lines are checked too, so a line changed by someone else blocks the save even when the
        ' header row itself is untouched.
        For Each l As Linha In Linhas
            If Class_SolretorGlobais.ArraysEqual(l.TimeStamp, l.GetTimeStamp) = False Then Return False
        Next

        Return True

    End Function

    ''' <summary>
    ''' Instance shortcut that looks up the stamp by this object's Numero_Str.
    ''' </summary>
    Public Function GetTimeStamp() As Byte()
        Return GetTimeStamp(_Numero_Str)
    End Function

    ''' <summary>
    ''' Returns the stored updateStamp for a header number. Returns Nothing when no header matches
    ''' or when the query fails, because the Catch is empty.
    ''' </summary>
    Public Shared Function GetTimeStamp(ByVal Numero As String) As Byte()

        Dim result As Byte() = Nothing
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT updateStamp FROM Mov_EncomendasFornecedor_Cab WHERE strNumero = @Numero"
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
            ' CType yields Nothing when ExecuteScalar finds no row. A DBNull stamp cannot be cast,
            ' so it ends in the empty Catch with the same Nothing result.
            result = CType(cmd.ExecuteScalar, Byte())
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which decides the message: stale
    ''' data first, then company, type, year, number, supplier and state. Only these fields are
    ''' required; everything else may be empty or zero.
    ''' </summary>
    Private Function validate_save() As Boolean

        If validate_alteracoes_externas() = False Then
            message = Mensagens.msg_alteracoes_externas
            Return False
        End If
        If String.IsNullOrWhiteSpace(_CodEmp) Then
            message = Mensagens.msg_invalid_codemp
            Return False
        End If
        If String.IsNullOrWhiteSpace(_TipoDoc) Then
            message = Mensagens.msg_invalid_tipo_doc
            Return False
        End If
        If String.IsNullOrWhiteSpace(_Ano) Then
            message = Mensagens.msg_invalid_ano
            Return False
        End If
        ' Numbers start at 1, in line with GetNumeroLivre, which returns 1 for the first order of
        ' a company, type and year.
        If _Numero_Int < 1 Then Return False
        If String.IsNullOrWhiteSpace(_CodFornecedor) Then
            message = Mensagens.msg_invalid_fornecedor
            Return False
        End If
        ' insert() binds _Estado.Value, which throws on Nothing. This check makes a state
        ' mandatory before either the insert or the update path runs.
        If _Estado Is Nothing Then
            message = Mensagens.msg_invalid_estado
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' eliminar is the target value for the annul flag. Validation fails when the stored flag
    ''' already equals it, so annulling twice is refused and message stays as elimina cleared it.
    ''' </summary>
    Private Function validate_delete(ByVal eliminar As Boolean) As Boolean

        ' VALIDAR ALTERAÇÕES EXTERNAS
        If Not Class_SolretorGlobais.ArraysEqual(TimeStamp, Me.GetTimeStamp) Then
            message = Mensagens.msg_alteracoes_externas
            Return False
        End If

        ' An empty Numero_Str is refused with msg_delete_error before the receipt check and the
        ' reload.
        If String.IsNullOrWhiteSpace(_Numero_Str) Then
            message = Mensagens.msg_delete_error
            Return False
        End If

        ' Uses the hash cached by the last load. Any non-deleted receipt line in
        ' Mov_EntradasFornecedor_Lin that references that hash blocks the annulment.
        If HasEntradas(_Hash) Then
            message = Mensagens.msg_doc_has_entradas
            Return False
        End If

        ' BUSCAR INFO DA LINHA
        GetData()

        ' The reload just above means this compares against the stored flag, not against a value
        ' the caller may have changed in memory.
        If _Eliminado = eliminar Then Return False

        Return True

    End Function

#End Region

    '############################################### QUERYS - INSERT/UPDATE/DELETE/SELECT #########################################

#Region "Insert"


    ''' <summary>
    ''' Writes a new header and its first state entry in one batch over one connection. A missing
    ''' _Hash is first filled with a new GUID string. That value keys both the header and the state
    ''' row, and later ties the lines (HashCab) and receipt lines to this order.
    ''' </summary>
    Private Function insert() As Boolean

        Dim result As Boolean

        ' GERAR SEQUENCIAL HASH
        If String.IsNullOrWhiteSpace(_Hash) Then _Hash = Guid.NewGuid.ToString

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            ' dtmDataRegisto and the state row's date come from GETDATE() on the server, not from
            ' the client clock. The second statement stores Estado and ObsEstado under the header
            ' hash, and GetData later reads back the newest such row as the current state.
            cmd.CommandText = "INSERT INTO Mov_EncomendasFornecedor_Cab (strCodEmp, strTipoDoc, strAno, intNumero, strNumero, strHash, dtmDataRegisto, strUserRegisto, dtmData, intIdEstado, strCodFornecedor, strNomeFornecedor, strPropostaFornecedor, strCodMoeda, strNomeMoeda, fltCambio, intContrato, intDiasPag, strCondicaoPag, strMeioPag, strPedidoCotacao, strObs, fltTotal, strNumExterno, dtmDataEntregaPrevista) VALUES (@CodigoEmp, @TipoDoc, @Ano, @NumeroInt, @Numero, @Hash, GETDATE(), @User, @Data, @Estado, @CodFornecedor, @NomeFornecedor, @PropFornecedor, @CodMoeda, @NomeMoeda, @Cambio, @Contrato, @DiasPag, @CondPag, @MeioPag, @PedidoCotacao, @Observacoes, @Total, @NumExterno, @DataEntPrevista)" & vbNewLine &
                             "INSERT INTO Mov_EncomendasFornecedor_Estados (intIdEstado, dtmDataRegisto, strUserRegisto, strHash, strObs) VALUES(@Estado, GETDATE(), @User, @Hash, @ObsEstado)"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.NVarChar).Value = _CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
            cmd.Parameters.Add("@NumeroInt", SqlDbType.Int).Value = _Numero_Int
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero_Str
            cmd.Parameters.Add("@NumExterno", SqlDbType.NVarChar).Value = _NumExterno
            cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _Hash
            cmd.Parameters.Add("@Data", SqlDbType.Date).Value = _Data
            cmd.Parameters.Add("@Estado", SqlDbType.Int).Value = _Estado.Value
            ' A missing expected delivery date is sent as DBNull so the column stores NULL;
            ' GetData maps NULL back to Nothing.
            cmd.Parameters.Add("@DataEntPrevista", SqlDbType.Date).Value = If(_DataEntPrevista IsNot Nothing, _DataEntPrevista, DBNull.Value)
            cmd.Parameters.Add("@ObsEstado", SqlDbType.NVarChar).Value = Me.ObsEstado
            cmd.Parameters.Add("@CodFornecedor", SqlDbType.NVarChar).Value = _CodFornecedor
            cmd.Parameters.Add("@NomeFornecedor", SqlDbType.NVarChar).Value = _NomeFornecedor
            cmd.Parameters.Add("@PropFornecedor", SqlDbType.NVarChar).Value = _PropostaFornecedor
            cmd.Parameters.Add("@CodMoeda", SqlDbType.NVarChar).Value = _CodMoeda
            cmd.Parameters.Add("@NomeMoeda", SqlDbType.NVarChar).Value = _NomeMoeda
            cmd.Parameters.Add("@Cambio", SqlDbType.Decimal).Value = _Cambio
            cmd.Parameters.Add("@Contrato", SqlDbType.Int).Value = _Contrato
            cmd.Parameters.Add("@DiasPag", SqlDbType.Int).Value = _DiasPagamento
            cmd.Parameters.Add("@CondPag", SqlDbType.NVarChar).Value = _CondPagamento
            cmd.Parameters.Add("@MeioPag", SqlDbType.NVarChar).Value = _MeioPagamento
            cmd.Parameters.Add("@PedidoCotacao", SqlDbType.NVarChar).Value = _PedidoCotacao
            cmd.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = _Observacoes
            cmd.Parameters.Add("@Total", SqlDbType.Decimal).Value = _Total
            ' The creating user comes from the shared Class_SolretorGlobais.GlobalUtilizador, not
            ' from UserRegisto on this object.
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = cmd.ExecuteNonQuery
            result = True
        Catch ex As Exception
            message = "Erro ao gravar documento." & vbNewLine &
                      "ERROR: " & ex.Message
            ' Error 2627 is SQL Server's duplicate-key violation. For that error the generic text
            ' is replaced by one naming the duplicated key, still followed by the server's own
            ' message.
            If TypeOf ex Is SqlException Then
                If CType(ex, SqlException).Number = 2627 Then
                    message = "Erro ao gravar documento. Chave duplicada." &
                              "ERROR: " & ex.Message
                End If
            End If
            result = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

#End Region

#Region "Update"

    ''' <summary>
    ''' Updates the editable header fields by strNumero. In the same batch it adds a state row when
    ''' the current Estado and ObsEstado are not yet recorded for this hash. Company, type, year,
    ''' number, hash, supplier code and name, contract and the header's intIdEstado are not in the
    ''' SET list, so they keep the values insert wrote.
    ''' </summary>
    Private Function update() As Boolean

        Dim result As Boolean = True

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            ' A state row is added only when no existing row for this hash has the same state and
            ' observation text. Otherwise the batch changes only the header.
            cmd.CommandText = "UPDATE Mov_EncomendasFornecedor_Cab SET dtmData = @Data, strPropostaFornecedor = @PropFornecedor, dtmDataEntregaPrevista = @DataEntPrevista, strCodMoeda = @CodMoeda, strNomeMoeda = @NomeMoeda, fltCambio = @Cambio, intDiasPag = @DiasPag, strCondicaoPag = @CondPag, strMeioPag = @MeioPag, strPedidoCotacao = @PedidoCotacao, strObs = @Observacoes, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User, fltTotal = @Total, strNumExterno = @NumExterno WHERE strNumero = @Numero" & vbNewLine &
                              "IF NOT EXISTS (SELECT TOP 1 * FROM Mov_EncomendasFornecedor_Estados WHERE strHash = @Hash AND intIdEstado = @Estado AND strObs = @ObsEstado ORDER BY dtmDataRegisto DESC) INSERT INTO Mov_EncomendasFornecedor_Estados (intIdEstado, dtmDataRegisto, strUserRegisto, strHash, strObs) VALUES (@Estado, GETDATE(), @User, @Hash, @ObsEstado)"
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = _Numero_Str
            cmd.Parameters.Add("@NumExterno", SqlDbType.NVarChar).Value = _NumExterno
            cmd.Parameters.Add("@Data", SqlDbType.Date).Value = _Data
            ' The hash is re-read from the database by number instead of taken from _Hash, so the
            ' state row is keyed to the stored header.
            cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = GetHash(_Numero_Str)
            cmd.Parameters.Add("@DataEntPrevista", SqlDbType.Date).Value = If(_DataEntPrevista IsNot Nothing, _DataEntPrevista, DBNull.Value)
            cmd.Parameters.Add("@Estado", SqlDbType.Int).Value = _Estado
            cmd.Parameters.Add("@ObsEstado", SqlDbType.NVarChar).Value = ObsEstado
            cmd.Parameters.Add("@CodFornecedor", SqlDbType.NVarChar).Value = _CodFornecedor
            cmd.Parameters.Add("@NomeFornecedor", SqlDbType.NVarChar).Value = _NomeFornecedor
            cmd.Parameters.Add("@PropFornecedor", SqlDbType.NVarChar).Value = _PropostaFornecedor
            cmd.Parameters.Add("@CodMoeda", SqlDbType.NVarChar).Value = _CodMoeda
            cmd.Parameters.Add("@NomeMoeda", SqlDbType.NVarChar).Value = _NomeMoeda
            cmd.Parameters.Add("@Cambio", SqlDbType.Decimal).Value = _Cambio
            cmd.Parameters.Add("@Contrato", SqlDbType.Int).Value = _Contrato
            cmd.Parameters.Add("@DiasPag", SqlDbType.Int).Value = _DiasPagamento
            cmd.Parameters.Add("@CondPag", SqlDbType.NVarChar).Value = _CondPagamento
            cmd.Parameters.Add("@MeioPag", SqlDbType.NVarChar).Value = _MeioPagamento
            cmd.Parameters.Add("@PedidoCotacao", SqlDbType.NVarChar).Value = _PedidoCotacao
            cmd.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = _Observacoes
            cmd.Parameters.Add("@Total", SqlDbType.Decimal).Value = _Total
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = cmd.ExecuteNonQuery
            result = True
        Catch ex As Exception
            result = False
            message = "Erro ao gravar documento." & vbNewLine &
                      "ERROR: " & ex.Message
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function
#End Region

#Region "Delete"

    ''' <summary>
    ''' Soft annul: sets bitAnulado to eliminar and stamps date and user on the header found by
    ''' strNumero; lines are not touched. msg_delete_success is set whenever the statement runs
    ''' without error, including when no row matched.
    ''' </summary>
    Private Function delete(ByVal eliminar As Boolean) As Boolean

        Dim result As Boolean = False

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "UPDATE Mov_EncomendasFornecedor_Cab SET bitAnulado = @Anulado, dtmDataAnulado = GETDATE(), strUserAnulado = @User WHERE strNumero = @Numero"
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = _Numero_Str
            cmd.Parameters.Add("@Anulado", SqlDbType.Bit).Value = eliminar
            cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = cmd.ExecuteNonQuery
            message = Mensagens.msg_delete_success
            result = True
        Catch ex As Exception
            result = False
            message = Mensagens.msg_delete_error & vbNewLine _
                & "ERROR: " & ex.Message
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

#End Region

#Region "GetData"

    ''' <summary>
    ''' Builds a new object and loads it by order number. When nothing matches, GetData swallows the
    ''' failure, so the returned object keeps its defaults and Id stays 0.
    ''' </summary>
    Public Shared Function GetDados(ByVal NrEnc As String) As Class_SolretorEncomendaFornecedor
        Dim result As New Class_SolretorEncomendaFornecedor
        result.Numero_Str = NrEnc
        result.GetData()
        Return result
    End Function
    ''' <summary>
    ''' Loads a fresh copy of the order identified by this object's TipoDoc, Ano and Numero_Int. The
    ''' number text is rebuilt as TipoDoc &amp; "-" &amp; GetStrNumero(Ano, Numero_Int): TipoDoc
    ''' "T", Ano "AAAA" and Numero_Int 7 look up "T-AAAA.0007". CodEmp is not copied and plays no
    ''' part in the lookup.
    ''' </summary>
    Public Function GetDados() As Class_SolretorEncomendaFornecedor
        Dim result As New Class_SolretorEncomendaFornecedor

        ' Copiar dados
        result.TipoDoc = _TipoDoc
        result.Ano = _Ano
        result.Numero_Int = _Numero_Int

        ' Buscar número string
        If String.IsNullOrWhiteSpace(result.Numero_Str) Then result.Numero_Str = result.TipoDoc & "-" & Class_SolretorEncomendaFornecedor.GetStrNumero(result.Ano, result.Numero_Int)

        ' Buscar dados
        result.GetData()

        Return result
    End Function


    ''' <summary>
    ''' Fills every property from the header row with this Numero_Str, joined to its state history
    ''' by hash. Rows come newest state first and only the first row is read, so Estado and
    ''' ObsEstado are the latest state. Any exception is swallowed. If no header or no state row
    ''' matches, Read returns False, the first field access throws, and the properties keep their
    ''' previous values.
    ''' </summary>
    Private Sub GetData()

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT c.intId, strCodEmp, strTipoDoc, strAno, intNumero, strNumero, strNumExterno, c.strHash, dtmData, e.intIdEstado, strCodFornecedor, strNomeFornecedor, strPropostaFornecedor, " &
                              "dtmDataEntregaPrevista, strCodMoeda, strNomeMoeda, fltCambio, intContrato, intDiasPag, strCondicaoPag, strMeioPag, strPedidoCotacao, c.strObs, updateStamp, " &
                              "fltTotal, bitSatisfeita, dtmDataSatisfeito, strUserSatisfeito, " &
                              "c.dtmDataRegisto, c.strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitAnulado, dtmDataAnulado, strUserAnulado, " &
                              "e.strObs AS [ObsEstado] " &
                              "FROM Mov_EncomendasFornecedor_Cab c " &
                              "JOIN Mov_EncomendasFornecedor_Estados e " &
                              "ON c.strHash = e.strHash " &
                              "WHERE strNumero = @Numero " &
                              "ORDER BY e.dtmDataRegisto DESC"
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = _Numero_Str
            dr = cmd.ExecuteReader
            dr.Read()
            '# DADOS PRINCIPAIS
            _Id = dr("intId")
            _CodEmp = dr("strCodEmp")
            _TipoDoc = dr("strTipoDoc")
            _Ano = dr("strAno")
            _Numero_Int = dr("intNumero")
            _Numero_Str = dr("strNumero")
            _Hash = dr("strHash")
            _Data = dr("dtmData")
            ' The state comes from the history row (e.intIdEstado), not from the header's own
            ' intIdEstado column, which insert fills and update never changes.
            _Estado = dr("intIdEstado")
            _ObsEstado = CStr(dr("ObsEstado"))
            _CodFornecedor = dr("strCodFornecedor")
            _NomeFornecedor = dr("strNomeFornecedor")
            _PropostaFornecedor = dr("strPropostaFornecedor")
            ' A NULL expected delivery date becomes Nothing, matching insert and update, which
            ' store Nothing as NULL.
            _DataEntPrevista = If(IsDBNull(dr("dtmDataEntregaPrevista")), Nothing, dr("dtmDataEntregaPrevista"))
            _CodMoeda = dr("strCodMoeda")
            _NomeMoeda = dr("strNomeMoeda")
            _Cambio = dr("fltCambio")
            _Contrato = CInt(dr("intContrato"))
            _DiasPagamento = CInt(dr("intDiasPag"))
            _CondPagamento = CStr(dr("strCondicaoPag"))
            _MeioPagamento = CStr(dr("strMeioPag"))
            _PedidoCotacao = CStr(dr("strPedidoCotacao"))
            _Observacoes = CStr(dr("strObs"))
            _TimeStamp = dr("updateStamp")
            _Total = CDec(dr("fltTotal"))
            _NumExterno = CStr(dr("strNumExterno"))
            _Satisfeita = CBool(dr("bitSatisfeita"))
            ' Satisfaction date and user are read only when the flag is set. For an unsatisfied
            ' order they keep whatever values the object already held.
            If _Satisfeita Then
                _DataSatisfeita = dr("dtmDataSatisfeito")
                _UserSatisfeita = CStr(dr("strUserSatisfeito"))
            End If

            '# CONTROLO
            _DataRegisto = dr("dtmDataRegisto")
            _UserRegisto = dr("strUserRegisto")

            ' A NULL alteration date means the header was never updated; both alteration fields
            ' are then left as they were.
            If Not IsDBNull(dr("dtmDataAlteracao")) Then
                _DataAlteracao = dr("dtmDataAlteracao")
                _UserAlteracao = dr("strUserAlteracao")
            End If

            _Eliminado = CBool(dr("bitAnulado"))
            ' Annul date and user are read only for annulled orders, the same pattern as the
            ' satisfaction block above.
            If _Eliminado Then
                _DataEliminado = dr("dtmDataAnulado")
                _UserEliminado = CStr(dr("strUserAnulado"))
            End If

            dr.Close()
        Catch ex As Exception

        Finally
            cn.Close()
            dr = Nothing
            cmd = Nothing
            cn = Nothing
        End Try

    End Sub

#End Region

#Region "Funções"

    ''' <summary>
    ''' Looks up the stored hash for a header number; returns the empty string when the query
    ''' throws.
    ''' </summary>
    Public Shared Function GetHash(ByVal Numero As String) As String

        Dim result As String = String.Empty
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT strHash FROM Mov_EncomendasFornecedor_Cab WHERE strNumero = @Numero"
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
            result = CStr(cmd.ExecuteScalar)
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' True when at least one non-deleted goods-receipt line references the given header hash
    ''' through strHashCab. False when none does, or when the query fails, because the Catch is
    ''' empty.
    ''' </summary>
    Public Shared Function HasEntradas(ByVal Hash As String) As Boolean

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Dim result As Boolean = False
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT * FROM Mov_EntradasFornecedor_Lin WHERE strHashCab = @Hash AND bitEliminado = 0) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = Hash
            result = CBool(cmd.ExecuteScalar)
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Returns the stored year text for a header number, or the empty string when the query throws.
    ''' </summary>
    Public Shared Function GetAno(ByVal Numero As String) As String

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Dim result As String = String.Empty
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT strAno FROM Mov_EncomendasFornecedor_Cab WHERE strNumero = @Numero"
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
            result = CStr(cmd.ExecuteScalar)
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Lists, for one article, the order lines from
    ''' USR_SOLRETOR3_VIEW_EncomendasFornecedor_Rececionado joined to their headers. Only orders
    ''' that still have at least one line with more ordered than received are included. Quantities
    ''' and totals are rounded to two decimals by CONVERT.
    ''' </summary>
    Public Shared Function getViewLinhasEncomenda(ByVal artigo As String) As DataTable
        Dim result As New DataTable

        Dim sqlString As String

        ' Pending is ordered minus received: fltQtd 10 with fltQtdRececionada 4 gives 6.00; the
        ' annulled quantity is shown separately and not subtracted here. The EXISTS test is per
        ' order, not per line, so a fully received line of this article still appears while
        ' another line of the same order is open.
        sqlString = "SELECT " &
                    "cab.strCodFornecedor AS [col_encfor_cod_fornecedor], " &
                    "cab.strNomeFornecedor AS [col_encfor_nome_fornecedor], " &
                    "cab.strNumero AS [col_encfor_str_nr], " &
                    "cab.strNumExterno AS [col_encfor_nr_externo], " &
                    "CONVERT(DECIMAL(10,2), lin.fltQtd) AS [col_encfor_qtd], " &
                    "CONVERT(DECIMAL(10,2), lin.fltQtdRececionada) AS [col_encfor_qtd_rec], " &
                    "CONVERT(DECIMAL(10,2), lin.fltQtd - lin.fltQtdRececionada) AS [col_encfor_qtd_pendente], " &
                    "CONVERT(DECIMAL(10,2), lin.fltQtdAnulada) AS [col_encfor_qtd_anulada], " &
                    "CONVERT(DECIMAL(10,2), lin.fltTotalLinha) AS [col_encfor_total], " &
                    "lin.dtmDataEntrega AS [col_encfor_data_prevista] " &
                    "FROM Mov_EncomendasFornecedor_Cab cab " &
                    "JOIN USR_SOLRETOR3_VIEW_EncomendasFornecedor_Rececionado lin " &
                    "ON cab.strHash = lin.strHash " &
                    "WHERE lin.strCodArtigo = @Artigo " &
                    "AND EXISTS (SELECT * FROM USR_SOLRETOR3_VIEW_EncomendasFornecedor_Rececionado rec WHERE rec.strNumero = cab.strNumero AND rec.fltQtd > rec.fltQtdRececionada) " &
                    "ORDER BY cab.strNumero ASC"

        Try
            Dim da As New SqlDataAdapter(sqlString, Class_SolretorGlobais.conexao)
            da.SelectCommand.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
            ' The invariant locale makes the DataTable's own sorting, filtering and string
            ' comparison independent of the machine culture.
            result.Locale = Globalization.CultureInfo.InvariantCulture
            da.Fill(result)
        Catch ex As SqlException
            ' Only SqlException is caught, and it is shown to the user in a message box; the
            ' method then returns the table as it stands. Other exception types propagate to the
            ' caller.
            MessageBox.Show(ex.Message)
        End Try

        Return result

    End Function


    ''' <summary>
    ''' Lists the goods-receipt lines booked against one order line, identified by the order number
    ''' and the line's position. Deleted lines and lines with zero or negative quantity are skipped,
    ''' and the newest come first.
    ''' </summary>
    Public Shared Function GetLinhasEntradaView(NumDoc As String, Posicao As Integer) As DataTable
        Dim result As New DataTable
        Dim sqlString As String

        ' Doc. Entrada joins type, a dash, year and the number padded to five digits with no dot:
        ' strTipoDoc "T", strAno "AAAA" and intNumero 42 give "T-AAAA00042". The GROUP BY lists
        ' every selected column plus several unselected ones, so only rows identical in all of
        ' them collapse into one. The LEFT JOIN leaves Doc. Externo NULL when the receipt header
        ' is missing.
        sqlString = "SELECT " &
                    "l.fltQtd AS [Qtd.], " &
                    "l.strCodUnidade AS [Un.], " &
                    "l.dtmDataRegisto AS [Data Registo], " &
                    "l.strLocalizacao AS Localização, " &
                    "l.dtmDataConferido AS [Data Conferido], " &
                    "l.dtmDataValidado AS [Data Validado], " &
                    "(l.strTipoDoc + '-' + l.strAno + RIGHT('00000' + CONVERT(VARCHAR, l.intNumero), 5)) AS [Doc. Entrada], " &
                    "c.strNumDocumentoExterno AS [Doc. Externo] " &
                    "FROM Mov_EntradasFornecedor_Lin l " &
                    "LEFT JOIN Mov_EntradasFornecedor_Cab c " &
                    "ON l.strHashCab = c.strHash " &
                    "WHERE l.bitEliminado = 0 AND l.fltQtd > 0 AND l.strNumeroEnc = @NumDoc AND l.intPosicaoEnc = @Posicao " &
                    "GROUP BY l.strTipoDoc, l.strAno, l.intNumero, l.strNumeroEnc, l.intPosicaoEnc, l.strCodArtigo, l.strDescricaoArtigo, l.strCodUnidade, l.fltQtd, l.dtmDataRegisto, l.dtmDataConferido, l.dtmDataValidado, l.strLocalizacao, c.strNumDocumentoExterno " &
                    "ORDER BY l.dtmDataRegisto DESC"

        Try
            Dim da As New SqlDataAdapter(sqlString, Class_SolretorGlobais.conexao)
            da.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
            da.SelectCommand.Parameters.Add("@Posicao", SqlDbType.Int).Value = Posicao
            result.Locale = Globalization.CultureInfo.InvariantCulture
            da.Fill(result)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Lines of one order with ordered, outstanding and received quantities, read from
    ''' USR_SOLRETOR3_VIEW_EncomendasFornecedor_Rececionado. conn and trans let a caller run the
    ''' query on its own connection and transaction; otherwise the fresh connection created here is
    ''' used.
    ''' </summary>
    Public Shared Function GetViewRececionado(ByVal NumEncomenda As String,
                                              Optional conn As SqlConnection = Nothing,
                                              Optional trans As SqlTransaction = Nothing) As DataTable
        Dim result As New DataTable

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but leaves
        ' an already open one open. The caller therefore keeps control of conn's state.
        cmd.Connection = If(conn Is Nothing, cn, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans
        ' Desc. Artigo uses the complementary description unless it is NULL or empty, because
        ' NULLIF turns '' into NULL; otherwise it falls back to the article description. Qtd.
        ' Falta subtracts both received and annulled quantity: 10 ordered, 4 received and 1
        ' annulled give 5. Requisitante reads "[code] name".
        cmd.CommandText = "SELECT intPosicao AS [Posição], strCodArtigo AS [Cód. Artigo], " &
                          "ISNULL(NULLIF(strDescricaoComplementar, ''), strDescricaoArtigo) AS [Desc. Artigo], " &
                          "fltQtd AS [Qtd.], fltQtd-fltQtdRececionada-fltQtdAnulada AS [Qtd. Falta], fltQtdRececionada AS [Qtd. Rececionada], " &
                          "strCodUnidade AS [Un.], dtmDataEntrega AS [Data Entrega], '[' + strRequisitante + '] ' + strNomeRequisitante AS [Requisitante] " &
                          "FROM USR_SOLRETOR3_VIEW_EncomendasFornecedor_Rececionado " &
                          "WHERE strNumero = @NumEncomenda"
        cmd.Parameters.Add("@NumEncomenda", SqlDbType.NVarChar).Value = NumEncomenda
        Try
            Dim da As New SqlDataAdapter(cmd)
            result.Locale = Globalization.CultureInfo.InvariantCulture
            da.Fill(result)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Orders of one supplier that still have a line with more ordered than received, newest number
    ''' first. Connection and transaction handling matches GetViewRececionado.
    ''' </summary>
    Public Shared Function GetViewEncomendas(ByVal Fornecedor As String,
                                             Optional conn As SqlConnection = Nothing,
                                             Optional trans As SqlTransaction = Nothing) As DataTable
        Dim result As New DataTable

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        cmd.Connection = If(conn Is Nothing, cn, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans
        ' Sorting is on strNumero as text. Numbers built by GetStrNumero are zero padded, so
        ' within one type and a four-character year, text order matches numeric order up to 9999.
        cmd.CommandText = "SELECT " &
                          "cab.strNumero AS [Número], " &
                          "cab.strNumExterno AS [Nº Externo], " &
                          "cab.dtmData AS [Data], " &
                          "cab.dtmDataEntregaPrevista AS [Data Vencimento] " &
                          "FROM Mov_EncomendasFornecedor_Cab cab " &
                          "WHERE cab.strCodFornecedor = @Fornecedor " &
                          "AND EXISTS (SELECT * FROM USR_SOLRETOR3_VIEW_EncomendasFornecedor_Rececionado rec WHERE rec.strNumero = cab.strNumero AND rec.fltQtd > rec.fltQtdRececionada) " &
                          "ORDER BY cab.strNumero DESC"
        cmd.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = Fornecedor
        Try
            Dim da As New SqlDataAdapter(cmd)
            result.Locale = Globalization.CultureInfo.InvariantCulture
            da.Fill(result)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Distinct receipts (hash, supplier, external document number) that took goods against an
    ''' order. When Excecao has a value, the receipt whose intNumero equals it is left out.
    ''' </summary>
    Public Shared Function GetViewEntradasPorEncomenda(ByVal NumEnc As String, Optional Excecao As Integer? = Nothing,
                                                       Optional conn As SqlConnection = Nothing,
                                                       Optional trans As SqlTransaction = Nothing) As DataTable
        Dim result As New DataTable

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        cmd.Connection = If(conn Is Nothing, cn, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans
        cmd.CommandText = "SELECT DISTINCT " &
                          "strHash AS [Hash], strCodFornecedor AS [Cód. Fornecedor], strNomeFornecedor AS [Nome Fornecedor], strNumDocumentoExterno AS [Nº Externo] " &
                          "FROM USR_SOLRETOR3_VIEW_EntradasFornecedor_PorEncomenda " &
                          "WHERE strNumeroEnc = @NumEnc" & If(Excecao IsNot Nothing, " AND NOT intNumero = @NumExcecao", "")
        cmd.Parameters.Add("@NumEnc", SqlDbType.NVarChar).Value = NumEnc
        ' The extra clause and its parameter are both added only when Excecao has a value; the two
        ' conditions must stay identical or the command refers to a missing parameter.
        If Excecao IsNot Nothing Then cmd.Parameters.Add("@NumExcecao", SqlDbType.Int).Value = Excecao
        Try
            Dim da As New SqlDataAdapter(cmd)
            result.Locale = Globalization.CultureInfo.InvariantCulture
            da.Fill(result)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Lines of one receipt, found by header hash, excluding logistic SSCC lines and deleted ones,
    ''' ordered by article, order, position and SSCC. The col_lin_* aliases become the DataTable's
    ''' column names.
    ''' </summary>
    Public Shared Function GetViewSSCCsRececionados(ByVal HashEntrada As String,
                                                    Optional conn As SqlConnection = Nothing,
                                                    Optional trans As SqlTransaction = Nothing) As DataTable

        Dim result As New DataTable

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        cmd.Connection = If(conn Is Nothing, cn, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans
        cmd.CommandText = "SELECT strNumeroEnc AS [col_lin_enc_numero], " &
                          "intPosicaoEnc AS [col_lin_enc_pos], " &
                          "strCodArtigo AS [col_lin_codArtigo], " &
                          "strSSCC AS [col_lin_sscc], " &
                          "fltQtd AS [col_lin_qtd], " &
                          "bitConferido AS [col_lin_conferido], " &
                          "dtmDataConferido As [col_lin_dataConf], " &
                          "bitValidado AS [col_lin_validado], " &
                          "dtmDataValidado AS [col_lin_dataValid], " &
                          "bitEliminado AS [col_lin_eliminado], " &
                          "strLocalizacao AS [col_lin_localizacao], " &
                          "strSSCCOrigem AS [col_lin_origem] " &
                          "FROM Mov_EntradasFornecedor_Lin " &
                          "WHERE strHashCab = @HashEntrada AND bitSSCCLogistico = 0 AND bitEliminado = 0 " &
                          "ORDER BY strCodArtigo, strNumeroEnc, intPosicaoEnc, strSSCC"

        cmd.Parameters.Add("@HashEntrada", SqlDbType.NVarChar).Value = HashEntrada

        Try
            Dim da As New SqlDataAdapter(cmd)
            result.Locale = Globalization.CultureInfo.InvariantCulture
            da.Fill(result)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Formats the year-and-number part of an order number: the year, a dot, and the number padded
    ''' with zeros on the left to at least four digits. Ano "AAAA" with 7 gives "AAAA.0007"; 12345
    ''' gives "AAAA.12345", which is longer than the nine characters the navigation queries compare.
    ''' </summary>
    Public Shared Function GetStrNumero(ByVal ano As String, ByVal nr As Integer) As String
        Return ano & "." & nr.ToString.PadLeft(4, "0"c)
    End Function

    ''' <summary>
    ''' Next free number for a company, type and year: the highest stored intNumero plus one. With
    ''' 41 as the highest it returns 42. With no rows, ExecuteScalar gives Nothing, CInt turns that
    ''' into 0 and the result is 1. If opening the connection or building the command fails first,
    ''' the outer Catch leaves 0.
    ''' </summary>
    Public Shared Function GetNumeroLivre(ByVal CodEmp As String, ByVal TipoDoc As String, ByVal Ano As String) As Integer

        Dim result As Integer = 0

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT TOP 1 intNumero FROM Mov_EncomendasFornecedor_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano ORDER BY intNumero DESC"
            cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano

            Try
                result = CInt(cmd.ExecuteScalar) + 1
            Catch ex As Exception
                ' The inner Catch covers a value CInt cannot convert, such as DBNull, and restarts
                ' numbering at 1.
                result = 1
            End Try

        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

#End Region

#Region "Navegacao"
    ''' <summary>
    ''' First order number of a company and type, ordered by year text and then number. Returns
    ''' Nothing, not the empty string, both when there is no order and when the query fails.
    ''' </summary>
    Public Shared Function GetFirstDoc(ByVal codEmp As String, ByVal tipoDoc As String) As String
        Dim result As String = String.Empty

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT strNumero FROM Mov_EncomendasFornecedor_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc ORDER BY strAno ASC, intNumero ASC"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
            result = cmd.ExecuteScalar()
        Catch ex As Exception
            result = Nothing
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Mirror of GetFirstDoc with both sort keys descending, which gives the last order of the
    ''' company and type.
    ''' </summary>
    Public Shared Function GetLastDoc(ByVal codEmp As String, ByVal tipoDoc As String) As String
        Dim result As String = String.Empty

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT strNumero FROM Mov_EncomendasFornecedor_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc ORDER BY strAno DESC, intNumero DESC"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
            result = cmd.ExecuteScalar()
        Catch ex As Exception
            result = Nothing
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Nearest earlier order: among orders of this company and type whose last nine characters sort
    ''' below GetStrNumero(ano, numero), the one with the highest year and number. For numbers of
    ''' the form type-year.number with a four-character year and a number below 10000, those nine
    ''' characters are exactly the year.number part. Zero padding then keeps text order equal to
    ''' numeric order, so "AAAA.0009" sorts before "AAAA.0010".
    ''' </summary>
    Public Shared Function GetPreviousDoc(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero As Integer) As String
        Dim result As String = String.Empty

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            ' The text comparison spans all years at once. With four-character years, the last
            ' order of one year therefore counts as previous to the first order of the next.
            cmd.CommandText = "SELECT TOP 1 strNumero FROM Mov_EncomendasFornecedor_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) < @NumeroEnc ORDER BY strAno DESC, intNumero DESC"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.NVarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
            cmd.Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = Class_SolretorEncomendaFornecedor.GetStrNumero(ano, numero)
            result = cmd.ExecuteScalar()
        Catch ex As Exception
            result = Nothing
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' True when any order of this company and type sorts before the given one under the
    ''' nine-character comparison.
    ''' </summary>
    Public Shared Function HasPreviousDoc(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero As Integer) As Boolean
        Dim result As Boolean = False


        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strHash FROM Mov_EncomendasFornecedor_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) < @NumeroEnc) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.NVarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
            cmd.Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = Class_SolretorEncomendaFornecedor.GetStrNumero(ano, numero)
            result = cmd.ExecuteScalar()
        Catch ex As Exception
            ' The CASE already yields a bit, so ExecuteScalar's value becomes the Boolean result
            ' directly; a failed query counts as no previous order.
            result = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Nearest later order, the mirror of GetPreviousDoc: greater-than on the same nine-character
    ''' text, lowest year and number first. Returns Nothing when there is no later order or when the
    ''' query fails.
    ''' </summary>
    Public Shared Function GetNextDoc(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero As Integer) As String
        Dim result As String = String.Empty

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT TOP 1 strNumero FROM Mov_EncomendasFornecedor_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) > @NumeroEnc ORDER BY strAno ASC, intNumero ASC"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.NVarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
            cmd.Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = Class_SolretorEncomendaFornecedor.GetStrNumero(ano, numero)
            result = cmd.ExecuteScalar()
        Catch ex As Exception
            result = Nothing
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Existence form of GetNextDoc with the same WHERE clause, so when both queries succeed, this
    ''' returns True exactly when GetNextDoc finds a row.
    ''' </summary>
    Public Shared Function HasNextDoc(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero As Integer) As Boolean
        Dim result As Boolean = False

        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strHash FROM Mov_EncomendasFornecedor_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND RIGHT(strNumero, 9) > @NumeroEnc) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.NVarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
            cmd.Parameters.Add("@NumeroEnc", SqlDbType.NVarChar).Value = Class_SolretorEncomendaFornecedor.GetStrNumero(ano, numero)
            result = CBool(cmd.ExecuteScalar)
        Catch ex As Exception
            result = False
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        Return result

    End Function

#End Region

    '############################################### MENSAGENS #############################################

#Region "Mensagens"
    ''' <summary>
    ''' Message texts the header writes into message. The nested Linha's validation also refers to
    ''' these through the name Mensagens.
    ''' </summary>
    Public Structure Mensagens
        Public Const msg_invalid_tipo_doc As String = "Tipo de documento não válido."
        Public Const msg_invalid_ano As String = "Data de documento não válida."
        Public Const msg_invalid_fornecedor As String = "É necessário especificar um fornecedor."
        Public Const msg_invalid_codemp As String = "Código de empresa não válido."
        Public Const msg_invalid_estado As String = "Estado não válido."
        Public Const msg_invalid_data As String = "Data do documento não válida."
        Public Const msg_alteracoes_externas As String = "O documento sofreu alterações externas."

        Public Const msg_save_error As String = "Erro ao gravar documento."
        Public Const msg_save_duplicated As String = "Erro ao gravar documento. Chave duplicada."
        Public Const msg_delete_success As String = "Documento anulado com sucesso"
        Public Const msg_delete_error As String = "Erro ao anular documento."

        Public Const msg_doc_has_entradas As String = "Documento contém entradas."
    End Structure

#End Region

#Region "Class_Detalhe"

    ''' <summary>
    ''' One order line, stored in Mov_EncomendasFornecedor_Lin under the four header key fields plus
    ''' Linha; HashCab holds the header hash. The header's Grava sets the key fields and HashCab
    ''' before calling Grava here. Detalhes holds the line's detail rows as a DataTable with columns
    ''' "Qtd." and "D1" to "D7", the shape Detalhe.GetView returns, and is written out as Detalhe
    ''' rows on save.
    ''' </summary>
    Public Class Linha

#Region "Variaveis Publicas"

        '[ID]
        Public Property Id As Integer = 0

        '[Código Empresa]
        Public Property CodEmp As String = String.Empty

        '[Tipo Documento]
        Public Property TipoDoc As String = String.Empty

        '[Ano]
        Public Property Ano As String = String.Empty

        '[Nr]
        Public Property Numero_Int As Integer = 0

        '[LINHA]
        Public Property Linha As Integer = 0

        '[HashCab]
        Public Property HashCab As String = String.Empty

        '[Posicao]
        Public Property Posicao As Integer = 0

        '[Posicao Original]
        Public Property PosicaoOriginal As Integer = 0

        '[Artigo]
        Public Property Artigo As String = String.Empty

        '[Descrição]
        Public Property Descricao As String = String.Empty

        '[Descrição Complementar]
        Public Property DescricaoComplementar As String = String.Empty

        '[Unidade]
        Public Property Unidade As String = String.Empty

        '[Casas Decimais]
        Public Property CasasDecimais As Integer = 0

        '[Qtd]
        Public Property Qtd As Decimal = Nothing

        '[Qtd Original]
        Public Property QtdOriginal As Decimal = Nothing

        '[Qtd. Anulada]
        Public Property QtdAnulada As Decimal = Nothing

        '[Qtd. Requisitada]
        Public Property QtdRequisitada As Decimal = Nothing

        '[Qtd. Satisfeita]
        Public Property QtdSatisfeita As Decimal = Nothing

        '[Preço Unitário]
        Public Property PrecoUnitario As Decimal = Nothing

        '[Desconto %]
        Public Property DescontoPerc As Decimal = Nothing

        '[Desconto Valor]
        Public Property DescontoValor As Decimal = Nothing

        '[Cód. IVA]
        Public Property CodIva As String = String.Empty

        '[IVA]
        Public Property IVA As Decimal = Nothing

        '[Total Linha]
        Public Property TotalLinha As Decimal = Nothing

        '[Data Entrega]
        Public Property DataEntrega As Date? = Nothing

        '[Requisição]
        Public Property Requisicao As String = String.Empty

        '[Requisitante]
        Public Property Requisitante As String = String.Empty

        '[Parcial]
        Public Property Parcial As Boolean = Nothing

        '[Categoria]
        Public Property CodCategoria As String = String.Empty

        '[TimeStamp]
        Public Property TimeStamp() As Byte() = Nothing

        '[Detalhes]
        Public Property Detalhes As New DataTable

        '{CONTROLO}
        '[Data Registo]
        Public Property DataRegisto() As Date

        '[User Registo]
        Public Property UserRegisto() As String = String.Empty

        '[Data Alteração]
        Public Property DataAlteracao() As Date? = Nothing

        '[User Alteração]
        Public Property UserAlteracao() As String = String.Empty

        '[Eliminado]
        Public Property Eliminado As Boolean = False

        '[Data Eliminado]
        Public Property DataEliminado As Date? = Nothing

        '[User Eliminado]
        Public Property UserEliminado As String = String.Empty
        ''' <summary>
        ''' Same roles as on the header: the last message and the last affected-row count.
        ''' </summary>
        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0

#End Region

        '############################################### GRAVAR - COMUM ######################################

#Region "Gravar"

        ''' <summary>
        ''' Same inverted CASE as the header's IsNew, but keyed by company, type, year, number and
        ''' line number; a failed query again counts as an existing line.
        ''' </summary>
        Private Function IsNew() As Boolean

            ' TRUE - Novo
            ' FALSE - já existe

            Dim result As Boolean = True
            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                ' The five-part key here must stay the same as in update, delete, GetData and
                ' GetTimeStamp, since all of them locate the line by it.
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_EncomendasFornecedor_Lin WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intLinha = @Linha) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = _Linha
                result = CBool(cmd.ExecuteScalar)
            Catch ex As Exception
                result = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Saves the line, reloads it, then deletes the stored details and inserts one Detalhe per
        ''' row of Detalhes. A
        ''' failing detail stops the loop with its message, but the reload below still runs.
        ''' </summary>
        Public Function Grava() As Boolean

            Dim result As Boolean = False

            afected_rows = 0

            ' Only key fields are checked here, with no stamp comparison. When the save comes
            ' through the header's Grava, the header's validate_alteracoes_externas has already
            ' compared every line's stamp.
            If validate_save() = False Then Return result

            Dim novo As Boolean? = Me.IsNew()

            If novo Then
                result = insert()
            Else
                result = update()
            End If

            'Buscar info da linha alterada/gravada
            GetData()

            ' Details are rewritten only after the line itself was stored and the reload above
            ' refreshed _TipoDoc, _Ano and _Numero_Int from the database.
            If result Then

                ' ELIMINAR DETALHES
                Detalhe.EliminarDetalhes(_TipoDoc & "-" & GetStrNumero(_Ano, _Numero_Int), _Linha)

                ' The detail key is the order number text rebuilt as type-year.number, the same
                ' form GetDados() uses for strNumero: "T" with "AAAA" and 7 gives "T-AAAA.0007".
                For Each d As DataRow In Detalhes.Rows
                    Dim det As New Detalhe
                    det.NumDoc = _TipoDoc & "-" & GetStrNumero(_Ano, _Numero_Int)
                    det.Linha = _Linha
                    ' Cells are read by column name, so Detalhes must have columns named exactly
                    ' "Qtd." and "D1" to "D7", as Detalhe.GetView provides.
                    det.Qtd = d("Qtd.")
                    det.D1 = d("D1")
                    det.D2 = d("D2")
                    det.D3 = d("D3")
                    det.D4 = d("D4")
                    det.D5 = d("D5")
                    det.D6 = d("D6")
                    det.D7 = d("D7")

                    ' Detalhe.Gravar rejects a quantity of zero or less. Rows inserted before the
                    ' failing one stay stored after the delete above, so the stored details are
                    ' then only the rows before it.
                    If det.Gravar = False Then
                        message = det.message
                        result = False
                        Exit For
                    End If
                Next

            End If

            ' Buscar info
            GetData()

            Return result


        End Function

#End Region

        '############################################### ELIMINAR - COMUM #######################################

#Region "Anular/Desanular"

        ''' <summary>
        ''' Marks the line deleted by setting bitEliminado; the row remains. As in the header's
        ''' elimina, the target flag is fixed to True.
        ''' </summary>
        Public Function elimina() As Boolean

            Dim result As Boolean = False

            afected_rows = 0
            message = String.Empty

            Dim anular As Boolean = True

            If validate_delete(anular) = False Then Return result

            result = delete(anular)

            ' Buscar info 
            GetData()

            Return result


        End Function

#End Region

        '############################################### VALIDAÇÕES ###########################################

#Region "Validações"

        ''' <summary>
        ''' Compares this line's cached stamp with the stored one, the same comparison the header
        ''' runs for each line.
        ''' </summary>
        Private Function validate_alteracoes_externas() As Boolean

            If Class_SolretorGlobais.ArraysEqual(_TimeStamp, Me.GetTimeStamp) = False Then Return False

            Return True

        End Function

        ''' <summary>
        ''' Reads a line's updateStamp by its five-part key. Returns Nothing when no line matches or
        ''' when the query fails.
        ''' </summary>
        Public Shared Function GetTimeStamp(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero_Int As Integer, ByVal linha As Integer) As Byte()

            Dim result As Byte() = Nothing
            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT updateStamp FROM Mov_EncomendasFornecedor_Lin WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intLinha = @Linha"
                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = codEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = linha
                result = CType(cmd.ExecuteScalar, Byte())
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Instance shortcut that passes this line's own key fields.
        ''' </summary>
        Public Function GetTimeStamp() As Byte()
            Return GetTimeStamp(_CodEmp, _TipoDoc, _Ano, _Numero_Int, _Linha)
        End Function

        ''' <summary>
        ''' Requires company, type, year, number and line number, all from 1 upward for the numbers.
        ''' A missing company is reported with the header's generic save message; a missing type or
        ''' year gets the header's specific ones.
        ''' </summary>
        Private Function validate_save() As Boolean

            If String.IsNullOrWhiteSpace(_CodEmp) Then
                message = Mensagens.msg_save_error
                Return False
            End If
            If String.IsNullOrWhiteSpace(_TipoDoc) Then
                message = Class_SolretorEncomendaFornecedor.Mensagens.msg_invalid_tipo_doc
                Return False
            End If
            If String.IsNullOrWhiteSpace(_Ano) Then
                message = Class_SolretorEncomendaFornecedor.Mensagens.msg_invalid_ano
                Return False
            End If
            If _Numero_Int < 1 Then Return False
            If _Linha < 1 Then Return False

            Return True

        End Function

        ''' <summary>
        ''' Same key checks as validate_save, then a reload so the delete flag is compared with the
        ''' stored value. A line already in the target state is refused.
        ''' </summary>
        Private Function validate_delete(ByVal eliminar As Boolean) As Boolean

            If String.IsNullOrWhiteSpace(_CodEmp) Then
                message = Mensagens.msg_delete_error
                Return False
            End If
            If String.IsNullOrWhiteSpace(_TipoDoc) Then
                message = Class_SolretorEncomendaFornecedor.Mensagens.msg_invalid_tipo_doc
                Return False
            End If
            If String.IsNullOrWhiteSpace(_Ano) Then
                message = Class_SolretorEncomendaFornecedor.Mensagens.msg_invalid_ano
                Return False
            End If
            If _Numero_Int < 1 Then Return False
            If _Linha < 1 Then Return False

            ' BUSCAR INFO DA LINHA
            GetData()

            If _Eliminado = eliminar Then Return False

            Return True

        End Function

#End Region

        '############################################### QUERYS - INSERT/UPDATE/DELETE/SELECT #########################################

#Region "Insert"

        ''' <summary>
        ''' Inserts the line and, in the same batch, sets the article's fltPrecoCompraUltimo in
        ''' Tbl_Artigos to this line's unit price. Saving a new line therefore also changes that
        ''' article's last purchase price.
        ''' </summary>
        Private Function insert() As Boolean

            Dim result As Boolean

            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                ' @Qtd is written twice, to fltQtd and to fltQtdOriginal, so the original quantity
                ' records the quantity at first save; the registration date comes from the
                ' server's GETDATE().
                cmd.CommandText = "INSERT INTO Mov_EncomendasFornecedor_Lin (strCodEmp, strTipoDoc, strAno, intNumero, intLinha, strHashCab, intPosicao, strCodArtigo, strDescricaoArtigo, strDescricaoComplementar, strCodUnidade, intCasasDecimaisUN, " &
                                  "fltQtd, fltQtdAnulada, fltPrecoUnitario, fltDesconto, fltDescontoValor, strCodIVA, fltIVA, fltTotalLinha, dtmDataEntrega, strRequisicao, strRequisitante, bitParcial, fltQtdRequisitada, dtmDataRegisto, strUserRegisto, fltQtdOriginal, intPosicaoOriginal, strCodCategoria) " &
                                  "VALUES (@CodigoEmp, @TipoDoc,  @Ano, @Numero, @Linha, @HashCab, @Posicao, @Artigo, @DescricaoArtigo, @DescricaoArtigoComp, @Unidade, @CasasDecimais, @Qtd, @QtdAnulada, @PrecoUnitario, @DescontoPerc, " &
                                  "@DescontoValor, @CodIva, @Iva, @Total, @DataEntrega, @Requisicao, @Requisitante, @Parcial, @QtdRequisitada, GETDATE(), @User, @Qtd, @PosicaoOriginal, @Categoria)" & vbNewLine &
                                  "UPDATE Tbl_Artigos SET fltPrecoCompraUltimo = @PrecoUnitario WHERE strCodArtigo = @Artigo"
                cmd.Parameters.Add("@CodigoEmp", SqlDbType.NVarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = _Linha
                cmd.Parameters.Add("@HashCab", SqlDbType.NVarChar).Value = _HashCab
                cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = _Posicao
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = _Artigo
                cmd.Parameters.Add("@DescricaoArtigo", SqlDbType.NVarChar).Value = _Descricao
                cmd.Parameters.Add("@DescricaoArtigoComp", SqlDbType.NVarChar).Value = _DescricaoComplementar
                cmd.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = _Unidade
                cmd.Parameters.Add("@CasasDecimais", SqlDbType.Int).Value = _CasasDecimais
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = _Qtd
                cmd.Parameters.Add("@QtdRequisitada", SqlDbType.Decimal).Value = _QtdRequisitada
                cmd.Parameters.Add("@QtdAnulada", SqlDbType.Decimal).Value = _QtdAnulada
                cmd.Parameters.Add("@PrecoUnitario", SqlDbType.Decimal).Value = _PrecoUnitario
                cmd.Parameters.Add("@DescontoPerc", SqlDbType.Decimal).Value = _DescontoPerc
                cmd.Parameters.Add("@DescontoValor", SqlDbType.Decimal).Value = _DescontoValor
                cmd.Parameters.Add("@CodIva", SqlDbType.NVarChar).Value = _CodIva
                cmd.Parameters.Add("@Iva", SqlDbType.Decimal).Value = _IVA
                cmd.Parameters.Add("@Total", SqlDbType.Decimal).Value = _TotalLinha
                cmd.Parameters.Add("@DataEntrega", SqlDbType.Date).Value = If(_DataEntrega IsNot Nothing, _DataEntrega, DBNull.Value)
                cmd.Parameters.Add("@Requisicao", SqlDbType.NVarChar).Value = _Requisicao
                cmd.Parameters.Add("@Requisitante", SqlDbType.NVarChar).Value = _Requisitante
                cmd.Parameters.Add("@Parcial", SqlDbType.Bit).Value = _Parcial
                cmd.Parameters.Add("@PosicaoOriginal", SqlDbType.Int).Value = _PosicaoOriginal
                cmd.Parameters.Add("@Categoria", SqlDbType.NVarChar).Value = _CodCategoria
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                afected_rows = cmd.ExecuteNonQuery
                result = True
            Catch ex As Exception
                message = "Erro ao gravar documento." & vbNewLine &
                          "ERROR: " & ex.Message
                If TypeOf ex Is SqlException Then
                    If CType(ex, SqlException).Number = 2627 Then
                        message = "Erro ao gravar documento. Chave duplicada." &
                                  "ERROR: " & ex.Message
                    End If
                End If
                result = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

#End Region

#Region "Update"

        ''' <summary>
        ''' Updates the line by its five-part key. strHashCab and fltQtdOriginal are not in the SET
        ''' list, so they keep the values insert wrote. The article's last purchase price in
        ''' Tbl_Artigos is set only by insert.
        ''' </summary>
        Private Function update() As Boolean

            Dim result As Boolean = True

            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "UPDATE Mov_EncomendasFornecedor_Lin SET " &
                                  "intPosicao = @Posicao, strCodArtigo = @Artigo, strDescricaoArtigo = @DescricaoArtigo, strDescricaoComplementar = @DescricaoArtigoComp, strCodUnidade = @Unidade, intCasasDecimaisUN = @CasasDecimais, fltQtd = @Qtd, fltQtdAnulada = @QtdAnulada, " &
                                  "fltPrecoUnitario = @PrecoUnitario, fltDesconto = @DescontoPerc, fltDescontoValor = @DescontoValor, strCodIVA = @CodIva, fltIVA = @Iva, fltTotalLinha = @Total, dtmDataEntrega = @DataEntrega, strRequisicao = @Requisicao, " &
                                  "strRequisitante = @Requisitante, bitParcial = @Parcial, fltQtdRequisitada = @QtdRequisitada, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User, intPosicaoOriginal = @PosicaoOriginal, strCodCategoria = @categoria " &
                                  "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intLinha = @Linha"
                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = _Linha
                cmd.Parameters.Add("@HashCab", SqlDbType.NVarChar).Value = _HashCab
                cmd.Parameters.Add("@Posicao", SqlDbType.Int).Value = _Posicao
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = _Artigo
                cmd.Parameters.Add("@DescricaoArtigo", SqlDbType.NVarChar).Value = _Descricao
                cmd.Parameters.Add("@DescricaoArtigoComp", SqlDbType.NVarChar).Value = _DescricaoComplementar
                cmd.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = _Unidade
                cmd.Parameters.Add("@CasasDecimais", SqlDbType.Int).Value = _CasasDecimais
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = _Qtd
                cmd.Parameters.Add("@QtdRequisitada", SqlDbType.Decimal).Value = _QtdRequisitada
                cmd.Parameters.Add("@QtdAnulada", SqlDbType.Decimal).Value = _QtdAnulada
                cmd.Parameters.Add("@PrecoUnitario", SqlDbType.Decimal).Value = _PrecoUnitario
                cmd.Parameters.Add("@DescontoPerc", SqlDbType.Decimal).Value = _DescontoPerc
                cmd.Parameters.Add("@DescontoValor", SqlDbType.Decimal).Value = _DescontoValor
                cmd.Parameters.Add("@CodIva", SqlDbType.NVarChar).Value = _CodIva
                cmd.Parameters.Add("@Iva", SqlDbType.Decimal).Value = _IVA
                cmd.Parameters.Add("@Total", SqlDbType.Decimal).Value = _TotalLinha
                cmd.Parameters.Add("@DataEntrega", SqlDbType.Date).Value = If(_DataEntrega IsNot Nothing, _DataEntrega, DBNull.Value)
                cmd.Parameters.Add("@Requisicao", SqlDbType.NVarChar).Value = _Requisicao
                cmd.Parameters.Add("@Requisitante", SqlDbType.NVarChar).Value = _Requisitante
                cmd.Parameters.Add("@Parcial", SqlDbType.Bit).Value = _Parcial
                cmd.Parameters.Add("@PosicaoOriginal", SqlDbType.Int).Value = _PosicaoOriginal
                cmd.Parameters.Add("@Categoria", SqlDbType.NVarChar).Value = _CodCategoria
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                afected_rows = cmd.ExecuteNonQuery
                result = True
            Catch ex As Exception
                result = False
                message = "Erro ao gravar documento." & vbNewLine &
                          "ERROR: " & ex.Message
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

#End Region

#Region "Delete"

        Private Function delete(ByVal eliminar As Boolean) As Boolean

            Dim result As Boolean = False

            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "UPDATE Mov_EncomendasFornecedor_Lin SET bitEliminado = @Anulado, dtmDataEliminado = GETDATE(), strUserEliminado = @User " &
                                  "WHERE (strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intLinha = @Linha) AND NOT (bitEliminado = @Anulado)"
                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = _Linha
                cmd.Parameters.Add("@Anulado", SqlDbType.Bit).Value = eliminar
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                afected_rows = cmd.ExecuteNonQuery
                message = Mensagens.msg_delete_success
                result = True
            Catch ex As Exception
                result = False
                message = Mensagens.msg_delete_error & vbNewLine _
                    & "ERROR: " & ex.Message
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

#End Region

#Region "GetData"

        ''' <summary>
        ''' Loads a line from an order number and a line number. The header is loaded first only to
        ''' obtain company, type, year and number, because lines are keyed by those. If the header
        ''' is not found, these stay empty or 0 and the line load finds nothing.
        ''' </summary>
        Public Shared Function GetDados(ByVal NrEnc As String, ByVal linha As Integer) As Class_SolretorEncomendaFornecedor.Linha
            Dim aux As New Class_SolretorEncomendaFornecedor
            aux.Numero_Str = NrEnc
            aux.GetData()
            Dim result As New Class_SolretorEncomendaFornecedor.Linha
            result.CodEmp = aux.CodEmp
            result.TipoDoc = aux.TipoDoc
            result.Ano = aux.Ano
            result.Numero_Int = aux.Numero_Int
            result.Linha = linha
            result.GetData()
            Return result
        End Function

        ''' <summary>
        ''' Fills the line from the row with its five-part key. As in the header's GetData, any
        ''' exception is swallowed, so a missing line leaves every property unchanged. Alteration
        ''' and deletion fields are read only when present or flagged.
        ''' </summary>
        Private Sub GetData()

            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Dim dr As SqlDataReader
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, intLinha, strHashCab, intPosicao, strCodArtigo, strDescricaoArtigo, strCodUnidade, intCasasDecimaisUN, fltQtd, fltQtdAnulada, fltPrecoUnitario, " &
                                  "fltDesconto, fltDescontoValor, strCodIVA, fltIVA, fltTotalLinha, dtmDataEntrega, strRequisicao, strRequisitante, updateStamp, bitParcial, fltQtdRequisitada, " &
                                  "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, intPosicaoOriginal, fltQtdOriginal, bitEliminado, dtmDataEliminado, strUserEliminado, strDescricaoComplementar, strCodCategoria " &
                                  "FROM Mov_EncomendasFornecedor_Lin " &
                                  "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND intLinha = @Linha"
                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = _Linha
                dr = cmd.ExecuteReader
                dr.Read()
                '#DADOS PRINCIPAIS
                _Id = dr("intId")
                _CodEmp = dr("strCodEmp")
                _TipoDoc = dr("strTipoDoc")
                _Ano = dr("strAno")
                _Numero_Int = dr("intNumero")
                _Linha = dr("intLinha")
                _HashCab = dr("strHashCab")
                _Posicao = CInt(dr("intPosicao"))
                _Artigo = dr("strCodArtigo")
                _Descricao = dr("strDescricaoArtigo")
                _Unidade = CStr(dr("strCodUnidade"))
                _Qtd = CDec(dr("fltQtd"))
                _QtdAnulada = CDec(dr("fltQtdAnulada"))
                _PrecoUnitario = CDec(dr("fltPrecoUnitario"))
                _DescontoPerc = CDec(dr("fltDesconto"))
                _DescontoValor = CDec(dr("fltDescontoValor"))
                _CodIva = dr("strCodIVA")
                _IVA = CDec(dr("fltIVA"))
                _TotalLinha = CDec(dr("fltTotalLinha"))
                ' A NULL delivery date becomes Nothing; insert and update write Nothing back as
                ' NULL.
                _DataEntrega = If(IsDBNull(dr("dtmDataEntrega")), Nothing, dr("dtmDataEntrega"))
                _Requisicao = CStr(dr("strRequisicao"))
                _Requisitante = CStr(dr("strRequisitante"))
                _PosicaoOriginal = CInt(dr("intPosicaoOriginal"))
                _QtdOriginal = CDec(dr("fltQtdOriginal"))
                _DescricaoComplementar = CStr(dr("strDescricaoComplementar"))
                _CodCategoria = CStr(dr("strCodCategoria"))
                _TimeStamp = dr("updateStamp")
                _Parcial = CBool(dr("bitParcial"))
                _QtdRequisitada = CDec(dr("fltQtdRequisitada"))
                _CasasDecimais = CInt(dr("intCasasDecimaisUN"))

                '# CONTROLO
                _DataRegisto = dr("dtmDataRegisto")
                _UserRegisto = dr("strUserRegisto")

                If Not IsDBNull(dr("dtmDataAlteracao")) Then
                    _DataAlteracao = dr("dtmDataAlteracao")
                    _UserAlteracao = dr("strUserAlteracao")
                End If

                _Eliminado = CBool(dr("bitEliminado"))
                If _Eliminado Then
                    _DataEliminado = dr("dtmDataEliminado")
                    _UserEliminado = CStr(dr("strUserEliminado"))
                End If

                dr.Close()
            Catch ex As Exception

            Finally
                cn.Close()
                dr = Nothing
                cmd = Nothing
                cn = Nothing
            End Try

        End Sub

#End Region

#Region "Funções"

        ''' <summary>
        ''' Replaces the stored details of this line under a caller-supplied document number. It
        ''' deletes all detail rows for NumDoc and this line, then inserts one per row of Detalhes.
        ''' It stops at the first failing row and returns that row's message; rows inserted before
        ''' it remain.
        ''' </summary>
        Public Function GravarDetalhes(ByVal NumDoc As String) As Boolean

            ' ELIMINAR DETALHES
            Detalhe.EliminarDetalhes(NumDoc, Me.Linha)

            ' Unlike Grava, NumDoc is not rebuilt here. It must equal the type-year.number text
            ' Grava builds for the two methods to address the same details.
            For Each d As DataRow In _Detalhes.Rows

                Dim det As New Detalhe
                det.NumDoc = NumDoc
                det.Linha = _Linha
                det.Qtd = d("Qtd.")
                det.D1 = d("D1")
                det.D2 = d("D2")
                det.D3 = d("D3")
                det.D4 = d("D4")
                det.D5 = d("D5")
                det.D6 = d("D6")
                det.D7 = d("D7")

                If det.Gravar() = False Then
                    message = det.message
                    Return False
                End If

            Next

            Return True

        End Function

        ''' <summary>
        ''' Unit code of a line found by header hash and line number; returns the empty string when
        ''' the query throws.
        ''' </summary>
        Public Shared Function GetUnidade(ByVal HashCab As String, ByVal Linha As Integer) As String

            Dim result As String = String.Empty

            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT strCodUnidade FROM Mov_EncomendasFornecedor_Lin WHERE strHashCab = @Hash AND intLinha = @Linha"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = HashCab
                cmd.Parameters.Add("@Linha", SqlDbType.NVarChar).Value = Linha
                result = CStr(cmd.ExecuteScalar)
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Position of a line found by header hash and line number, returned as text. CInt turns a
        ''' missing row into 0 and a failed query leaves 0, so both cases return "0".
        ''' </summary>
        Public Shared Function GetPosicao(ByVal HashCab As String, ByVal Linha As Integer) As String

            Dim result As Integer = 0

            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT intPosicao FROM Mov_EncomendasFornecedor_Lin WHERE strHashCab = @Hash AND intLinha = @Linha"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = HashCab
                cmd.Parameters.Add("@Linha", SqlDbType.NVarChar).Value = Linha
                result = CInt(cmd.ExecuteScalar)
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

#End Region

    End Class

#Region "Class_Detalhe_Linha"
    ''' <summary>
    ''' One detail row of an order line in Mov_EncomendasFornecedor_Lin_Detalhes, keyed by the order
    ''' number text NumDoc and Linha, holding a quantity and the values D1 to D7. There is no update
    ''' path: a line's details are replaced as a whole by EliminarDetalhes followed by one Gravar
    ''' per row.
    ''' </summary>
    Public Class Detalhe
        Property Id As Integer
        Property NumDoc As String = String.Empty
        Property Linha As Integer = 0
        Property Qtd As Decimal = Decimal.Zero
        Property D1 As Decimal = Decimal.Zero
        Property D2 As Decimal = Decimal.Zero
        Property D3 As Decimal = Decimal.Zero
        Property D4 As Decimal = Decimal.Zero
        Property D5 As Decimal = Decimal.Zero
        Property D6 As Decimal = Decimal.Zero
        Property D7 As Decimal = Decimal.Zero


        '{CONTROLO}
        '[Data Registo]
        Public Property DataRegisto() As Date

        '[User Registo]
        Public Property UserRegisto() As String = String.Empty

        '[Data Alteração]
        Public Property DataAlteracao() As Date? = Nothing

        '[User Alteração]
        Public Property UserAlteracao() As String = String.Empty

        '[Eliminado]
        Public Property Eliminado As Boolean = False

        '[Data Eliminado]
        Public Property DataEliminado As Date? = Nothing

        '[User Eliminado]
        Public Property UserEliminado As String = String.Empty

        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0

        '---FUNCTIONS---

        Public Shared Function GetLista(ByVal NumDoc As String, ByVal Linha As Integer) As List(Of Detalhe)

            ' Returned items have only Qtd and D1 to D7 filled; NumDoc, Linha, Id and the control
            ' fields stay at their defaults. On failure, the items read so far are returned.
            Dim result As New List(Of Detalhe)

            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT fltQtd AS [Qtd.], fltD1 AS [D1], fltD2 AS [D2], fltD3 AS [D3], fltD4 AS [D4], fltD5 AS [D5], fltD6 AS [D6], fltD7 AS [D7] FROM Mov_EncomendasFornecedor_Lin_Detalhes WHERE strNumDoc = @NumDoc AND intLinha = @Linha"
                cmd.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha
                Dim dr = cmd.ExecuteReader
                Dim aux As Detalhe
                Do While dr.Read
                    aux = New Detalhe
                    aux.Qtd = CDec(dr("Qtd."))
                    aux.D1 = CDec(dr("D1"))
                    aux.D2 = CDec(dr("D2"))
                    aux.D3 = CDec(dr("D3"))
                    aux.D4 = CDec(dr("D4"))
                    aux.D5 = CDec(dr("D5"))
                    aux.D6 = CDec(dr("D6"))
                    aux.D7 = CDec(dr("D7"))
                    result.Add(aux)
                Loop
                dr.Close()
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Only the quantity is checked, and it must be above zero: 0 or -1 is refused with
        ''' msg_invalid_qtd from Detalhe.Mensagens. D1 to D7 may hold any value.
        ''' </summary>
        Private Function validate_save() As Boolean

            If Qtd <= Decimal.Zero Then
                message = Mensagens.msg_invalid_qtd
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Deletes every detail row of one order line. Returns True even when nothing was deleted,
        ''' and False only when the command fails.
        ''' </summary>
        Public Shared Function EliminarDetalhes(ByVal NumDoc As String, ByVal Linha As Integer) As Boolean

            Dim result As Boolean = False
            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "DELETE FROM Mov_EncomendasFornecedor_Lin_Detalhes WHERE strNumDoc = @NumDoc AND intLinha = @Linha"
                cmd.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha
                cmd.ExecuteNonQuery()
                result = True
            Catch ex As Exception
                result = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Validates and inserts. Saving the same detail twice stores two rows unless
        ''' EliminarDetalhes ran in between.
        ''' </summary>
        Public Function Gravar() As Boolean

            Dim result As Boolean = False

            afected_rows = 0
            message = String.Empty

            If Not validate_save() Then Return result

            result = insert()

            Return result


        End Function

        Private Function insert() As Boolean

            Dim result As Boolean = False
            Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                ' The registration date comes from GETDATE() on the server and the user from
                ' Class_SolretorGlobais.GlobalUtilizador.
                cmd.CommandText = "INSERT INTO Mov_EncomendasFornecedor_Lin_Detalhes (strNumDoc, intLinha, fltQtd, fltD1, fltD2, fltD3, fltD4, fltD5, fltD6, fltD7, dtmDataRegisto, strUserRegisto) " &
                                  "VALUES (@NumDoc, @Linha, @Qtd, @D1, @D2, @D3, @D4, @D5, @D6, @D7, GETDATE(), @User)"
                cmd.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = Me.NumDoc
                cmd.Parameters.Add("@Linha", SqlDbType.Int).Value = Me.Linha
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Me.Qtd
                cmd.Parameters.Add("@D1", SqlDbType.Decimal).Value = Me.D1
                cmd.Parameters.Add("@D2", SqlDbType.Decimal).Value = Me.D2
                cmd.Parameters.Add("@D3", SqlDbType.Decimal).Value = Me.D3
                cmd.Parameters.Add("@D4", SqlDbType.Decimal).Value = Me.D4
                cmd.Parameters.Add("@D5", SqlDbType.Decimal).Value = Me.D5
                cmd.Parameters.Add("@D6", SqlDbType.Decimal).Value = Me.D6
                cmd.Parameters.Add("@D7", SqlDbType.Decimal).Value = Me.D7
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                afected_rows = cmd.ExecuteNonQuery
                result = True
            Catch ex As Exception
                message = Mensagens.msg_save_error & vbNewLine &
                          "ERROR: " & ex.Message
                result = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Detail rows of one order line as a DataTable whose columns, Qtd. and D1 to D7, are the
        ''' names Linha.Grava and GravarDetalhes read back. Values pass through DECIMAL(16,2), so
        ''' details saved back from this table carry at most two decimals.
        ''' </summary>
        Public Shared Function GetView(ByVal NumDoc As String, ByVal Linha As Integer) As DataTable
            Dim result As New DataTable

            Dim sqlString As String

            sqlString = "SELECT " &
                        "CONVERT(DECIMAL(16, 2), fltQtd) AS [Qtd.], " &
                        "CONVERT(DECIMAL(16, 2), fltD1) AS [D1], " &
                        "CONVERT(DECIMAL(16, 2), fltD2) AS [D2], " &
                        "CONVERT(DECIMAL(16, 2), fltD3) AS [D3], " &
                        "CONVERT(DECIMAL(16, 2), fltD4) AS [D4], " &
                        "CONVERT(DECIMAL(16, 2), fltD5) AS [D5], " &
                        "CONVERT(DECIMAL(16, 2), fltD6) AS [D6], " &
                        "CONVERT(DECIMAL(16, 2), fltD7) AS [D7] " &
                        "FROM Mov_EncomendasFornecedor_Lin_Detalhes " &
                        "WHERE strNumDoc = @NumDoc AND intLinha = @Linha"

            Try
                Dim da As New SqlDataAdapter(sqlString, Class_SolretorGlobais.conexao)
                da.SelectCommand.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc
                da.SelectCommand.Parameters.Add("@Linha", SqlDbType.Int).Value = Linha
                result.Locale = Globalization.CultureInfo.InvariantCulture
                da.Fill(result)
            Catch ex As SqlException
                MessageBox.Show(ex.Message)
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Detail messages, held in shared fields rather than constants; validate_save uses
        ''' msg_invalid_qtd and insert uses msg_save_error.
        ''' </summary>
        Public Structure Mensagens
            Public Shared msg_invalid_id As String = "Id não válido"
            Public Shared msg_invalid_num_doc As String = "Número de Documento não válido."
            Public Shared msg_invalid_linha As String = "Linha não válida."
            Public Shared msg_invalid_qtd As String = "Qtd. tem de ser superior a zero."
            Public Shared msg_invalid_d1 As String = "D1 não pode ser inferior a zero."
            Public Shared msg_invalid_d2 As String = "D2 não pode ser inferior a zero."
            Public Shared msg_invalid_d3 As String = "D3 não pode ser inferior a zero."
            Public Shared msg_invalid_d4 As String = "D4 não pode ser inferior a zero."
            Public Shared msg_invalid_d5 As String = "D5 não pode ser inferior a zero."
            Public Shared msg_invalid_d6 As String = "D6 não pode ser inferior a zero."
            Public Shared msg_invalid_d7 As String = "D7 não pode ser inferior a zero."
            Public Shared msg_save_success As String = "Detalhe gravado com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar detalhe."
            Public Shared msg_delete_error As String = "Erro ao eliminar detalhe."
        End Structure


    End Class

#End Region
#End Region

End Class
