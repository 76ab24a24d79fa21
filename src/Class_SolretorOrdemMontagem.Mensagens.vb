Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemMontagem
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

#Region "Class_SolretorOrdemMontagem_Formula"
    Partial Public Class Formula
#Region "Linha"
        Partial Public Class Linha

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''' <summary>
            ''' Preenche as propriedades da classe com os dados de um registo da base de dados.
            ''' </summary>
            ''' <param name="conn"></param>
            ''' <param name="trans"></param>
            ''' <remarks></remarks>
            Private Sub getdata(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
                ' A new connection is built from the global connection string and opened on every
                ' call, and it is the one closed in Finally; a caller's connection given through
                ' conn is only borrowed by the command and stays open for that caller.
                Dim myconn As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim myCmd As New SqlCommand
                myconn.Open()
                ' Passing conn together with trans lets this read run inside the caller's
                ' transaction, so it sees rows that transaction has written but not yet committed.
                myCmd.Connection = If(conn Is Nothing, myconn, conn)
                If trans IsNot Nothing Then myCmd.Transaction = trans
                Try
                    myCmd.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strCodArtigo, strCodComposto, strOperacao, " &
                                        "intIdArtigo, intIdComposto, strNomeComposto, updateStamp, dtmDataRegisto, strUserRegisto, " &
                                        "dtmDataAlteracao, fltFator, fltQtd, fltQtdNecessaria, fltQtdStock, fltQtdFalta, dtmDataQtds, " &
                                        "bitProduzidoLinha, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " &
                                        "FROM Mov_OrdensMontagem_ArvoreFormula " &
                                        "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND " &
                                        "intNumero = @Numero AND strCodArtigo = @Artigo AND strCodComposto = @Composto AND strOperacao = @Operacao"
                    ' Null key fields are sent as empty strings, so an unset key matches only rows
                    ' whose column holds an empty string.
                    myCmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = If(_CodEmp, String.Empty)
                    myCmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = If(_TipoDoc, String.Empty)
                    myCmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = If(_Ano, String.Empty)
                    ' _Numero is sent as it stands; an unset number is 0 and matches only rows
                    ' numbered 0.
                    myCmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                    myCmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = If(_Artigo, String.Empty)
                    myCmd.Parameters.Add("@Composto", SqlDbType.NVarChar).Value = If(_Composto, String.Empty)
                    myCmd.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = If(_Operacao, String.Empty)
                    ' The seven parameters together are the row's key, and the fields are filled
                    ' from the first row the reader returns.
                    Using sdr As SqlDataReader = myCmd.ExecuteReader
                        sdr.Read()
                        ' These columns are assigned without a guard: a DBNull in any of them
                        ' throws, the exception is rethrown below, and the fields set before it
                        ' keep their new values.
                        _Id = sdr("intId")
                        _CodEmp = sdr("strCodEmp")
                        _TipoDoc = sdr("strTipoDoc")
                        _Ano = sdr("strAno")
                        _Numero = sdr("intNumero")
                        _Artigo = sdr("strCodArtigo")
                        _Composto = sdr("strCodComposto")
                        _Operacao = sdr("strOperacao")
                        _IdArtigo = sdr("intIdArtigo")
                        _IdComposto = sdr("intIdComposto")
                        _NomeComposto = sdr("strNomeComposto")
                        _Fator = sdr("fltFator")
                        _QtdProduzir = sdr("fltQtd")
                        _QtdNecessaria = sdr("fltQtdNecessaria")
                        _QtdStock = sdr("fltQtdStock")
                        _QtdFalta = sdr("fltQtdFalta")
                        _ProduzidoLinha = sdr("bitProduzidoLinha")
                        ' dtmDataQtds may be null; the empty Catch swallows the DBNull conversion
                        ' error and leaves _DataQtds holding whatever it had before this call.
                        Try
                            _DataQtds = sdr("dtmDataQtds")
                        Catch ex As Exception
                        End Try
                        ' Date and user share one Try, so a null date also skips the user. For
                        ' example, if dtmDataRegisto is null and strUserRegisto holds a name,
                        ' _UserRegisto is not updated either.
                        Try
                            _DataRegisto = sdr("dtmDataRegisto")
                            _UserRegisto = sdr("strUserRegisto")
                        Catch ex As Exception
                        End Try
                        ' Same pairing as the registration block: a null change date leaves both
                        ' _DataAlteracao and _UserAlteracao unchanged.
                        Try
                            _DataAlteracao = sdr("dtmDataAlteracao")
                            _UserAlteracao = sdr("strUserAlteracao")
                        Catch ex As Exception
                        End Try
                        ' bitEliminado has no guard and must never be null, unlike the deletion
                        ' date and user read just after it.
                        _Eliminado = sdr("bitEliminado")
                        Try
                            _DataEliminado = sdr("dtmDataEliminado")
                            _UserEliminado = sdr("strUserEliminado")
                        Catch ex As Exception
                        End Try
                        ' updateStamp is read last, so if any unguarded column above throws,
                        ' _Timestamp keeps the value from the previous load.
                        _Timestamp = sdr("updateStamp")
                        sdr.Close()
                    End Using
                Catch ex As Exception
                    ' A bare Throw keeps the original stack trace, and the Finally still runs and
                    ' closes the local connection.
                    Throw
                Finally
                    ' Only the locally opened connection is closed here; the command and both
                    ' references are then dropped.
                    myconn.Close()
                    myCmd = Nothing
                    myconn = Nothing
                End Try
            End Sub

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''' <summary>
            ''' Mensagens da Classe Class_SolretorOrdemMontagem.Formula.Linha.
            ''' </summary>
            ''' <remarks></remarks>
            Public Structure Mensagens
                ''' <summary>
                ''' These messages belong to a single formula line. Inside Linha, an unqualified
                ''' Mensagens resolves to this structure, not to the document-level one below.
                ''' </summary>
                Public Const msg_invalid_tipo_doc As String = "Tipo de documento não válido."
                Public Const msg_invalid_ano As String = "Data de documento não válida."
                Public Const msg_invalid_artigo As String = "Artigo não válido."
                Public Const msg_invalid_composto As String = "Artigo Composto não válido."
                ''' <summary>
                ''' This is the same text as the document-level message, so a user cannot tell from
                ''' it alone whether the line or the whole document changed.
                ''' </summary>
                Public Const msg_alteracoes_externas As String = "O documento sofreu alterações externas."
                Public Const msg_save_success As String = "Linha gravada com sucesso."
                Public Const msg_save_error As String = "Erro ao gravar linha."
                ''' <summary>
                ''' This is kept apart from msg_save_error so a duplicate-key failure can be
                ''' reported with its own wording.
                ''' </summary>
                Public Const msg_save_duplicated As String = "Erro ao gravar linha. Chave duplicada."
                Public Const msg_delete_success As String = "Linha anulada com sucesso"
                Public Const msg_delete_error As String = "Erro ao anular linha."
                Public Const msg_deleted As String = "Linha anulada."
            End Structure
        End Class
#End Region
    End Class
#End Region

#Region "Mensagens"

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''' <summary>
    ''' Mensagens da Classe Class_SolretorOrdemMontagem.
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure Mensagens
        ''' <summary>
        ''' These are the document-level messages of the assembly order. Several names repeat those
        ''' of Formula.Linha.Mensagens with different wording, so code inside Linha must qualify
        ''' this structure to reach it.
        ''' </summary>
        Public Const msg_invalid_tipo_doc As String = "Tipo de documento não válido."
        Public Const msg_invalid_ano As String = "Data de documento não válida."
        Public Const msg_invalid_artigo As String = "Artigo não válido."
        ''' <summary>
        ''' The client is required for every order except those destined for pulmão.
        ''' </summary>
        Public Const msg_invalid_cliente_pulmao As String = "É necessário especificar um cliente para ordens de fabrico que não são para pulmão."
        Public Const msg_invalid_data As String = "Data do documento não válida."
        ''' <summary>
        ''' This message covers a limit date earlier than the document date.
        ''' </summary>
        Public Const msg_invalid_data_limite As String = "Data limite inferior à data do documento."
        Public Const msg_alteracoes_externas As String = "O documento sofreu alterações externas."
        ''' <summary>
        ''' Cancelling is refused when the order, or any independent assembly order it contains, is
        ''' already planned.
        ''' </summary>
        Public Const msg_planeada As String = "Impossível anular documento pois a Ordem de Montagem já se encontra planeada ou então contém Ordens de Montagem independentes que já estão planeadas."
        Public Const msg_invalid_planeamento_simp As String = "Não é possível atribuír este documento ao Planeamento Simplificado."
        Public Const msg_save_success As String = "Documento gravado com sucesso."
        Public Const msg_save_error As String = "Erro ao gravar documento."
        Public Const msg_save_duplicated As String = "Erro ao gravar documento. Chave duplicada."
        ''' <summary>
        ''' Unlike msg_deleted, which states that a document is already cancelled, this one reports
        ''' a cancellation that has just succeeded.
        ''' </summary>
        Public Const msg_delete_success As String = "Documento anulado com sucesso"
        Public Const msg_delete_error As String = "Erro ao anular documento."
        Public Const msg_deleted As String = "Documento anulado."
    End Structure

#End Region

End Class
