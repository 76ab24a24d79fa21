' Reads, writes, voids and navigates the header rows of table Mov_OrdensFabrico_Cab, one row per
' document. Update, delete, getdata and GetNumeroNovo locate the row by the instance's CodEmp,
' TipoDoc, Ano and Numero_Int, so those must be set before calling them. Failures are not thrown:
' they come back as a False or empty return value and, for Update, delete and getdata, as text in
' message. Each method opens and closes its own connection, and the optional conn and trans let a
' caller run the command inside an existing transaction. The navigation functions return the
' strHash of a neighbouring row, or whether such a row exists, for the same company and document
' type.
Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemFabrico
    Inherits Class_SolretorOrdem
    Implements PELVETOR.ISolretorDocumento


    ''' <summary>
    ''' Writes every editable header column and stamps the change date and the global user;
    ''' strMaquina, strHash, dtmData, the start and end dates and the void flag are left as they
    ''' are. The number of matched rows goes to afected_rows.
    ''' </summary>
    Private Function Update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.update
        Dim ret As Boolean = True
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        ' Open runs before the Try, so a failure to open the private connection reaches the caller
        ' as an exception instead of a False return value. The private connection is opened even
        ' when a caller connection is passed, and the Finally closes only the private one.
        connection.Open()
        command.Connection = If(conn, connection)
        If trans IsNot Nothing Then command.Transaction = trans
        Try

            command.CommandText = "UPDATE Mov_OrdensFabrico_Cab SET " &
                "strNumExterno = @NumeroExt, " &
                "bitPulmao = @Pulmao, " &
                "strCodCliente = @Cliente, " &
                "strDocMontagem = @DocMontagem, " &
                "strCodArtigo = @Artigo, " &
                "strCodMolde = @Molde, " &
                "strObs = @Observacoes, " &
                "strNotas = @Notas, " &
                "fltQtd = @Qtd, " &
                "intCavidades = @Cavidades, " &
                "fltPesoMoldacao = @PesoMoldacao, " &
                "intInspecoes = @Inspecoes, " &
                "strMaoRobot = @MaoRobot, " &
                "intCiclos = @Ciclos, " &
                "fltTempoCiclo = @TempoCiclo, " &
                "strTipoCiclo = @TipoCiclo, " &
                "fltOperadores = @Operadores, " &
                "bitCativo = @Cativo, " &
                "bitTrabalhaFds = @TrabalhaFds, " &
                "bitTrabalhaFerias = @TrabalhaFerias, " &
                "bitTrabalhaPontes = @TrabalhaPontes, " &
                "bitTrabalhaFeriados = @TrabalhaFeriados, " &
                "dtmDataLimite = @DataLimite, " &
                "intDuracaoTicks = @DuracaoTicks, " &
                "dtmDataAlteracao = GETDATE(), " &
                "strUserAlteracao = @Alteracao_User " &
                "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"


            command.Parameters.Add("@NumeroExt", SqlDbType.VarChar).Value = NumeroExterno
            command.Parameters.Add("@Pulmao", SqlDbType.Bit).Value = Pulmao
            ' Nothing, "" and whitespace-only text such as "   " are all stored as "", never NULL;
            ' MaoRobot, TipoCiclo and DocMontagem follow the same rule.
            command.Parameters.Add("@Cliente", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Cliente), "", Cliente)
            command.Parameters.Add("@DocMontagem", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(DocMontagem), "", DocMontagem)
            command.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = Artigo
            command.Parameters.Add("@Molde", SqlDbType.VarChar).Value = Molde
            command.Parameters.Add("@Observacoes", SqlDbType.VarChar).Value = Obs
            command.Parameters.Add("@Notas", SqlDbType.VarChar).Value = Notas
            command.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
            command.Parameters.Add("@Cavidades", SqlDbType.Int).Value = Cavidades
            command.Parameters.Add("@PesoMoldacao", SqlDbType.Decimal).Value = PesoMoldacao
            command.Parameters.Add("@Inspecoes", SqlDbType.Int).Value = Inspecoes
            command.Parameters.Add("@MaoRobot", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(MaoRobot), "", MaoRobot)
            command.Parameters.Add("@Ciclos", SqlDbType.Int).Value = Ciclos
            command.Parameters.Add("@TempoCiclo", SqlDbType.Decimal).Value = TempoCiclo
            command.Parameters.Add("@TipoCiclo", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(TipoCiclo), "", TipoCiclo)
            command.Parameters.Add("@Operadores", SqlDbType.Decimal).Value = Operadores

            command.Parameters.Add("@Cativo", SqlDbType.Bit).Value = Cativo

            command.Parameters.Add("@TrabalhaFds", SqlDbType.Bit).Value = TrabalhaFds
            command.Parameters.Add("@TrabalhaFerias", SqlDbType.Bit).Value = TrabalhaFerias
            command.Parameters.Add("@TrabalhaPontes", SqlDbType.Bit).Value = TrabalhaPontes
            command.Parameters.Add("@TrabalhaFeriados", SqlDbType.Bit).Value = TrabalhaFeriados
            ' DataLimite is nullable, so with no value the column gets NULL, which getdata turns
            ' back into Nothing.
            command.Parameters.Add("@DataLimite", SqlDbType.Date).Value = If(DataLimite, DBNull.Value)
            ' getdata later subtracts each interruption's duration from this stored value, so the
            ' stored ticks and the loaded Duracao are not the same number once there are
            ' interruptions.
            command.Parameters.Add("@DuracaoTicks", SqlDbType.BigInt).Value = DuracaoComInterrupcoes().Ticks

            command.Parameters.Add("@Alteracao_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            command.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            command.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
            command.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero_Int

            afected_rows = command.ExecuteNonQuery

            ' Success does not depend on afected_rows: a key that matches no row still returns
            ' True, with afected_rows at 0.
            ret = True

        Catch ex As Exception
            ret = False
            ' message is replaced here, whereas getdata appends to any text already in it.
            message = "Erro ao gravar documento." & vbNewLine & "ERROR: " & ex.Message
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Sets bitAnulado to the eliminar value, so True voids the document and False restores it, and
    ''' records the date and user of that change.
    ''' </summary>
    Private Function delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.delete
        Dim ret As Boolean = False
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        connection.Open()
        command.Connection = If(conn, connection)
        If trans IsNot Nothing Then command.Transaction = trans
        Try
            ' The NOT clause updates the row only when its flag differs from the requested value,
            ' so voiding an already voided document matches 0 rows and leaves the first void date
            ' and user in place. A NULL flag also fails the comparison, so such a row is not
            ' updated either.
            command.CommandText = "UPDATE Mov_OrdensFabrico_Cab SET bitAnulado = @Anulado, dtmDataAnulacao = GETDATE(), strUserAnulacao = @Anulado_User " &
                                  "WHERE (strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero) AND NOT (bitAnulado = @Anulado)"

            command.Parameters.Add("@Anulado", SqlDbType.Bit).Value = eliminar

            command.Parameters.Add("@Anulado_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            command.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            command.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
            command.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero_Int

            afected_rows = command.ExecuteNonQuery

            ' This success text and the True result are set whatever afected_rows holds, including
            ' 0.
            message = "Documento anulado com sucesso"
            ret = True

        Catch ex As Exception
            ret = False
            message = "Erro ao anular documento." & vbNewLine & "ERROR: " & ex.Message
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Fills the instance from the row that matches the current key, then loads the lines and
    ''' interruptions that belong to it. Each later failure in the optional-column blocks below is
    ''' swallowed, so message only reports errors from the outer block.
    ''' </summary>
    Private Sub getdata(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) Implements ISolretorDocumento.getdata
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        connection.Open()
        command.Connection = If(conn, connection)
        If Not trans Is Nothing Then command.Transaction = trans
        Try

            command.CommandText = "SELECT " &
                "intId, strCodEmp, strTipoDoc, strAno, dtmData, intNumero, strNumero, strMaquina, strNumExterno, strHash, bitPulmao, strCodCliente, strDocMontagem, strCodArtigo, strCodMolde, strObs, strNotas, " &
                "fltQtd, intCavidades, fltPesoMoldacao, intInspecoes, strMaoRobot, intCiclos, fltTempoCiclo, strTipoCiclo, bitCativo, dtmDataLimite, dtmDataInicio, dtmDataFim, intDuracaoTicks, " &
                "bitTrabalhaFds, bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitAnulado, dtmDataAnulacao, strUserAnulacao, updateStamp, fltOperadores " &
                "FROM Mov_OrdensFabrico_Cab " &
                "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"

            command.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
            command.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
            command.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero_Int

            Using reader As SqlDataReader = command.ExecuteReader()
                ' The result of Read is not checked. With no matching row, the first field access
                ' throws and the outer Catch adds it to message, so the properties keep their earlier
                ' values.
                reader.Read()

                Id = reader("intId")
                CodEmp = reader("strCodEmp")
                TipoDoc = reader("strTipoDoc")
                Ano = reader("strAno")
                Data = reader("dtmData")
                Numero_Int = reader("intNumero")
                Numero_Str = reader("strNumero")
                ' Only some text columns map NULL to "". Artigo, Molde, MaoRobot and TipoCiclo are
                ' read directly, so a NULL in one of them throws, ends the load at that point and
                ' adds it to message.
                Maquina = If(IsDBNull(reader("strMaquina")), "", reader("strMaquina"))
                NumeroExterno = If(IsDBNull(reader("strNumExterno")), "", reader("strNumExterno"))

                Hash = reader("strHash")
                Pulmao = reader("bitPulmao")

                Cliente = If(IsDBNull(reader("strCodCliente")), "", reader("strCodCliente"))
                DocMontagem = If(IsDBNull(reader("strDocMontagem")), "", reader("strDocMontagem"))
                Artigo = reader("strCodArtigo")
                Molde = reader("strCodMolde")
                Obs = If(IsDBNull(reader("strObs")), "", reader("strObs"))
                Notas = If(IsDBNull(reader("strNotas")), "", reader("strNotas"))
                Qtd = reader("fltQtd")
                Cavidades = reader("intCavidades")
                PesoMoldacao = reader("fltPesoMoldacao")
                Inspecoes = reader("intInspecoes")
                MaoRobot = reader("strMaoRobot")
                Ciclos = reader("intCiclos")
                TempoCiclo = reader("fltTempoCiclo")
                TipoCiclo = reader("strTipoCiclo")
                Operadores = reader("fltOperadores")
                Cativo = reader("bitCativo")

                ' Mirrors Update, where a missing DataLimite is written as NULL, so a save and
                ' reload keeps the date empty.
                DataLimite = If(IsDBNull(reader("dtmDataLimite")), Nothing, reader("dtmDataLimite"))

                Linhas = Linha.GetLinhas(CodEmp, TipoDoc, Ano, Numero_Int, True)

                ' Interrupcoes is looked up by the Hash read above, and it has to be loaded before
                ' the Duracao loop below, which walks it.
                Interrupcoes = Interrupcao.GetLista(Hash, Nothing, Nothing)

                TrabalhaFds = reader("bitTrabalhaFds")
                TrabalhaFerias = reader("bitTrabalhaFerias")
                TrabalhaPontes = reader("bitTrabalhaPontes")
                TrabalhaFeriados = reader("bitTrabalhaFeriados")

                ' If dtmDataInicio or dtmDataFim is NULL, the conversion throws after Duracao is
                ' set and the rest of this block is skipped without notice.
                Try
                    ' Example: stored ticks of 10 hours with interruptions of 1 hour and 30
                    ' minutes give a Duracao of 8 hours 30 minutes.
                    Duracao = TimeSpan.FromTicks(reader("intDuracaoTicks"))

                    For Each I As Interrupcao In Interrupcoes
                        Duracao = Duracao.Subtract(I.Duracao)
                    Next

                    DataInicio = reader("dtmDataInicio")
                    DataFim = reader("dtmDataFim")

                Catch ex As Exception

                End Try

                Try
                    ' DataRegisto goes through CDate, while the other dates are assigned straight
                    ' from the reader; a NULL in either column leaves both audit properties
                    ' unchanged from that point.
                    DataRegisto = CDate(reader("dtmDataRegisto"))
                    UserRegisto = reader("strUserRegisto")
                Catch ex As Exception
                End Try

                Try
                    DataAlteracao = reader("dtmDataAlteracao")
                    UserAlteracao = reader("strUserAlteracao")
                Catch ex As Exception

                End Try

                ' Unlike the audit blocks around it, bitAnulado is read outside any inner Try, so
                ' a NULL here ends the load through the outer Catch and TimeStamp is not read.
                Anulado = reader("bitAnulado")
                Try
                    DataAnulado = reader("dtmDataAnulacao")
                    UserAnulado = reader("strUserAnulacao")
                Catch ex As Exception

                End Try

                TimeStamp = reader("updateStamp")

                reader.Close()
            End Using
        Catch ex As Exception
            ' The new error is appended on its own line after any text already in message, so
            ' errors from earlier calls are kept.
            message = If(String.IsNullOrEmpty(message), "", message & vbNewLine) & "Erro ao ler documento." & vbNewLine & "ERROR: " & ex.Message
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Shared lookup of the strHash for a row id. When no row matches, ExecuteScalar yields Nothing
    ''' and that is returned; any exception, such as a NULL hash that cannot convert to String,
    ''' returns String.Empty.
    ''' </summary>
    Public Overloads Shared Function getHash(ID As Integer) As String
        Dim ret As String = String.Empty
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        Try
            connection.Open()
            command.Connection = connection
            command.CommandText = "SELECT strHash FROM Mov_OrdensFabrico_Cab WHERE intId = @ID"
            command.Parameters.Add("@ID", SqlDbType.Int).Value = ID
            ret = command.ExecuteScalar

        Catch ex As Exception

        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns one more than the highest intNumero for the company, type and year; for example, a
    ''' highest number of 41 gives 42. With no rows ExecuteScalar yields Nothing, CInt turns that
    ''' into 0, and the result is 1.
    ''' </summary>
    Public Function GetNumeroNovo(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer Implements ISolretorDocumento.GetNumeroNovo
        Dim ret As Integer = 0
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        connection.Open()
        command.Connection = If(conn, connection)
        ' With the caller's transaction the query also sees rows inserted earlier in that same
        ' transaction.
        If trans IsNot Nothing Then command.Transaction = trans
        Try

            command.CommandText = "SELECT TOP 1 intNumero FROM Mov_OrdensFabrico_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano ORDER BY intNumero DESC"

            command.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            command.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano


            Try
                ret = CInt(command.ExecuteScalar) + 1
            Catch ex As InvalidCastException
                ' A NULL from the query cannot be cast, so this path also starts the numbering at
                ' 1.
                ret = 1
            End Try

        Catch ex As Exception
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Checks whether any document of the same company and type has a lower number part than the
    ''' current one, as given by getStrNumero(Ano, Numero_Int). The filter covers company and type
    ''' only, not the year.
    ''' </summary>
    Public Function HasPreviousDoc() As Boolean Implements ISolretorDocumento.HasPreviousDoc
        Dim ret As Boolean = False
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        Try

            connection.Open()
            command.Connection = connection
            ' The number part is cut out of strNumero by starting after TipoDoc plus one separator
            ' character; with a three-character TipoDoc the SUBSTRING starts at position 5. If any
            ' compared text cannot be cast to INT, the query fails and the method returns False.
            command.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strHash FROM Mov_OrdensFabrico_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND CAST(SUBSTRING(strNumero, LEN(strTipoDoc)+2, LEN(strNumero) - LEN(strTipoDoc)+1) AS INT) < @NumeroEnc) " &
                                    "THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

            command.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            command.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            command.Parameters.Add("@NumeroEnc", SqlDbType.Int).Value = getStrNumero(Ano, Numero_Int)

            ' CASE WHEN EXISTS always returns one bit, so the scalar is never Nothing here.
            ret = command.ExecuteScalar

        Catch ex As Exception
            ret = False
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' ExecuteScalar takes the first column of the first row, so the ORDER BY alone selects the
    ''' earliest year and then the lowest number. No row or any error gives Nothing.
    ''' </summary>
    Public Function GetFirstDoc() As String Implements ISolretorDocumento.GetFirstDoc
        Dim ret As String = String.Empty
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        Try
            connection.Open()
            command.Connection = connection
            command.CommandText = "SELECT strHash FROM Mov_OrdensFabrico_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc ORDER BY strAno ASC, intNumero ASC"

            command.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            ret = command.ExecuteScalar

        Catch ex As Exception
            ret = Nothing
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' The same query as GetFirstDoc with both sort orders reversed, so the first row returned is
    ''' the latest year and then the highest number.
    ''' </summary>
    Public Function GetLastDoc() As String Implements ISolretorDocumento.GetLastDoc
        Dim ret As String = String.Empty
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        Try
            connection.Open()
            command.Connection = connection
            command.CommandText = "SELECT strHash FROM Mov_OrdensFabrico_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc ORDER BY strAno DESC, intNumero DESC"

            command.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            ret = command.ExecuteScalar

        Catch ex As Exception
            ret = Nothing
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Filters on the number part cut out of strNumero, as in HasPreviousDoc, then sorts by strAno
    ''' and intNumero, so the result is the highest year and number among the lower-numbered rows.
    ''' With no such row, or on any error, it returns Nothing.
    ''' </summary>
    Public Function GetPreviousDoc() As String Implements ISolretorDocumento.GetPreviousDoc
        Dim ret As String = String.Empty
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        Try

            connection.Open()
            command.Connection = connection
            command.CommandText = "SELECT TOP 1 strHash FROM Mov_OrdensFabrico_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND CAST(SUBSTRING(strNumero, LEN(strTipoDoc)+2, LEN(strNumero) - LEN(strTipoDoc)+1) AS INT) < @NumeroEnc ORDER BY strAno DESC, intNumero DESC"

            command.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            command.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            command.Parameters.Add("@NumeroEnc", SqlDbType.Int).Value = getStrNumero(Ano, Numero_Int)

            ret = command.ExecuteScalar

        Catch ex As Exception
            ret = Nothing
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Mirror of HasPreviousDoc with the comparison reversed: True when any document of the same
    ''' company and type has a higher number part than the current one. Any failure returns False.
    ''' </summary>
    Public Function HasNextDoc() As Boolean Implements ISolretorDocumento.HasNextDoc
        Dim ret As Boolean = False
        Dim connection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim command As New SqlCommand
        Try
            connection.Open()
            command.Connection = connection
            command.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strHash FROM Mov_OrdensFabrico_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND CAST(SUBSTRING(strNumero, LEN(strTipoDoc)+2, LEN(strNumero) - LEN(strTipoDoc)+1) AS INT) > @NumeroEnc) " &
                                    "THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

            command.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            command.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            command.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
            command.Parameters.Add("@NumeroEnc", SqlDbType.Int).Value = getStrNumero(Ano, Numero_Int)

            ret = command.ExecuteScalar

        Catch ex As Exception
            ret = False
        Finally
            connection.Close()
            command = Nothing
            connection = Nothing
        End Try
        Return ret
    End Function


End Class
