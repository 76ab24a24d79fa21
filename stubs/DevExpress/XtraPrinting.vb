' Stand-in for DevExpress.XtraPrinting (printing system, page settings, export options) and DevExpress.Export (cell customizing on export).
Imports System.Drawing.Printing

Namespace DevExpress.XtraPrinting
    Public Enum TextExportMode
        Value
        Text
    End Enum

    Public Enum ExportType
        [Default]
        DataAware
        WYSIWYG
    End Enum

    Public Partial Class DocumentOptions
        Public Property Author As String
        Public Property Application As String
        Public Property Company As String
        Public Property Title As String
        Public Property Subject As String
    End Class

    Public Partial Class ExportOptionsBase
        Public ReadOnly Property DocumentOptions As New DocumentOptions
    End Class

    Public Partial Class XlsExportOptions
        Inherits ExportOptionsBase
        Public Property SheetName As String = "Sheet"
        Public Property TextExportMode As TextExportMode = TextExportMode.Value
        Public Property ShowGridLines As Boolean = True
        Public Sub New()
        End Sub
        Public Sub New(mode As TextExportMode)
            TextExportMode = mode
        End Sub
    End Class

    Public Partial Class XlsxExportOptions
        Inherits XlsExportOptions
        Public Sub New()
        End Sub
        Public Sub New(mode As TextExportMode)
            MyBase.New(mode)
        End Sub
    End Class

    Public Partial Class XlsExportOptionsEx
        Inherits XlsExportOptions
        ''' <summary>
        ''' ExportType starts as DataAware here and in XlsxExportOptionsEx. In DevExpress it starts
        ''' as Default, which defers to the global export-type setting.
        ''' </summary>
        Public Property ExportType As ExportType = ExportType.DataAware
        Public Event CustomizeCell As DevExpress.Export.CustomizeCellEventHandler
        Public Sub New()
        End Sub
        ''' <summary>Raises CustomizeCell; the exporter writes e.Value with e.Formatting afterwards.</summary>
        Public Sub RaiseCustomizeCell(e As DevExpress.Export.CustomizeCellEventArgs)
            RaiseEvent CustomizeCell(e)
        End Sub
    End Class

    Public Partial Class XlsxExportOptionsEx
        Inherits XlsxExportOptions
        Public Property ExportType As ExportType = ExportType.DataAware
        Public Event CustomizeCell As DevExpress.Export.CustomizeCellEventHandler
        Public Sub RaiseCustomizeCell(e As DevExpress.Export.CustomizeCellEventArgs)
            RaiseEvent CustomizeCell(e)
        End Sub
    End Class

    Public Partial Class PdfExportOptions
        Inherits ExportOptionsBase
    End Class

    Public Partial Class PageSettings
        Public Property Landscape As Boolean
        Public Property Margins As New Margins(100, 100, 100, 100)
        Public Property PaperKind As PaperKind = PaperKind.A4
    End Class

    Public Partial Class PrintingSystemBase
        Inherits System.ComponentModel.Component
        Public ReadOnly Property PageSettings As New PageSettings
    End Class

    Public Partial Class PrintingSystem
        Inherits PrintingSystemBase
    End Class
End Namespace

Namespace DevExpress.Export
    Public Enum SheetAreaType
        Header
        DataArea
        GroupHeader
        GroupFooter
        TotalFooter
    End Enum

    Public Delegate Sub CustomizeCellEventHandler(e As CustomizeCellEventArgs)

    Public Partial Class XlFont
        Public Property Color As Color = Color.Black
        Public Property Bold As Boolean
        Public Property Italic As Boolean
        Public Property Name As String
        Public Property Size As Double
    End Class

    Public Partial Class XlFormattingObject
        Public Property BackColor As Color = Color.Empty
        Public Property Font As New XlFont
    End Class

    Public Partial Class CustomizeCellEventArgs
        Inherits EventArgs
        Public Property AreaType As SheetAreaType
        Public Property RowHandle As Integer
        Public Property ColumnFieldName As String
        Public Property Value As Object
        Public Property Handled As Boolean
        Public Property Formatting As New XlFormattingObject
    End Class
End Namespace
