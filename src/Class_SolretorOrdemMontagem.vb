' Loads, saves and cancels an assembly order stored in Mov_OrdensMontagem_Cab, together with its
' lines, its formula tree and its consumption rows. grava runs validate_save and uses isNew to
' choose insert or update. It then keeps the simplified-planning record in step with the
' PlaneamentoSimplificado flag and runs TrataEstado, TrataLinhasFormula, TrataLinhas and
' TrataLinhasConsumo in that order, stopping at the first failure. elimina runs validate_delete,
' calls delete, then cancels every independent order named by its lines, recursing through
' elimina. Each database method accepts an optional connection and transaction so that a caller
' can chain these writes, and message and afected_rows report the last outcome.
Partial Public Class Class_SolretorOrdemMontagem
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

    ''' <summary>
    ''' When True, validate_save loads the document whose hash is in _HashDocOriginal and checks
    ''' this document's DataLimite against it.
    ''' </summary>
    Private _GeradoAutomaticamente As Boolean = False
    Private _HashDocOriginal As String = String.Empty
    Private _Cativo As Boolean = False
    ''' <summary>
    ''' This is the requested simplified-planning state; grava and validate_save compare it with the
    ''' state currently stored for the document.
    ''' </summary>
    Private _PlaneamentoSimplificado As Boolean = False

    Public Property GeradoAutomaticamente As Boolean
        Get
            Return _GeradoAutomaticamente
        End Get
        Set(ByVal value As Boolean)
            _GeradoAutomaticamente = value
        End Set
    End Property
    Public Property HashDocOriginal As String
        Get
            Return _HashDocOriginal
        End Get
        Set(ByVal value As String)
            _HashDocOriginal = value
        End Set
    End Property
    Public Property Cativo As Boolean
        Get
            Return _Cativo
        End Get
        Set(ByVal value As Boolean)
            _Cativo = value
        End Set
    End Property
    Public Property PlaneamentoSimplificado As Boolean
        Get
            Return _PlaneamentoSimplificado
        End Get
        Set(ByVal value As Boolean)
            _PlaneamentoSimplificado = value
        End Set
    End Property

    ''' <summary>
    ''' TrataLinhas stamps each entry with this header's key and hash before saving it.
    ''' </summary>
    Private _Linhas As New List(Of Linha)
    Public Property Linhas As List(Of Linha)
        Get
            Return _Linhas
        End Get
        Set(value As List(Of Linha))
            _Linhas = value
        End Set
    End Property
    ''' <summary>
    ''' TrataLinhasFormula saves these entries as the document's formula tree, after cancelling the
    ''' tree already stored.
    ''' </summary>
    Private _LinhasFormula As New List(Of Formula.Linha)
    Public Property LinhasFormula As List(Of Formula.Linha)
        Get
            Return _LinhasFormula
        End Get
        Set(value As List(Of Formula.Linha))
            _LinhasFormula = value
        End Set
    End Property

    ''' <summary>
    ''' The failing step sets this user-facing text, which is in Portuguese; elimina clears it
    ''' first, grava does not.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' grava and elimina reset this to 0, and TrataLinhasConsumo sets it to the row count of its
    ''' whole DELETE/INSERT batch.
    ''' </summary>
    Public Property afected_rows As Integer = 0

    ''' <summary>
    ''' Returns a new instance rather than filling Me. With a non-blank Hash it reads the key and
    ''' audit fields by hash; otherwise it copies the four key fields from Me. In both cases it
    ''' finishes with getdata on that key.
    ''' </summary>
    Public Function GetDados(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Class_SolretorOrdemMontagem
        Dim i As New Class_SolretorOrdemMontagem

        i.Hash = Me.Hash

        If Not String.IsNullOrWhiteSpace(i.Hash) Then

            Dim myconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
            Dim mycmd As New SqlClient.SqlCommand

            myconn.Open()
            ' The caller's connection is used when one is given, so the read can join the caller's
            ' transaction.
            mycmd.Connection = If(conn, myconn)
            If Not trans Is Nothing Then mycmd.Transaction = trans

            Try

                mycmd.CommandText = "SELECT strCodEmp, strTipoDoc, strAno, intNumero, " &
                    "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao " &
                    "FROM Mov_OrdensMontagem_Cab " &
                    "WHERE strHash = @Hash"

                mycmd.Parameters.Add("@Hash", SqlDbType.VarChar).Value = i.Hash

                Using myreader As SqlClient.SqlDataReader = mycmd.ExecuteReader

                    ' If no row matches, reading the items throws, and the outer Catch leaves the
                    ' key fields unset; getdata still runs afterwards.
                    myreader.Read()

                    i.CodEmp = CStr(myreader.Item("strCodEmp"))
                    i.TipoDoc = CStr(myreader.Item("strTipoDoc"))
                    ' The year column is text in the table, but it is converted to Integer here.
                    i.Ano = CInt(myreader.Item("strAno"))
                    i.Numero_Int = CInt(myreader.Item("intNumero"))
                    i.DataRegisto = CDate(myreader.Item("dtmDataRegisto"))
                    i.UserRegisto = CStr(myreader.Item("strUserRegisto"))

                    ' The alteration columns are read in their own Try, so a failure there does
                    ' not discard the fields already read.
                    Try
                        i.DataAlteracao = myreader.Item("dtmDataAlteracao")
                        i.UserAlteracao = CStr(myreader.Item("strUserAlteracao"))
                    Catch ex As Exception

                    End Try

                    myreader.Close()

                End Using

            Catch ex As Exception

            Finally

                myconn.Close()
                mycmd = Nothing
                myconn = Nothing

            End Try

        Else
            i.CodEmp = CodEmp
            i.TipoDoc = TipoDoc
            i.Ano = Ano
            i.Numero_Int = Numero_Int
        End If

        ' getdata fills in the rest of the document from the key set above.
        i.getdata(conn, trans)

        Return i

    End Function
    ''' <summary>
    ''' Returns the row's updateStamp bytes, which validate_alteracoes_externas uses to detect
    ''' changes made by others. It returns Nothing when no row matches or the query fails.
    ''' </summary>
    Public Shared Function GetTimeStamp(ByVal codEmp As String,
                                        ByVal tipoDoc As String,
                                        ByVal ano As String,
                                        ByVal numero_Int As Integer,
                                        Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                        Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Byte()
        Dim i As Byte() = Nothing

        Dim myconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim mycmd As New SqlClient.SqlCommand

        myconn.Open()
        mycmd.Connection = If(conn, myconn)
        If Not trans Is Nothing Then mycmd.Transaction = trans

        Try

            mycmd.CommandText = "SELECT updateStamp " &
                "FROM Mov_OrdensMontagem_Cab " &
                "WHERE strCodEmp = @CodEmp " &
                "AND strTipoDoc = @TipoDoc " &
                "AND strAno = @Ano " &
                "AND intNumero = @Numero"

            mycmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
            mycmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
            mycmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
            mycmd.Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int

            i = mycmd.ExecuteScalar

        Catch ex As Exception

        Finally

            myconn.Close()
            mycmd = Nothing
            myconn = Nothing

        End Try

        Return i

    End Function
    ''' <summary>
    ''' Instance form of the lookup above, using this document's own key fields.
    ''' </summary>
    Public Function GetTimeStamp(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                 Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Byte() Implements ISolretorDocumento.GetTimeStamp
        Return GetTimeStamp(CodEmp, TipoDoc, Ano, Numero_Int, conn, trans)
    End Function

    ''' <summary>
    ''' Returns the strNumero of the document this one was generated from. It finds it by matching
    ''' the original's strHash to this row's strHashDocOriginal, and returns the empty initial value
    ''' if the query throws.
    ''' </summary>
    Public Function GetDocOriginal() As String

        Dim i As String = String.Empty

        Dim myconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim mycmd As New SqlClient.SqlCommand

        Try

            myconn.Open()

            mycmd.Connection = myconn
            ' Self-join: b is this document, found by number, and a is the row whose hash b
            ' records as its original.
            mycmd.CommandText = "SELECT a.strNumero " &
                "FROM Mov_OrdensMontagem_Cab a " &
                "JOIN Mov_OrdensMontagem_Cab b ON a.strHash = b.strHashDocOriginal " &
                "WHERE b.strNumero = @Numero"

            mycmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero_Str

            i = mycmd.ExecuteScalar

        Catch ex As Exception

        Finally

            myconn.Close()
            mycmd = Nothing
            myconn = Nothing

        End Try

        Return i
    End Function

    ''' <summary>
    ''' Returns True when no header row has this key. If the query throws it returns False, so grava
    ''' then takes the update path.
    ''' </summary>
    Private Function isNew(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                            Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.isNew
        Dim i As Boolean = True

        Dim myconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim mycmd As New SqlClient.SqlCommand

        myconn.Open()
        mycmd.Connection = If(conn, myconn)
        If Not trans Is Nothing Then mycmd.Transaction = trans

        Try

            ' The EXISTS result is inverted, so an existing row yields 0, meaning "not new".
            mycmd.CommandText = "SELECT CASE WHEN EXISTS (" &
                "SELECT TOP 1 * " &
                "FROM Mov_OrdensMontagem_Cab " &
                "WHERE strCodEmp = @CodigoEmp " &
                "AND strTipoDoc = @TipoDoc " &
                "AND strAno = @Ano " &
                "AND intNumero = @Numero" &
                ") THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

            mycmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            mycmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            mycmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
            mycmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero_Int

            i = mycmd.ExecuteScalar

        Catch ex As Exception
            i = False
        Finally

            myconn.Close()
            mycmd = Nothing
            myconn = Nothing

        End Try

        Return i

    End Function
    ''' <summary>
    ''' Saves each line after stamping it with the header key and with the header hash from getHash.
    ''' It stops at the first line whose grava fails and copies that line's message.
    ''' </summary>
    Private Function TrataLinhas(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                 Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean

        For Each i In Linhas

            i.CodEmp = CodEmp
            i.TipoDoc = TipoDoc
            i.Ano = Ano
            i.Numero = Numero_Int
            i.HashCab = Class_SolretorOrdem.getHash(CodEmp, TipoDoc, Ano, Numero_Int)

            If Not i.grava(conn, trans) Then
                message = i.message
                Return False
            End If

        Next

        Return True
    End Function
    ''' <summary>
    ''' Loads the formula lines stored for this document and calls elimina on each one not already
    ''' marked Eliminado, so that a resave replaces the tree.
    ''' </summary>
    Private Function AnularArvoreAnterior() As Boolean

        Dim lin_formula As List(Of Formula.Linha) = Formula.Linha.GetLinhas(CodEmp, TipoDoc, Ano, Numero_Int, True)

        For Each lin In lin_formula
            If Not lin.Eliminado Then
                If Not lin.elimina() Then
                    message = lin.message
                    Return False
                End If
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Replace semantics: the stored tree is cancelled first, then each entry in LinhasFormula is
    ''' keyed to this header and saved. It returns False at the first failure.
    ''' </summary>
    Private Function TrataLinhasFormula(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                 Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean

        ' ANULA OS REGISTOS ANTERIORES
        If Not AnularArvoreAnterior() Then Return False

        For Each i In LinhasFormula

            i.CodEmp = CodEmp
            i.TipoDoc = TipoDoc
            i.Ano = Ano
            i.Numero = Numero_Int

            If Not i.grava(conn, trans) Then
                message = i.message
                Return False
            End If

        Next

        Return True
    End Function
    ''' <summary>
    ''' Hands the document hash, a null user code and EstadoObs to AlterarEstado, with the CLIENTE
    ''' entity type.
    ''' </summary>
    Private Sub TrataEstado(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                            Optional ByVal trans As SqlClient.SqlTransaction = Nothing)

        Dim userCode As Integer? = Nothing
        userCode = userCode

        Dim strEstadoObs As String = Me.EstadoObs

        Class_SolretorTiposDocumentos_Estados.AlterarEstado(Class_SolretorTiposEntidade.Entidades.CLIENTE, Hash, userCode, strEstadoObs, False, True, conn, trans)
    End Sub

    ''' <summary>
    ''' Rewrites the consumption rows in one batch: a DELETE of all rows for this key, followed by
    ''' one INSERT per LinhasConsumo item. With an empty list only the DELETE runs.
    ''' </summary>
    Private Function TrataLinhasConsumo(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                        Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean

        Dim ret As Boolean = True

        Dim myconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim mycmd As New SqlClient.SqlCommand

        myconn.Open()
        mycmd.Connection = If(conn, myconn)
        If Not trans Is Nothing Then mycmd.Transaction = trans

        Try

            mycmd.CommandText = "DELETE FROM Mov_OrdensMontagem_Consumos " &
            "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero_Int"

            mycmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = CodEmp
            mycmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            mycmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
            mycmd.Parameters.Add("@Numero_Int", SqlDbType.Int).Value = Numero_Int

            Dim n As Integer = 0
            ' Each INSERT gets its own parameter names with a numeric suffix; for two items the
            ' batch uses @Artigo0, @Comp0 and the like, then @Artigo1, @Comp1, while the key
            ' parameters are shared.
            For Each i In LinhasConsumo

                mycmd.CommandText &= vbCrLf & "INSERT INTO Mov_OrdensMontagem_Consumos " &
                    "(strCodEmp, strTipoDoc, strAno, intNumero, strArtigo, strComposto, strDescricao, fltQtd)" &
                    " VALUES (@CodEmp, @TipoDoc, @Ano, @Numero_Int, " &
                    "@Artigo" & n & ", " &
                    "@Comp" & n & ", " &
                    "@Descricao" & n & ", " &
                    "@Qtd" & n & ")"

                ' Null text fields are stored as empty strings rather than NULL.
                mycmd.Parameters.Add("@Artigo" & n, SqlDbType.VarChar).Value = If(i.Artigo, String.Empty)
                mycmd.Parameters.Add("@Comp" & n, SqlDbType.VarChar).Value = If(i.Comp, String.Empty)
                mycmd.Parameters.Add("@Descricao" & n, SqlDbType.VarChar).Value = If(i.Descricao, String.Empty)
                mycmd.Parameters.Add("@Qtd" & n, SqlDbType.Float).Value = i.Qtd
                n += 1

            Next

            ' The whole batch runs in one call; the count covers both deleted and inserted rows,
            ' so 3 old rows replaced by 2 new ones gives 5.
            afected_rows = mycmd.ExecuteNonQuery

            ret = True

        Catch ex As Exception
            message = "Erro ao gravar documento." & vbCrLf & "ERROR: " & ex.Message
            If TypeOf ex Is SqlClient.SqlException Then
                ' 2627 is SQL Server's error number for a primary key or unique constraint
                ' violation.
                If CType(ex, SqlClient.SqlException).Number = 2627 Then
                    message = "Erro ao gravar documento. Chave duplicada." & "ERROR: " & ex.Message
                End If
            End If
            ret = False
        Finally

            myconn.Close()
            mycmd = Nothing
            myconn = Nothing

        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Saves the document. The header and planning record come first, then the state and line
    ''' steps, which run only after the header step succeeds. getdata runs at the end whether or not
    ''' the save succeeded.
    ''' </summary>
    Public Function grava(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                          Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.grava

        Dim ret As Boolean = False

        afected_rows = 0

        ' A failed validation returns before any write, and validate_save has already set message.
        If Not validate_save(conn, trans) Then Return ret

        Dim novo As Boolean? = isNew(conn, trans)

        If novo Then

            ret = insert(conn, trans)

            ' A new document in simplified planning gets a planning record on workstation "PT001"
            ' for the full Qtd.
            If ret AndAlso PlaneamentoSimplificado Then
                Dim solretorPlanSimp As Class_SolretorPlaneamentoSimplificado = New Class_SolretorPlaneamentoSimplificado With {
                    .NumeroDoc = Numero_Str, .HashDoc = Hash, .Posto = "PT" & "1".PadLeft(3, "0"c), .QtdProduzir = Qtd}
                ret = solretorPlanSimp.grava(conn, trans)
            End If
        Else

            ' The hash is read back from the database by document number.
            Dim hsh As String = Class_SolretorOrdem.getHash(Numero_Str, conn, trans)
            ' True when the requested flag differs from the stored one. For example, True
            ' requested while False is stored means a planning record must be created.
            Dim change_status As Boolean = Not PlaneamentoSimplificado = IsPlaneamentoSimplificado(hsh, conn, trans)

            ret = update(conn, trans)

            If ret AndAlso change_status Then
                Dim solretorPlanSimp As New Class_SolretorPlaneamentoSimplificado
                If PlaneamentoSimplificado Then
                    With solretorPlanSimp
                        .NumeroDoc = Numero_Str
                        .HashDoc = hsh
                        .Posto = "PT" & "1".PadLeft(3, "0"c)
                        .QtdProduzir = Qtd
                        ret = .grava(conn, trans)
                    End With
                    If ret Then
                        ' The stored flag is switched only after the planning record is saved, so
                        ' a failure leaves the old flag in place.
                        SetPlaneamentoSimplificado(True, conn, trans)
                    End If
                Else
                    With solretorPlanSimp
                        ' The existing planning record is located by the document hash before
                        ' elimina removes it.
                        .Id = Class_SolretorPlaneamentoSimplificado.GetID(hsh, True, conn, trans)
                        ret = .elimina(conn, trans)
                    End With
                    If ret Then
                        SetPlaneamentoSimplificado(False, conn, trans)
                    End If
                End If
            End If
        End If

        If ret Then

            ' Runs as soon as the header step succeeds, before any line step.
            TrataEstado(conn, trans)

            ' Each step's result is kept in ret, and every later step runs only if the step
            ' before it succeeded.
            ret = TrataLinhasFormula(conn, trans)
            If ret Then
                ret = TrataLinhas(conn, trans)
                If ret Then
                    ret = TrataLinhasConsumo(conn, trans)
                End If
            End If
            If afected_rows > 0 Then
            End If
        End If

        ' Called on both success and failure.
        getdata(conn, trans)

        Return ret

    End Function
    ''' <summary>
    ''' Cancels every independent order whose hash is recorded on one of this document's lines. Each
    ''' one is loaded through GetDados and removed through elimina, which cascades to its own
    ''' independents. Processing stops at the first failure.
    ''' </summary>
    Private Function AnularDocsIndependentes(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                             Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean

        Dim lstLinhas As List(Of Linha) = Linha.GetLinhas(CodEmp, TipoDoc, Ano, Numero_Int, True, conn, trans).FindAll(Function(x) Not String.IsNullOrWhiteSpace(x.HashIndependente))
        For Each lin In lstLinhas
            Dim solretorOrdemIndependente As New Class_SolretorOrdemMontagem
            solretorOrdemIndependente.Hash = lin.HashIndependente
            solretorOrdemIndependente = solretorOrdemIndependente.GetDados(conn, trans)

            If Not solretorOrdemIndependente.elimina(conn, trans) Then
                Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Cancels the document; delete runs only after validate_delete passes, and the independent
    ''' orders are cancelled only after delete succeeds.
    ''' </summary>
    Public Function elimina(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                    Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.elimina

        Dim ret As Boolean = False

        afected_rows = 0
        message = String.Empty

        ' Always True here; validate_delete uses it to refuse a document that is already
        ' cancelled.
        Dim eliminar As Boolean = True
        If Not validate_delete(eliminar, conn, trans) Then Return ret

        ret = delete(eliminar, conn, trans)

        If ret Then
            ret = AnularDocsIndependentes(conn, trans)
            If ret Then
                If afected_rows > 0 Then
                End If
            End If
        End If

        ' Called on both success and failure.
        getdata(conn, trans)

        Return ret
    End Function

    ''' <summary>
    ''' Returns False when the in-memory TimeStamp no longer matches the stored updateStamp, that
    ''' is, when the row changed after this copy was loaded.
    ''' </summary>
    Private Function validate_alteracoes_externas(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                         Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        If Not Class_SolretorGlobais.ArraysEqual(TimeStamp, GetTimeStamp(conn, trans)) Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Checks, in order, for outside changes, required fields, dates for documents not yet stored,
    ''' the limit date of generated documents and planning switches. The first failure sets message
    ''' and returns False.
    ''' </summary>
    Private Function validate_save(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                     Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.validate_save

        ' VERIFICA SE O DOCUMENTO SOFREU MODIFICACOES EXTERNAS
        If Not validate_alteracoes_externas(conn, trans) Then
            message = "O documento sofreu alterações externas."
            Return False
        End If

        ' VERIFICACOES DE CORRECTO PREENCHIMENTO DOS DADOS DO DOCUMENTO
        If String.IsNullOrWhiteSpace(CodEmp) Then
            message = "Erro ao gravar documento."
            Return False
        End If

        If String.IsNullOrWhiteSpace(TipoDoc) Then
            message = "Tipo de documento não válido."
            Return False
        End If

        If String.IsNullOrWhiteSpace(Ano) Then
            message = "Data de documento não válida."
            Return False
        End If

        ' A client is required unless the order is for Pulmao.
        If String.IsNullOrWhiteSpace(Cliente) And Pulmao = False Then
            message = "É necessário especificar um cliente para ordens de fabrico que não são para pulmão."
            Return False
        End If

        If Numero_Int < 1 Then
            Return False
        End If

        If String.IsNullOrWhiteSpace(Artigo) Then
            message = "Artigo não válido."
            Return False
        End If

        ' The date checks apply only when no document with this number exists yet, so editing an
        ' older document does not fail on past dates.
        If Not Existe(Numero_Str, conn, trans) Then

            If Data < Date.Now.Date Then
                message = "Data do documento não válida."
                Return False
            End If

            If DataLimite.HasValue AndAlso DataLimite.Value < Date.Now.Date Then
                message = "Data limite inferior à data do documento."
                Return False
            End If

        End If

        If _GeradoAutomaticamente Then

            Dim solretorDocOriginal As New Class_SolretorOrdemMontagem With {.Hash = _HashDocOriginal}
            solretorDocOriginal = solretorDocOriginal.GetDados(conn, trans)

            ' A generated document may not have a later limit date than its original; for example,
            ' an original limit on the 10th rejects a copy limited to the 12th.
            If DataLimite.HasValue AndAlso solretorDocOriginal.DataLimite.HasValue AndAlso DataLimite.Value > solretorDocOriginal.DataLimite.Value Then
                message = "Data limite inferior à data do documento."
                Return False
            End If

        End If

        ' VERIFICACOES DE ESTADO OU OUTRA INFORMACAO RELACIONADA
        If Not isNew(conn, trans) Then

            ' Only a change of the planning flag on a stored document is checked here.
            If PlaneamentoSimplificado <> IsPlaneamentoSimplificado(Hash, conn, trans) Then

                If PlaneamentoSimplificado Then
                    ' Moving into simplified planning is refused when getMaquina returns a machine
                    ' for the document.
                    If Not String.IsNullOrWhiteSpace(Class_SolretorOrdem.getMaquina(Numero_Str, conn, trans)) Then
                        message = "Não é possível atribuír este documento ao Planeamento Simplificado."
                        Return False
                    End If
                Else
                End If

            End If

        End If

        Return True

    End Function
    ''' <summary>
    ''' Returns False if this order, or any independent order referenced by its lines, is reported
    ''' as planned by IsPlaneada.
    ''' </summary>
    Private Function validate_planeadas(Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                           Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean

        ' The header hash is built from the key fields.
        Dim hsh As String = Class_SolretorOrdem.getHash(CodEmp, TipoDoc, Ano, Numero_Int, conn, trans)

        If IsPlaneada(hsh, True, conn, trans) Then Return False

        Dim lin_independentes As List(Of Linha) = Linha.GetLinhas(CodEmp, TipoDoc, Ano, Numero_Int, True, conn, trans)

        For Each lin In lin_independentes
            If String.IsNullOrWhiteSpace(lin.HashIndependente) Then
            Else
                If IsPlaneada(lin.HashIndependente, True, conn, trans) Then Return False
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Checks the key fields, then the planning state of this order and its independents. It then
    ''' reloads the document to compare Anulado with eliminar.
    ''' </summary>
    Private Function validate_delete(ByVal eliminar As Boolean,
                                     Optional ByVal conn As SqlClient.SqlConnection = Nothing,
                                     Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.validate_delete

        ' VERIFICACOES DE CORRECTO PREENCHIMENTO DOS DADOS DO DOCUMENTO
        If String.IsNullOrWhiteSpace(CodEmp) Then
            message = "Erro ao anular documento."
            Return False
        End If

        If String.IsNullOrWhiteSpace(TipoDoc) Then
            message = "Tipo de documento não válido."
            Return False
        End If

        If String.IsNullOrWhiteSpace(Ano) Then
            message = "Data de documento não válida."
            Return False
        End If

        If Numero_Int < 1 Then
            Return False
        End If

        ' VERIFICACOES DE ESTADO OU OUTRA INFORMACAO RELACIONADA
        If Not validate_planeadas(conn, trans) Then
            message = "Impossível anular documento pois a Ordem de Montagem já se encontra planeada ou então contém Ordens de Montagem independentes que já estão planeadas."
            Return False
        End If

        ' The reload makes Anulado reflect the stored state before the comparison below.
        getdata(conn, trans)
        ' With eliminar True, this refuses a document that is already cancelled.
        If Anulado = eliminar Then Return False

        Return True

    End Function

End Class
