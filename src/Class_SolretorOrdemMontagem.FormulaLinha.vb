' Loads, saves, soft-deletes and restores the rows of Mov_OrdensMontagem_ArvoreFormula for one
' assembly-order document, with each row held in a Linha object. The Shared readers GetLinhas,
' GetID and GetTimeStamp pass any error on to the caller. The instance path grava runs
' validate_save, lets isNew choose between insert and update, and then calls getdata. elimina and
' recupera_eliminado run validate_delete, which calls getdata and compares _Eliminado, before
' delete flips bitEliminado. insert, update and delete report failure through message and a False
' result, and the last command's row count is kept in afected_rows.
Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemMontagem
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

    Partial Public Class Formula

        ''' <summary>
        ''' Classe que gere Linhas da Array de Formula
        ''' </summary>
        Partial Public Class Linha


#Region "Propriedades e Construtor"

            ''' <summary>
            ''' Puts every field into a neutral state: text fields empty, key and quantity numbers
            ''' 0, and the two article ids -1. DataRegisto, DataAlteracao and DataEliminado are not
            ''' set here. With _Id at 0, a first call to grava asks isNew whether a row with intId 0
            ''' exists.
            ''' </summary>
            Public Sub New()

                _Id = 0
                _CodEmp = String.Empty
                _TipoDoc = String.Empty
                _Ano = String.Empty
                _Numero = 0
                _Artigo = String.Empty
                _Composto = String.Empty
                _Operacao = String.Empty
                ' IdArtigo and IdComposto start at -1, not 0. A line saved without setting them is
                ' inserted with -1 in intIdArtigo and intIdComposto.
                _IdArtigo = -1
                _IdComposto = -1
                _NomeComposto = String.Empty
                _Fator = 0
                _QtdProduzir = 0
                _QtdNecessaria = 0
                _QtdStock = 0
                _QtdFalta = 0
                ' Nothing here makes insert and update write DBNull to dtmDataQtds, so an unset
                ' date becomes a NULL column and not a zero date.
                _DataQtds = Nothing
                ' Stays Nothing until GetLinhas fills it from updateStamp. insert and update never
                ' send it.
                _Timestamp = Nothing
                _UserRegisto = String.Empty
                _UserAlteracao = String.Empty
                _Eliminado = False
                _UserEliminado = String.Empty

                ' Defaults to True, so a line created here and saved without changes is stored
                ' with bitProduzidoLinha = 1.
                _ProduzidoLinha = True

                ' message and afected_rows describe only the last operation. grava resets
                ' afected_rows but not message, so text from an earlier call can remain.
                message = String.Empty
                afected_rows = 0

            End Sub


            ''' <summary>
            ''' Row key (intId). isNew, update and delete all locate the row by this value alone.
            ''' grava inserts when no row has it.
            ''' </summary>
            Public Property Id As Integer
                Get
                    Return _Id
                End Get
                Set(ByVal value As Integer)
                    _Id = value
                End Set
            End Property

            ''' <summary>
            ''' First of the four document key fields (CodEmp, TipoDoc, Ano, Numero) that GetLinhas,
            ''' GetID and GetTimeStamp filter on. validate_save and validate_delete reject a blank
            ''' value.
            ''' </summary>
            Public Property CodEmp As String
                Get
                    Return _CodEmp
                End Get
                Set(ByVal value As String)
                    _CodEmp = value
                End Set
            End Property

            Public Property TipoDoc As String
                Get
                    Return _TipoDoc
                End Get
                Set(ByVal value As String)
                    _TipoDoc = value
                End Set
            End Property

            ''' <summary>
            ''' Held and sent as text (VarChar), not as a number, in every query of this file.
            ''' </summary>
            Public Property Ano As String
                Get
                    Return _Ano
                End Get
                Set(ByVal value As String)
                    _Ano = value
                End Set
            End Property

            ''' <summary>
            ''' Both validate_save and validate_delete reject values below 1. They return False
            ''' without setting message.
            ''' </summary>
            Public Property Numero As Integer
                Get
                    Return _Numero
                End Get
                Set(ByVal value As Integer)
                    _Numero = value
                End Set
            End Property

            ''' <summary>
            ''' Written only by insert. update's SET list does not include strCodArtigo, so changing
            ''' this after the row exists has no effect in the database.
            ''' </summary>
            Public Property Artigo As String
                Get
                    Return _Artigo
                End Get
                Set(ByVal value As String)
                    _Artigo = value
                End Set
            End Property

            ''' <summary>
            ''' Unlike Artigo and Operacao, this is in update's SET list, so an existing row can be
            ''' moved to another compound code.
            ''' </summary>
            Public Property Composto As String
                Get
                    Return _Composto
                End Get
                Set(ByVal value As String)
                    _Composto = value
                End Set
            End Property

            ''' <summary>
            ''' Not checked by validate_save, so it may be empty. Like Artigo, it is only written on
            ''' insert. GetID matches on it exactly, together with Artigo and Composto.
            ''' </summary>
            Public Property Operacao As String
                Get
                    Return _Operacao
                End Get
                Set(ByVal value As String)
                    _Operacao = value
                End Set
            End Property

            ''' <summary>
            ''' Written on insert only. update does not change intIdArtigo or intIdComposto.
            ''' </summary>
            Public Property IdArtigo As Integer
                Get
                    Return _IdArtigo
                End Get
                Set(ByVal value As Integer)
                    _IdArtigo = value
                End Set
            End Property

            Public Property IdComposto As Integer
                Get
                    Return _IdComposto
                End Get
                Set(ByVal value As Integer)
                    _IdComposto = value
                End Set
            End Property

            Public Property NomeComposto As String
                Get
                    Return _NomeComposto
                End Get
                Set(ByVal value As String)
                    _NomeComposto = value
                End Set
            End Property

            ''' <summary>
            ''' The quantity fields are sent as SqlDbType.Decimal. GetLinhas assigns the reader's
            ''' object values to these Decimal properties by implicit conversion.
            ''' </summary>
            Public Property Fator As Decimal
                Get
                    Return _Fator
                End Get
                Set(ByVal value As Decimal)
                    _Fator = value
                End Set
            End Property

            ''' <summary>
            ''' Maps to the column fltQtd, both on read and on write.
            ''' </summary>
            Public Property QtdProduzir As Decimal
                Get
                    Return _QtdProduzir
                End Get
                Set(ByVal value As Decimal)
                    _QtdProduzir = value
                End Set
            End Property

            Public Property QtdNecessaria As Decimal
                Get
                    Return _QtdNecessaria
                End Get
                Set(ByVal value As Decimal)
                    _QtdNecessaria = value
                End Set
            End Property

            Public Property QtdStock As Decimal
                Get
                    Return _QtdStock
                End Get
                Set(ByVal value As Decimal)
                    _QtdStock = value
                End Set
            End Property

            Public Property QtdFalta As Decimal
                Get
                    Return _QtdFalta
                End Get
                Set(ByVal value As Decimal)
                    _QtdFalta = value
                End Set
            End Property

            ''' <summary>
            ''' The only nullable date of the line. GetLinhas leaves it Nothing when dtmDataQtds is
            ''' NULL, because the cast throws inside its own Try.
            ''' </summary>
            Public Property DataQtds As Date?
                Get
                    Return _DataQtds
                End Get
                Set(ByVal value As Date?)
                    _DataQtds = value
                End Set
            End Property

            ''' <summary>
            ''' Holds the row's updateStamp bytes as read by GetLinhas. update selects only by
            ''' intId, so this value is not compared when saving.
            ''' </summary>
            Public Property Timestamp() As Byte()
                Get
                    Return _Timestamp
                End Get
                Set(ByVal value As Byte())
                    _Timestamp = value
                End Set
            End Property

            ''' <summary>
            ''' The database sets dtmDataRegisto with GETDATE() on insert. This property is only
            ''' filled when reading and is never sent.
            ''' </summary>
            Public Property DataRegisto As Date
                Get
                    Return _DataRegisto
                End Get
                Set(ByVal value As Date)
                    _DataRegisto = value
                End Set
            End Property

            Public Property UserRegisto As String
                Get
                    Return _UserRegisto
                End Get
                Set(ByVal value As String)
                    _UserRegisto = value
                End Set
            End Property

            ''' <summary>
            ''' Set by GETDATE() in update. insert leaves dtmDataAlteracao and strUserAlteracao
            ''' unset.
            ''' </summary>
            Public Property DataAlteracao As Date
                Get
                    Return _DataAlteracao
                End Get
                Set(ByVal value As Date)
                    _DataAlteracao = value
                End Set
            End Property

            Public Property UserAlteracao As String
                Get
                    Return _UserAlteracao
                End Get
                Set(ByVal value As String)
                    _UserAlteracao = value
                End Set
            End Property

            ''' <summary>
            ''' Soft-delete flag. GetLinhas hides rows with bitEliminado = 1 unless
            ''' incluirEliminadas is True. insert and update also write dtmDataEliminado and
            ''' strUserEliminado from it.
            ''' </summary>
            Public Property Eliminado As Boolean
                Get
                    Return _Eliminado
                End Get
                Set(ByVal value As Boolean)
                    _Eliminado = value
                End Set
            End Property

            ''' <summary>
            ''' When the line is eliminated, GETDATE() is written in SQL; when it is restored, NULL
            ''' is written. This value is never sent from here.
            ''' </summary>
            Public Property DataEliminado As Date
                Get
                    Return _DataEliminado
                End Get
                Set(ByVal value As Date)
                    _DataEliminado = value
                End Set
            End Property

            ''' <summary>
            ''' On every save or delete it is written from Class_SolretorGlobais.GlobalUtilizador
            ''' when eliminated and as DBNull otherwise, so this property's own value is not sent.
            ''' </summary>
            Public Property UserEliminado As String
                Get
                    Return _UserEliminado
                End Get
                Set(ByVal value As String)
                    _UserEliminado = value
                End Set
            End Property

            ''' <summary>
            ''' Stored in bitProduzidoLinha. GetLinhas reads it with no inner Try, so a NULL column
            ''' makes the whole read fail.
            ''' </summary>
            Public Property ProduzidoLinha As Boolean
                Get
                    Return _ProduzidoLinha
                End Get
                Set(ByVal value As Boolean)
                    _ProduzidoLinha = value
                End Set
            End Property


            ''' <summary>
            ''' Receives the user-facing text set by validate_save, validate_delete, elimina,
            ''' insert, update and delete. On a failed insert, update or delete it also carries the
            ''' exception message.
            ''' </summary>
            Public Property message As String

            ''' <summary>
            ''' N.º de Registos afetados
            ''' </summary>
            Public Property afected_rows As Integer


#End Region

#Region "Funções Shared/Get"

            ''' <summary>
            ''' Retorna as Linha de ficheiro Linha para um documento
            ''' </summary>
            ''' <param name="codEmp">código da empresa</param>
            ''' <param name="tipoDoc">tipo de documento</param>
            ''' <param name="ano">ano do documento</param>
            ''' <param name="numero">Numero do documento</param>
            Public Shared Function GetLinhas(codEmp As String,
                                             tipoDoc As String, ano As String, numero As Integer,
                                             Optional ByVal incluirEliminadas As Boolean = False,
                                             Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As List(Of Linha)
                ' Any error while opening, querying or reading is passed on to the caller, so an
                ' empty list means that the document has no lines.
                Dim linhas As New List(Of Linha)
                ' A private connection is created and opened even when the caller supplies conn.
                ' In that case the command runs on conn, and db1 is only opened and closed again
                ' in Finally.
                Dim db1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim dc1 As New SqlCommand

                db1.Open()
                ' Passing conn lets the read take part in the caller's work. A trans given without
                ' its matching conn would be attached to a command on db1, and SqlClient rejects
                ' that when the command runs.
                If conn Is Nothing Then
                    dc1.Connection = db1
                Else
                    dc1.Connection = conn
                End If
                If trans IsNot Nothing Then dc1.Transaction = trans

                Try

                    ' The eliminated filter is added to the SQL text, not as a parameter. With
                    ' incluirEliminadas False, the statement ends "intNumero = @Numero AND
                    ' bitEliminado = 0"; with True, it stops at "intNumero = @Numero".
                    dc1.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, " & _
                        "strCodArtigo, strCodComposto, strOperacao, intIdArtigo, intIdComposto, strNomeComposto, fltFator, " & _
                        "fltQtd, fltQtdNecessaria, fltQtdStock, fltQtdFalta, dtmDataQtds, bitProduzidoLinha, updateStamp, " & _
                        "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " & _
                        "FROM Mov_OrdensMontagem_ArvoreFormula " & _
                        "WHERE strCodEmp = @CodEmp AND " & _
                            "strTipoDoc = @TipoDoc AND " & _
                            "strAno = @Ano AND " & _
                            "intNumero = @Numero" & If(incluirEliminadas, "", " AND bitEliminado = 0")

                    ' All key values go in as typed parameters, so a code containing a quote is
                    ' matched literally and not spliced into the SQL.
                    dc1.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
                    dc1.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
                    dc1.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
                    dc1.Parameters.Add("@Numero", SqlDbType.Int).Value = numero

                    ' Rows come back in no specified order, because the query has no ORDER BY.
                    ' Callers get them in whatever order SQL Server returns.
                    Using dr1 As SqlDataReader = dc1.ExecuteReader
                        While dr1.Read

                            Dim linha As New Linha

                            ' These assignments have no inner Try. A NULL in any of these columns
                            ' throws, and the outer Catch passes the error on to the caller
                            ' instead of returning a partial list.
                            linha.Id = dr1("intId")
                            linha.CodEmp = dr1("strCodEmp")
                            linha.TipoDoc = dr1("strTipoDoc")
                            linha.Ano = dr1("strAno")
                            linha.Numero = dr1("intNumero")
                            linha.Artigo = dr1("strCodArtigo")
                            linha.Composto = dr1("strCodComposto")
                            linha.Operacao = dr1("strOperacao")
                            linha.IdArtigo = dr1("intIdArtigo")
                            linha.IdComposto = dr1("intIdComposto")
                            linha.NomeComposto = dr1("strNomeComposto")
                            linha.Fator = dr1("fltFator")
                            linha.QtdProduzir = dr1("fltQtd")
                            linha.QtdNecessaria = dr1("fltQtdNecessaria")
                            linha.QtdStock = dr1("fltQtdStock")
                            linha.QtdFalta = dr1("fltQtdFalta")
                            ' The bit column is assigned to a Boolean. A NULL here throws like the
                            ' other columns read without a Try.
                            linha.ProduzidoLinha = dr1("bitProduzidoLinha")

                            ' DBNull cannot be converted to Date?, so a NULL dtmDataQtds throws
                            ' here. The empty Catch leaves DataQtds at Nothing and reading goes
                            ' on.
                            Try
                                linha.DataQtds = dr1("dtmDataQtds")
                            Catch ex As Exception
                            End Try

                            ' Date and user share one Try. If dtmDataRegisto is NULL, the throw
                            ' skips strUserRegisto as well, so UserRegisto keeps the constructor's
                            ' empty string even when the column has a value.
                            Try
                                linha.DataRegisto = dr1("dtmDataRegisto")
                                linha.UserRegisto = dr1("strUserRegisto")
                            Catch ex As Exception
                            End Try

                            ' Same pairing as above. A row never updated has a NULL
                            ' dtmDataAlteracao, so UserAlteracao stays empty for it.
                            Try
                                linha.DataAlteracao = dr1("dtmDataAlteracao")
                                linha.UserAlteracao = dr1("strUserAlteracao")
                            Catch ex As Exception
                            End Try

                            ' Read outside any Try, so a NULL bitEliminado fails the whole call.
                            linha.Eliminado = dr1("bitEliminado")

                            ' A row that was never eliminated, or was restored, has NULL
                            ' dtmDataEliminado. That throw also skips strUserEliminado, so both
                            ' keep their defaults.
                            Try
                                linha.DataEliminado = dr1("dtmDataEliminado")
                                linha.UserEliminado = dr1("strUserEliminado")
                            Catch ex As Exception
                            End Try

                            ' Read last, with no Try. A NULL updateStamp would fail the call after
                            ' all other fields of the row were read.
                            linha.Timestamp = dr1("updateStamp")

                            linhas.Add(linha)
                        End While
                        ' Closing explicitly before End Using is harmless, because the Using block
                        ' also disposes the reader.
                        dr1.Close()
                    End Using

                Catch ex As Exception
                    Throw
                Finally
                    ' Only the private connection is closed. A caller's conn is left open for the
                    ' rest of its transaction.
                    db1.Close()

                    dc1 = Nothing
                    db1 = Nothing
                End Try

                Return linhas
            End Function

            ''' <summary>
            ''' Retorna numa linha de ficheiro Linha para um documento
            ''' </summary>
            ''' <param name="codEmp">código da empresa</param>
            ''' <param name="tipoDoc">tipo de documento</param>
            ''' <param name="ano">ano do documento</param>
            ''' <param name="numero">Numero do documento</param>
            ''' <param name="artigo">Artigo</param>
            ''' <param name="composto">Composto</param>
            ''' <param name="operacao">Operação</param>
            Public Shared Function GetID(codEmp As String,
                                         tipoDoc As String, ano As String, numero As Integer,
                                         artigo As String, composto As String, operacao As String,
                                         Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Integer

                ' Returns 0 when no row matches, because ExecuteScalar then yields Nothing. Any
                ' error is passed on to the caller. If several rows match,
                ' ExecuteScalar returns the intId of whichever row comes first.
                Dim id As Integer = 0

                ' Same connection pattern as GetLinhas: db1 is always opened, and the caller's
                ' conn is used for the command when given.
                Dim db1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim dc1 As New SqlCommand

                db1.Open()
                If conn Is Nothing Then
                    dc1.Connection = db1
                Else
                    dc1.Connection = conn
                End If
                If trans IsNot Nothing Then dc1.Transaction = trans

                Try
                    ' The lookup includes the eliminated flag in no way, so an eliminated row with
                    ' the same seven key values is still found.
                    dc1.CommandText = "SELECT intId FROM Mov_OrdensMontagem_ArvoreFormula " & _
                    "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND " & _
                        "strAno = @Ano AND intNumero = @Numero AND " & _
                        "strCodArtigo = @Artigo AND strCodComposto = @Composto AND " & _
                        "strOperacao = @Operacao"

                    dc1.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
                    dc1.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
                    dc1.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
                    dc1.Parameters.Add("@Numero", SqlDbType.Int).Value = numero
                    dc1.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = artigo
                    dc1.Parameters.Add("@Composto", SqlDbType.VarChar).Value = composto
                    dc1.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = operacao

                    ' The Object from ExecuteScalar is converted implicitly to Integer. Nothing
                    ' becomes 0, which is why 0 means "not found".
                    id = dc1.ExecuteScalar

                Catch ex As Exception
                    Throw
                Finally
                    ' The caller's connection is untouched here, so it can keep using its
                    ' transaction after this lookup.
                    db1.Close()

                    dc1 = Nothing
                    db1 = Nothing
                End Try

                Return id
            End Function

            ''' <summary>
            ''' Always runs on its own connection, outside any transaction. It filters by document
            ''' only, not by line, so it returns the updateStamp of the first row the query yields
            ''' for that document. It returns Nothing when there are no rows or the value is DBNull,
            ''' and any error is passed on to the caller.
            ''' </summary>
            Public Shared Function GetTimeStamp(codEmp As String, tipoDoc As String, ano As String, numero_Int As Integer) As Byte()
                ' Starts as Nothing, so a failed TryCast (no row or DBNull) returns Nothing.
                Dim value() As Byte = Nothing
                ' Unlike the other readers, this one takes no conn or trans. It cannot see rows
                ' inserted by a caller's open transaction, and it may wait on that transaction's
                ' locks.
                Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim comm As New SqlCommand
                Try
                    conn.Open()
                    comm.Connection = conn
                    comm.CommandText = "SELECT updateStamp FROM Mov_OrdensMontagem_ArvoreFormula " & _
                         "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND " & _
                             "strAno = @Ano AND intNumero = @Numero"

                    comm.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
                    comm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
                    comm.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
                    comm.Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int

                    value = TryCast(comm.ExecuteScalar, Byte())
                Catch ex As Exception
                    Throw
                Finally
                    conn.Close()

                    comm = Nothing
                    conn = Nothing
                End Try

                Return value
            End Function

            ''' <summary>
            ''' Uses only this line's document key fields and ignores _Id. The stamp returned may
            ''' belong to another line of the same document.
            ''' </summary>
            Public Function GetTimeStamp() As Byte()
                Return GetTimeStamp(_CodEmp, _TipoDoc, _Ano, _Numero)
            End Function


#End Region

#Region "Métodos Partilhados"

            ''' <summary>
            ''' Returns True when no row has this _Id. A line still at the constructor's Id of 0
            ''' counts as new as long as no row has intId 0. Any error is passed on to the caller,
            ''' so grava does not go down either path.
            ''' </summary>
            Private Function isNew(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                ' Starts as True, but any exception below is rethrown, so this default is never
                ' returned on failure.
                isNew = True

                Dim db1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim dc1 As New SqlCommand

                'Open connection.
                db1.Open()
                ' Runs on the caller's connection and transaction when they are given. A row
                ' inserted earlier in the same open transaction is therefore seen as existing.
                If conn Is Nothing Then
                    dc1.Connection = db1
                Else
                    dc1.Connection = conn
                End If
                If trans IsNot Nothing Then dc1.Transaction = trans

                Try

                    ' Returns a single bit. For example, _Id = 15 with a matching row yields 0, so
                    ' isNew is False and grava updates; _Id = 15 with no row yields 1, so grava
                    ' inserts.
                    dc1.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * " & _
                                        "FROM Mov_OrdensMontagem_ArvoreFormula WHERE intId = @ID) " & _
                                        "THEN CAST(0 AS BIT) " & _
                                        "ELSE CAST(1 AS BIT) " & _
                                        "END"

                    dc1.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

                    ' The BIT scalar arrives as a Boolean and is assigned directly to the result.
                    isNew = dc1.ExecuteScalar()

                Catch ex As Exception
                    Throw
                Finally
                    db1.Close()

                    dc1 = Nothing
                    db1 = Nothing
                End Try

            End Function

            ''' <summary>
            ''' Função que grava o registo
            ''' </summary>
            ''' <returns>True - sucesso
            ''' False - insucesso</returns>
            Public Function grava(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                ' False is the result whenever validation fails, before any database work.
                grava = False

                afected_rows = 0

                ' On failure, message holds validate_save's text, except for the Numero check,
                ' which sets none.
                If Not validate_save() Then
                    Exit Function
                End If

                ' isNew, insert/update and getdata all receive the same conn and trans, so the
                ' whole save can be committed or rolled back by the caller.
                If isNew(conn, trans) = True Then
                    ' insert does not read back the generated intId. _Id after an insert is
                    ' whatever the following getdata call leaves in it.
                    grava = insert(conn, trans)
                Else
                    grava = update(conn, trans)
                End If

                ' Runs whether or not the insert or update succeeded.
                getdata(conn, trans)

                Return grava
            End Function

            ''' <summary>
            ''' Takes no conn or trans. validate_delete, delete and getdata all run on their own
            ''' connections, outside any caller transaction.
            ''' </summary>
            Public Function elimina() As Boolean
                elimina = False
                afected_rows = 0
                message = String.Empty

                ' True asks delete to mark the row eliminated, and validate_delete to refuse a
                ' line that is already eliminated.
                Dim virtual_delete As Boolean = True

                ' validate_delete calls getdata before checking, so the decision uses freshly
                ' loaded state and not whatever the caller last set.
                If Not validate_delete(virtual_delete) Then
                    Exit Function
                End If

                If _Eliminado = True Then
                    message = "Linha anulada."
                    Exit Function
                End If

                ' delete returns True even when its UPDATE matched no row. afected_rows then shows
                ' 0.
                elimina = delete(virtual_delete)

                getdata()

                Return elimina
            End Function

            Public Function recupera_eliminado() As Boolean
                recupera_eliminado = False
                afected_rows = 0
                message = String.Empty

                ' False asks delete to clear the flag, and validate_delete to refuse a line that
                ' is not eliminated.
                Dim virtual_delete As Boolean = False

                If Not validate_delete(virtual_delete) Then
                    Exit Function
                End If

                recupera_eliminado = delete(virtual_delete)

                ' Refreshes after the restore, whether or not delete succeeded.
                getdata()

                Return recupera_eliminado
            End Function

            ''' <summary>
            ''' Checks run in a fixed order and stop at the first failure, so message names only the
            ''' first problem found. Operacao, quantities and ids are not checked.
            ''' </summary>
            Private Function validate_save() As Boolean

                If String.IsNullOrWhiteSpace(_CodEmp) Then
                    message = "Erro ao gravar linha."
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_TipoDoc) Then
                    message = "Tipo de documento não válido."
                    Return False
                End If


                If String.IsNullOrWhiteSpace(_Ano) Then
                    message = "Data de documento não válida."
                    Return False
                End If


                ' No message is set here, so message keeps any earlier text, because grava does
                ' not clear it.
                If _Numero < 1 Then Return False

                If String.IsNullOrWhiteSpace(_Artigo) Then
                    message = "Artigo não válido."
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_Composto) Then
                    message = "Artigo Composto não válido."
                    Return False
                End If

                Return True

            End Function

            ''' <summary>
            ''' eliminar is the target state: True for elimina, False for recupera_eliminado. The
            ''' check fails when the line is already in that state.
            ''' </summary>
            Private Function validate_delete(ByVal eliminar As Boolean) As Boolean

                ' The only check that fails without setting message.
                If String.IsNullOrWhiteSpace(_CodEmp) Then
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_TipoDoc) Then
                    message = "Tipo de documento não válido."
                    Return False
                End If


                If String.IsNullOrWhiteSpace(_Ano) Then
                    message = "Data de documento não válida."
                    Return False
                End If


                If String.IsNullOrWhiteSpace(_Artigo) Then
                    message = "Artigo não válido."
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_Composto) Then
                    message = "Artigo Composto não válido."
                    Return False
                End If

                If _Numero < 1 Then Return False

                ' Reloads before the state check, so a line changed elsewhere since it was read is
                ' judged by its current database value.
                getdata()

                ' Example: elimina passes True; if the stored bitEliminado is already 1,
                ' _Eliminado = True equals eliminar and the call stops. recupera_eliminado passes
                ' False and stops when the line is not eliminated.
                If _Eliminado = eliminar Then
                    message = "Linha anulada."
                    Return False
                End If


                Return True
            End Function

#End Region


#Region "Métodos Sql"

            ''' <summary>
            ''' Insere um registo
            ''' </summary>
            ''' <returns>True - sucesso
            ''' False - insucesso</returns>
            Private Function insert(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                ' Reset to False only in Catch, so success is the default once the command runs.
                insert = True

                Dim db1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim dc1 As New SqlCommand

                'Open connection.
                db1.Open()
                If conn Is Nothing Then
                    dc1.Connection = db1
                Else
                    dc1.Connection = conn
                End If
                If trans IsNot Nothing Then dc1.Transaction = trans

                Try

                    ' intId is not in the column list, so its value comes from the database.
                    ' dtmDataAlteracao and strUserAlteracao are left unset on a new row.
                    dc1.CommandText = "INSERT INTO Mov_OrdensMontagem_ArvoreFormula (strCodEmp, strTipoDoc, strAno, intNumero, " & _
                                        "strCodArtigo, strCodComposto, strOperacao, intIdArtigo, intIdComposto, strNomeComposto, fltFator, " & _
                                        "fltQtd, fltQtdNecessaria, fltQtdStock, fltQtdFalta, dtmDataQtds, bitProduzidoLinha, " & _
                                        "bitEliminado, dtmDataEliminado, strUserEliminado, dtmDataRegisto, strUserRegisto) " & _
                                        "VALUES (@CodigoEmp, @TipoDoc, @Ano, @Numero, @Artigo, @Composto, @Operacao, @IdArtigo, @IdComposto, " & _
                                            "@NomeComposto, @Fator, @Qtd, @QtdNecessaria, @QtdStock, @QtdFalta, @DataQtds, @ProduzidoLinha, " & _
                                            "@Eliminado, " & If(_Eliminado, "GETDATE()", "NULL") & ", @UserEliminado, GETDATE(), @UserRegisto" & _
                                        ")"

                    dc1.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = _CodEmp
                    dc1.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                    dc1.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                    dc1.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                    dc1.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo
                    dc1.Parameters.Add("@Composto", SqlDbType.VarChar).Value = _Composto
                    dc1.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = _Operacao

                    dc1.Parameters.Add("@IdArtigo", SqlDbType.Int).Value = _IdArtigo
                    dc1.Parameters.Add("@IdComposto", SqlDbType.Int).Value = _IdComposto
                    dc1.Parameters.Add("@NomeComposto", SqlDbType.VarChar).Value = _NomeComposto

                    dc1.Parameters.Add("@Fator", SqlDbType.Decimal).Value = _Fator
                    dc1.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = _QtdProduzir
                    dc1.Parameters.Add("@QtdNecessaria", SqlDbType.Decimal).Value = _QtdNecessaria
                    dc1.Parameters.Add("@QtdStock", SqlDbType.Decimal).Value = _QtdStock
                    dc1.Parameters.Add("@QtdFalta", SqlDbType.Decimal).Value = _QtdFalta
                    ' If(...) yields an Object, so either DBNull or the boxed date reaches the
                    ' DateTime parameter.
                    dc1.Parameters.Add("@DataQtds", SqlDbType.DateTime).Value = If(_DataQtds Is Nothing, DBNull.Value, _DataQtds)
                    dc1.Parameters.Add("@ProduzidoLinha", SqlDbType.Bit).Value = _ProduzidoLinha

                    dc1.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
                    ' The eliminating user is recorded only when the line is inserted already
                    ' eliminated; otherwise it is NULL.
                    dc1.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(_Eliminado, Class_SolretorGlobais.GlobalUtilizador, DBNull.Value)

                    ' The registering user always comes from the shared global and never from
                    ' UserRegisto.
                    dc1.Parameters.Add("@UserRegisto", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                    ' A successful insert normally reports 1 here.
                    afected_rows = dc1.ExecuteNonQuery
                    insert = True

                Catch ex As Exception
                    message = "Erro ao gravar linha." & vbCrLf & "ERROR: " & ex.Message

                    If TypeOf ex Is SqlException Then
                        ' 2627 is SQL Server's error for a PRIMARY KEY or UNIQUE constraint
                        ' violation, so a row with duplicate key values gets a specific message.
                        If DirectCast(ex, SqlException).Number = 2627 Then
                            message = "Erro ao gravar linha. Chave duplicada." & "ERROR: " & ex.Message
                        End If
                    End If

                    ' Errors are not rethrown. grava returns False, and the caller must read
                    ' message.
                    insert = False
                Finally
                    db1.Close()

                    dc1 = Nothing
                    db1 = Nothing
                End Try

            End Function

            ''' <summary>
            ''' Atualiza os dados de um registo
            ''' </summary>
            ''' <param name="conn">SqlConnection para efetuar a pesquisa com transaction.</param>
            ''' <param name="trans">SqlTransaction para efetuar a pesquisa.</param>
            ''' <returns>
            ''' True - sucesso
            ''' False - insucesso
            ''' </returns>
            Private Function update(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                update = True

                Dim db1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim dc1 As New SqlCommand

                'Open connection.
                db1.Open()
                If conn Is Nothing Then
                    dc1.Connection = db1
                Else
                    dc1.Connection = conn
                End If
                If trans IsNot Nothing Then dc1.Transaction = trans

                Try

                    ' Only these columns change. The document key, strCodArtigo, strOperacao, both
                    ' article ids and the registration columns stay as inserted.
                    dc1.CommandText = "UPDATE Mov_OrdensMontagem_ArvoreFormula " & _
                                        "SET strCodComposto = @Composto, strNomeComposto = @NomeComposto, " & _
                                            "fltFator = @Fator, fltQtd = @Qtd, fltQtdNecessaria = @QtdNecessaria, " & _
                                            "fltQtdStock = @QtdStock, fltQtdFalta = @QtdFalta, dtmDataQtds = @DataQtds, " & _
                                            "bitProduzidoLinha = @ProduzidoLinha, " & _
                                            "bitEliminado = @Eliminado, dtmDataEliminado = " & If(_Eliminado, "GETDATE()", "NULL") & ", " & _
                                            "strUserEliminado = @UserEliminado, " & _
                                            "dtmDataAlteracao = GETDATE(), strUserAlteracao = @UserAlteracao " & _
                                        "WHERE intId = @ID"

                    dc1.Parameters.Add("@Composto", SqlDbType.VarChar).Value = _Composto
                    dc1.Parameters.Add("@NomeComposto", SqlDbType.VarChar).Value = _NomeComposto
                    dc1.Parameters.Add("@Fator", SqlDbType.Decimal).Value = _Fator
                    dc1.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = _QtdProduzir
                    dc1.Parameters.Add("@QtdNecessaria", SqlDbType.Decimal).Value = _QtdNecessaria
                    dc1.Parameters.Add("@QtdStock", SqlDbType.Decimal).Value = _QtdStock
                    dc1.Parameters.Add("@QtdFalta", SqlDbType.Decimal).Value = _QtdFalta
                    dc1.Parameters.Add("@DataQtds", SqlDbType.DateTime).Value = If(_DataQtds Is Nothing, DBNull.Value, _DataQtds)
                    dc1.Parameters.Add("@ProduzidoLinha", SqlDbType.Bit).Value = _ProduzidoLinha
                    dc1.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado

                    ' The altering user always comes from the shared global, not from
                    ' UserAlteracao.
                    dc1.Parameters.Add("@UserAlteracao", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                    dc1.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(_Eliminado, Class_SolretorGlobais.GlobalUtilizador, DBNull.Value)
                    ' The only filter is intId. With no matching row, afected_rows is 0 and the
                    ' function still returns True.
                    dc1.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

                    afected_rows = dc1.ExecuteNonQuery
                    update = True

                Catch ex As Exception
                    ' As in insert, errors are reported through message and a False result, not
                    ' thrown.
                    update = False
                    message = "Erro ao gravar linha." & vbCrLf & "ERROR: " & ex.Message
                Finally
                    db1.Close()

                    dc1 = Nothing
                    db1 = Nothing
                End Try

            End Function

            ''' <summary>
            ''' Anula um registo
            ''' </summary>
            ''' <returns>True - sucesso
            ''' False - insucesso</returns>
            Private Function delete(ByVal eliminar As Boolean) As Boolean
                ' Always uses its own new connection and never a caller's transaction.
                delete = False

                Dim db1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim dc1 As New SqlCommand

                Try
                    db1.Open()

                    dc1.Connection = db1

                    ' The "NOT bitEliminado = @Eliminado" condition makes a repeat call a no-op.
                    ' For example, eliminating a row already at 1 updates nothing, and
                    ' afected_rows is 0.
                    dc1.CommandText = "UPDATE Mov_OrdensMontagem_ArvoreFormula " & _
                                        "SET bitEliminado = @Eliminado, dtmDataEliminado = " & If(eliminar, "GETDATE()", "NULL") & ", " & _
                                            "strUserEliminado = @UserEliminado " & _
                                        "WHERE intId = @ID AND NOT bitEliminado = @Eliminado"

                    dc1.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
                    dc1.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(eliminar, Class_SolretorGlobais.GlobalUtilizador, DBNull.Value)
                    dc1.Parameters.Add("@ID", SqlDbType.VarChar).Value = _Id

                    afected_rows = dc1.ExecuteNonQuery
                    ' This text is set for both eliminating and restoring, and even when no row
                    ' changed.
                    message = "Linha anulada com sucesso"
                    delete = True

                Catch ex As Exception
                    delete = False
                    ' Any failure, including a failure to open the connection, ends here and gives
                    ' False.
                    message = "Erro ao anular linha." & vbCrLf & "ERROR: " & ex.Message
                Finally
                    db1.Close()

                    dc1 = Nothing
                    db1 = Nothing
                End Try

            End Function

#End Region

        End Class
    End Class
End Class
