' Holds the Portuguese user messages for a manufacturing-order document and for its formula lines,
' plus a private loader that fills a formula line from Mov_OrdensFabrico_Formula. getdata looks up
' the row by the five key fields already set on the instance (company, document type, year,
' number, component) and overwrites the line's fields with that row's values, including its
' updateStamp. It can run on a caller's connection and transaction or on its own connection. The
' two message structures only declare constants and hold no state.
Imports System.Data.SqlClient
Imports BasBETDB
Imports System.Security.Cryptography

Partial Public Class Class_SolretorOrdemFabrico
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

#Region "Attributes"

    ''' <summary>
    ''' Document-level messages. The members are Const, so they are shared and are read as
    ''' Mensagens.msg_... without an instance.
    ''' </summary>
    Public Structure Mensagens
        '------------------------------------------------------------------------------------------
        '                                   mensagens a tratar
        '------------------------------------------------------------------------------------------

        Public Const msg_invalid_tipo_doc As String = "Tipo de documento não válido."
        Public Const msg_invalid_ano As String = "Data de documento não válida."
        Public Const msg_invalid_artigo As String = "Artigo não válido."
        Public Const msg_invalid_cliente_pulmao As String = "É necessário especificar um cliente para ordens de fabrico que não são para pulmão."
        Public Const msg_invalid_data_limite As String = "Data limite inferior à data do documento."
        Public Const msg_planeada As String = "Impossível anular documento pois a Ordem de Fabrico já se encontra planeada."
        Public Const msg_alteracoes_externas As String = "O documento sofreu alterações externas."



        Public Const msg_save_success As String = "Documento gravado com sucesso."
        Public Const msg_save_error As String = "Erro ao gravar documento."
        Public Const msg_save_duplicated = "Erro ao gravar documento. Chave duplicada."


        Public Const msg_delete_success As String = "Documento anulado com sucesso"
        Public Const msg_delete_error As String = "Erro ao anular documento."
        Public Const msg_deleted = "Documento anulado."
    End Structure

#End Region ' Attributes

#Region "Properties"
#End Region ' Properties

    Partial Public Class Formula
        Partial Public Class Linha
            '------------------------------------------------------------------------------------------
            '                                       Atributos
            '------------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------
            '                                       Funções privadas
            '------------------------------------------------------------------------------------------
            Private Sub getdata(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing)
                ' A private connection is always created and opened, even when conn is supplied,
                ' because the Finally block below closes only this one.
                Dim localConn As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd As New SqlCommand

                localConn.Open()
                ' If(conn, localConn) takes the caller's connection whenever it is not Nothing. A
                ' supplied trans must belong to that same connection, because SqlClient rejects a
                ' transaction from a different connection when the command runs.
                cmd.Connection = If(conn, localConn)
                If trans IsNot Nothing Then cmd.Transaction = trans

                Try
                    cmd.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strComponente, strTipoComponente, strDescricaoComponente, fltPercentagem, bitEstufar, " & _
                                        "fltEstufarTemp, intEstufarDuracao, fltQtdNecessaria, " & _
                                        "updateStamp, dtmDataRegisto, strUserRegisto, " & _
                                        "dtmDataAlteracao, strUserAlteracao, bitEliminado, " & _
                                        "dtmDataEliminado, strUserEliminado " & _
                                        "FROM Mov_OrdensFabrico_Formula " & _
                                        "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strComponente = @Componente"
                    ' These five key fields must already be set before the call, since they alone
                    ' select the row.
                    cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                    cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                    cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                    cmd.Parameters.Add("@Numero", SqlDbType.VarChar).Value = _Numero
                    cmd.Parameters.Add("@Componente", SqlDbType.VarChar).Value = _Componente

                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        ' The result of Read is not checked. If no row matches, the first
                        ' reader(...) access throws InvalidOperationException. If several rows
                        ' match, only the first is loaded.
                        reader.Read()

                        _Id = reader("intId")
                        _CodEmp = reader("strCodEmp")
                        _TipoDoc = reader("strTipoDoc")
                        _Ano = reader("strAno")
                        _Numero = reader("intNumero")
                        _Componente = reader("strComponente")
                        ' A NULL in either of these two text columns becomes an empty string
                        ' rather than DBNull.
                        _TipoComponente = If(IsDBNull(reader("strTipoComponente")), "", reader("strTipoComponente"))
                        _DescricaoComponente = If(IsDBNull(reader("strDescricaoComponente")), "", reader("strDescricaoComponente"))
                        ' Unlike the two columns above, this value and the other unwrapped columns
                        ' are read with no DBNull check.
                        _Percentagem = reader("fltPercentagem")
                        ' If any read or conversion in this block throws, for example on a NULL,
                        ' the remaining assignments in the block are skipped. Those fields then
                        ' keep their previous values, and the error is discarded.
                        Try
                            _Estufar = reader("bitEstufar")
                            _EstufarTemperatura = reader("fltEstufarTemp")
                            _EstufarDuracao = reader("intEstufarDuracao")
                        Catch ex As Exception

                        End Try
                        _QtdNecessaria = reader("fltQtdNecessaria")
                        ' Registration date and user follow the same rule: if the date fails, the
                        ' user is left unassigned too.
                        Try
                            _DataRegisto = reader("dtmDataRegisto")
                            _UserRegisto = reader("strUserRegisto")
                        Catch ex As Exception

                        End Try
                        Try
                            _DataAlteracao = reader("dtmDataAlteracao")
                            _UserAlteracao = reader("strUserAlteracao")
                        Catch ex As Exception

                        End Try
                        _Eliminado = reader("bitEliminado")
                        ' Deletion date and user are usually empty for a line that is not deleted,
                        ' so a failure here leaves both as they were.
                        Try
                            _DataEliminado = reader("dtmDataEliminado")
                            _UserEliminado = reader("strUserEliminado")
                        Catch ex As Exception

                        End Try
                        ' The row's update stamp is stored with the loaded values.
                        _Timestamp = reader("updateStamp")

                        reader.Close()
                    End Using
                Catch ex As Exception
                    ' Rethrows with the original stack trace; the Finally block still closes the
                    ' private connection first.
                    Throw
                Finally
                    ' Only the private connection is closed here. A caller-supplied connection
                    ' stays open and remains the caller's to close.
                    localConn.Close()
                    cmd = Nothing
                    localConn = Nothing
                End Try
            End Sub

            '------------------------------------------------------------------------------------------
            '                                           Estruturas
            '------------------------------------------------------------------------------------------

            Public Structure Mensagens
                ''' <summary>
                ''' These are the line-level counterparts of the document messages. Inside Linha, an
                ''' unqualified Mensagens resolves to this nested structure, not the outer one.
                ''' </summary>
                Public Const msg_invalid_tipo_doc As String = "Tipo de documento não válido."
                Public Const msg_invalid_ano As String = "Data de documento não válida."
                Public Const msg_invalid_artigo As String = "Artigo não válido."
                Public Const msg_invalid_componente As String = "Componente não válido."
                Public Const msg_alteracoes_externas As String = "O documento sofreu alterações externas."

                Public Const msg_save_success As String = "Linha gravada com sucesso."
                Public Const msg_save_error As String = "Erro ao gravar linha."
                Public Const msg_save_duplicated = "Erro ao gravar linha. Chave duplicada."


                Public Const msg_delete_success As String = "Linha anulada com sucesso"
                Public Const msg_delete_error As String = "Erro ao anular linha."
                Public Const msg_deleted = "Linha anulada."
            End Structure

        End Class
    End Class

End Class
