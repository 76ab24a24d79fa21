' Declares a document object that SQL Server data-access code can save, delete, validate and load,
' and that can move between stored documents. The data-access members take an optional
' SqlConnection and SqlTransaction, both defaulting to Nothing, so a caller can pass its own
' connection and transaction to group several calls. The navigation members take neither.
Imports System.Data.SqlClient
Public Interface ISolretorDocumento
    Function GetTimeStamp(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Byte()
    Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
    Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
    Function elimina(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
    Function validate_save(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
    ''' <summary>
    ''' Unlike validate_save, the delete pair takes a required eliminar flag before the optional
    ''' connection arguments, so that flag must always be supplied first.
    ''' </summary>
    Function validate_delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
    Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
    Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
    Function delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
    Sub getdata(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
    Function GetNumeroNovo(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer
    Function HasPreviousDoc() As Boolean
    Function GetFirstDoc() As String
    Function GetLastDoc() As String
    Function GetPreviousDoc() As String
    Function HasNextDoc() As Boolean
    Function GetNextDoc() As String
End Interface
