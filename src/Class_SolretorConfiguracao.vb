''' <summary>
''' Shared constants for a Monday-to-Friday working week, a working day starting at 8:00, and a
''' table keyed by thresholds.
''' </summary>
Public Class Class_SolretorConfiguracao
    Public Const PrimeiroDiaSemana As DayOfWeek = DayOfWeek.Monday
    Public Const UltimoDiaSemana As DayOfWeek = DayOfWeek.Friday

    ''' <summary>
    ''' Keys rise from 0 to Integer.MaxValue, so the last key bounds every Integer; 0.5D keeps that
    ''' value Decimal.
    ''' </summary>
    Public Shared ReadOnly DictIntervalosRej As Dictionary(Of Integer, Decimal) = New Dictionary(Of Integer, Decimal) From
    {
        {0, 100},
        {5000, 5},
        {10000, 3},
        {50000, 2},
        {100000, 1},
        {500000, 0.5D},
        {Integer.MaxValue, 3}
    }

    Public Shared ReadOnly HoraInicioTrabalho As TimeSpan = TimeSpan.FromHours(8)
End Class
