' Stand-in SQL Server: what the TDS side (Tds*.vb) hands the engine (Engine*.vb) and gets back.

''' <summary>One column of a result set, typed as SQL Server would type it.</summary>
Public Class TdsColumn
    Public Name As String
    ''' <summary>int, bigint, smallint, tinyint, bit, decimal, numeric, float, real, money, datetime, smalldatetime,
    ''' date, time, nvarchar, varchar, nchar, char, ntext, text, varbinary, image, timestamp, uniqueidentifier</summary>
    Public TypeName As String
    ''' <summary>characters for (n)(var)char (-1 = max), bytes for (var)binary</summary>
    Public MaxLength As Integer
    Public Precision As Byte
    Public Scale As Byte
    Public Nullable As Boolean = True
End Class

''' <summary>One statement's outcome.</summary>
Public Class TdsResult
    ''' <summary>Nothing when the statement returns no rows.</summary>
    Public Columns As List(Of TdsColumn)
    ''' <summary>Integer, Long, Short, Byte, Boolean, Decimal, Double, Single, DateTime, TimeSpan, String, Byte(), Guid or DBNull.Value</summary>
    Public Rows As List(Of Object())
    ''' <summary>-1 when the statement gives no count</summary>
    Public RowsAffected As Integer = -1
End Class

Public Class TdsParameter
    ''' <summary>with its @</summary>
    Public Name As String
    Public TypeName As String
    Public Value As Object
End Class

''' <summary>An error as SQL Server reports it (2627 duplicate key, 208 invalid object, 207 invalid column, 102 syntax...).</summary>
Public Class SqlServerError
    Inherits Exception
    Public Number As Integer
    Public Severity As Byte = 16
    Public State As Byte = 1
    ''' <summary>results of the statements that ran before the error</summary>
    Public Results As New List(Of TdsResult)
    Public Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

''' <summary>One connection's state: its open transaction.</summary>
Public Interface ISqlSession
    ''' <summary>Runs a batch (several statements, IF/ELSE, BEGIN/END, BEGIN TRAN/COMMIT/ROLLBACK); throws SqlServerError.</summary>
    Function Execute(sql As String, parameters As IList(Of TdsParameter)) As IList(Of TdsResult)
    Sub BeginTransaction()
    Sub Commit()
    Sub Rollback()
    ReadOnly Property InTransaction As Boolean
    ''' <summary>connection reset of a pooled connection: rolls back what is open</summary>
    Sub Reset()
End Interface
