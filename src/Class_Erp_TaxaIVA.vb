' Reads VAT rates from USR_SOLRETOR3_VIEW_ERP_TaxasIVA, either as the full list ordered by Iva or
' as one rate with its exemption code and reason. Both methods open a private connection, run the
' command on the caller's connection and transaction when supplied, and close only the private
' connection in Finally. The exemption fields are filled only for a zero rate.
Imports System.Data.SqlClient
Public Class Class_Erp_TaxaIVA
    Property codigo As String = String.Empty
    ''' <summary>
    ''' Unlike the other fields, nome has no initializer, so it is Nothing when GetDados finds no
    ''' row.
    ''' </summary>
    Property nome As String
    Property value As Decimal = 0
    Property codIsento As String = String.Empty
    Property descIsento As String = String.Empty


    Public Shared Function GetLista(Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_Erp_TaxaIVA)

        Dim _lst As New List(Of Class_Erp_TaxaIVA)
        Dim Conn_ As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Conn_.Open()
        cmd.Connection = If(conn Is Nothing, Conn_, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try

            cmd.CommandText = "SELECT Iva, Descricao, Taxa FROM USR_SOLRETOR3_VIEW_ERP_TaxasIVA ORDER BY Iva ASC"
            Using DataReader As SqlDataReader = cmd.ExecuteReader()
                Do While DataReader.Read()
                    Try

                        Dim [myclass] As New Class_Erp_TaxaIVA
                        [myclass].codigo = DataReader("Iva")
                        ' Descricao and Taxa are converted here without NULL checks, so a rate
                        ' with a NULL description or value is left out of the list.
                        [myclass].nome = DataReader("Descricao")
                        [myclass].value = DataReader("Taxa")

                        _lst.Add([myclass])

                    Catch ex As Exception

                    End Try
                Loop
                DataReader.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            Conn_.Close()
        End Try

        Return _lst

    End Function

    Public Shared Function GetDados(codigo As String, Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As Class_Erp_TaxaIVA

        Dim _class As New Class_Erp_TaxaIVA
        Dim Conn_ As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Conn_.Open()
        cmd.Connection = If(conn Is Nothing, Conn_, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try

            cmd.CommandText = "SELECT Iva, Descricao, Taxa, CodigoMotivoIsencao, MotivoIsencao" +
                                " FROM USR_SOLRETOR3_VIEW_ERP_TaxasIVA WHERE Iva = @Codigo"

            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            Using DataReader As SqlDataReader = cmd.ExecuteReader()
                ' An unmatched code makes the first field access throw inside the Try. The method
                ' then returns an object with an empty codigo, nome set to Nothing and value 0.
                DataReader.Read()
                Try

                    _class.codigo = DataReader("Iva")
                    _class.nome = If(IsDBNull(DataReader("Descricao")), "", DataReader("Descricao"))
                    _class.value = DataReader("Taxa")

                    ' For example, Taxa 23 leaves codIsento and descIsento empty, while Taxa 0
                    ' copies CodigoMotivoIsencao and MotivoIsencao. A NULL Taxa throws on the line
                    ' above, leaving codigo and nome set, value at 0 and both exemption fields
                    ' empty.
                    If _class.value = 0 Then
                        _class.codIsento = If(IsDBNull(DataReader("CodigoMotivoIsencao")), "", DataReader("CodigoMotivoIsencao"))
                        _class.descIsento = If(IsDBNull(DataReader("MotivoIsencao")), "", DataReader("MotivoIsencao"))
                    End If

                Catch ex As Exception

                End Try
                DataReader.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            Conn_.Close()
        End Try

        Return _class

    End Function

End Class
