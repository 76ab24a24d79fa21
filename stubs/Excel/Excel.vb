' Stand-in for Microsoft.Office.Interop.Excel (Excel's COM interop): reads the cells of .xls/.xlsx files through NPOI.
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks()

        ''' <summary>
        ''' Empty here; Excel's Quit ends the Excel process.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Open(Filename As String) As Workbook
            Using fs As New System.IO.FileStream(Filename, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                Return New Workbook(WorkbookFactory.Create(fs))
            End Using
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _livro As IWorkbook

        Friend Sub New(livro As IWorkbook)
            _livro = livro
        End Sub

        ' Worksheets(1): the first sheet, counting from 1
        Public ReadOnly Property Worksheets(Index As Object) As Worksheet
            Get
                ' Index must convert to a number here; a sheet name, which Excel also accepts,
                ' fails in CInt.
                Return New Worksheet(_livro.GetSheetAt(CInt(Index) - 1))
            End Get
        End Property

        Public Sub Close()
            _livro.Close()
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly _folha As ISheet

        Friend Sub New(folha As ISheet)
            _folha = folha
        End Sub

        ' From the first to the last used row and column
        Public ReadOnly Property UsedRange As Range
            Get
                Dim linhas = Enumerable.Range(_folha.FirstRowNum, _folha.LastRowNum - _folha.FirstRowNum + 1).Select(Function(i) _folha.GetRow(i)).Where(Function(r) r IsNot Nothing AndAlso r.LastCellNum > 0).ToList()
                If linhas.Count = 0 Then Return New Range(_folha, 0, 0, 1, 1)
                Dim primeiraColuna = linhas.Min(Function(r) CInt(r.FirstCellNum))
                Return New Range(_folha, linhas.First().RowNum, primeiraColuna, linhas.Last().RowNum - linhas.First().RowNum + 1, linhas.Max(Function(r) CInt(r.LastCellNum)) - primeiraColuna)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly _folha As ISheet
        Private ReadOnly _linha, _coluna, _linhas, _colunas As Integer

        Friend Sub New(folha As ISheet, linha As Integer, coluna As Integer, linhas As Integer, colunas As Integer)
            _folha = folha : _linha = linha : _coluna = coluna : _linhas = linhas : _colunas = colunas
        End Sub

        ' Cell (row, column) counted from 1 at the range's top left
        Default Public ReadOnly Property Item(RowIndex As Object, ColumnIndex As Object) As Range
            Get
                Return New Range(_folha, _linha + CInt(RowIndex) - 1, _coluna + CInt(ColumnIndex) - 1, 1, 1)
            End Get
        End Property

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(_linhas)
            End Get
        End Property

        ' The top left cell's value: Double, Date, String, Boolean, or Nothing when empty
        Public ReadOnly Property Value As Object
            Get
                ' Only the first cell is read; for a multi-cell range Excel returns a
                ' two-dimensional array.
                Dim celula = _folha.GetRow(_linha)?.GetCell(_coluna)
                If celula Is Nothing Then Return Nothing
                Dim tipo = If(celula.CellType = CellType.Formula, celula.CachedFormulaResultType, celula.CellType)
                Select Case tipo
                    Case CellType.Numeric
                        If DateUtil.IsCellDateFormatted(celula) Then Return celula.DateCellValue
                        Return celula.NumericCellValue
                    Case CellType.String
                        Return celula.StringCellValue
                    Case CellType.Boolean
                        Return celula.BooleanCellValue
                    Case CellType.Error
                        ' An error cell gives NPOI's error code as an Integer, not the error
                        ' values Excel's interop returns.
                        Return CInt(celula.ErrorCellValue)
                    Case Else
                        Return Nothing
                End Select
            End Get
        End Property
    End Class

    Public Class Rows
        Public Sub New(count As Integer)
            Me.Count = count
        End Sub
        Public ReadOnly Property Count As Integer
    End Class

End Namespace
