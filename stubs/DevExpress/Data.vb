' Stand-in for DevExpress.Data (sort, summary and selection types) and DevExpress.Data.Filtering (criteria strings turned into DataView row filters).
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace DevExpress.Data
    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum

    Public Enum CustomSummaryProcess
        Start
        Calculate
        Finalize
    End Enum

    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        [DateTime]
        [String]
        [Boolean]
        [Object]
    End Enum

    Public Class CustomSummaryEventArgs
        Inherits EventArgs
        Public Sub New(process As CustomSummaryProcess, item As Object, rowHandle As Integer, value As Object, total As Object)
            SummaryProcess = process : Me.Item = item : Me.RowHandle = rowHandle : FieldValue = value : TotalValue = total
        End Sub
        Public ReadOnly Property SummaryProcess As CustomSummaryProcess
        Public ReadOnly Property Item As Object
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property FieldValue As Object
        Public Property TotalValue As Object
        Public Property TotalValueReady As Boolean
        ''' <summary>
        ''' IsTotalSummary is fixed at True and IsGroupSummary at False in this stub, whereas
        ''' DevExpress sets them by whether a total or a group summary is being computed.
        ''' </summary>
        Public ReadOnly Property IsTotalSummary As Boolean = True
        Public ReadOnly Property IsGroupSummary As Boolean
    End Class
    Public Delegate Sub CustomSummaryEventHandler(sender As Object, e As CustomSummaryEventArgs)

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
        Public Sub New(action As CollectionChangeAction, controllerRow As Integer)
            Me.Action = action : Me.ControllerRow = controllerRow
        End Sub
        Public ReadOnly Property Action As CollectionChangeAction
        Public ReadOnly Property ControllerRow As Integer
    End Class
    Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)
End Namespace

Namespace DevExpress.Data.Filtering
    Public Partial Class CriteriaOperator
        ' Turns a criteria string ([a] = false, Contains([b], 'x'), StartsWith, Not, And/Or, In, Is Null, ...) into DataView.RowFilter syntax.
        Public Shared Function ToRowFilter(criteria As String) As String
            If String.IsNullOrWhiteSpace(criteria) Then Return ""
            Dim s = criteria
            Dim lit = "('(?:[^']|'')*')"
            s = Regex.Replace(s, "(?i)\bContains\(\s*(\[[^\]]+\])\s*,\s*" & lit & "\s*\)", Function(m) m.Groups(1).Value & " LIKE " & Como(m.Groups(2).Value, "%", "%"))
            s = Regex.Replace(s, "(?i)\bStartsWith\(\s*(\[[^\]]+\])\s*,\s*" & lit & "\s*\)", Function(m) m.Groups(1).Value & " LIKE " & Como(m.Groups(2).Value, "", "%"))
            s = Regex.Replace(s, "(?i)\bEndsWith\(\s*(\[[^\]]+\])\s*,\s*" & lit & "\s*\)", Function(m) m.Groups(1).Value & " LIKE " & Como(m.Groups(2).Value, "%", ""))
            s = Regex.Replace(s, "(?i)\bIsNullOrEmpty\(\s*(\[[^\]]+\])\s*\)", "(ISNULL(CONVERT($1, 'System.String'), '') = '')")
            s = Regex.Replace(s, "(?i)(\[[^\]]+\])\s+Is\s+Not\s+Null", "NOT ($1 IS NULL)")
            s = Regex.Replace(s, "(?i)\bIsNull\(\s*(\[[^\]]+\])\s*\)", "($1 IS NULL)")
            s = Regex.Replace(s, "(?i)#(\d{4}-\d{2}-\d{2}(?:[ T][\d:.]+)?)#", "#$1#")
            s = Regex.Replace(s, "==", "=")
            s = Regex.Replace(s, "&&", " AND ")
            s = Regex.Replace(s, "\|\|", " OR ")
            s = Regex.Replace(s, "(?<![<>!])!(?!=)", " NOT ")
            s = s.Replace("!=", "<>")
            Return s
        End Function

        Private Shared Function Como(literal As String, antes As String, depois As String) As String
            Dim t = literal.Substring(1, literal.Length - 2).Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            Return "'" & antes & t & depois & "'"
        End Function
    End Class
End Namespace
