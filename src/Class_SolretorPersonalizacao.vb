' Defines one shared palette of read-only colours and icons, so drawing code reads named values
' instead of hard-coding them. The groups cover machine types, calendar cells, dependency lines,
' Of borders and fills, and status and operator icons. All values are set once, in declaration
' order, when the class is first used.
Imports System.Drawing

Public Class Class_SolretorPersonalizacao
    Public Shared ReadOnly CorMaquinaTipo1 As Color = Color.MediumSeaGreen
    Public Shared ReadOnly CorMaquinaTipo2 As Color = Color.LightCoral
    Public Shared ReadOnly CorMaquinaTipo3 As Color = Color.Beige

    Public Shared ReadOnly CorCelula As Color = Color.White
    Public Shared ReadOnly CorCelulaFimSemana As Color = Color.WhiteSmoke
    Public Shared ReadOnly CorCelulaExcecao As Color = Color.AntiqueWhite
    Public Shared ReadOnly CorCelulaFeriado As Color = Color.MediumSpringGreen
    Public Shared ReadOnly CorCelulaPonte As Color = Color.LightSkyBlue
    Public Shared ReadOnly CorCelulaFerias As Color = Color.ForestGreen
    Public Shared ReadOnly CorCelulaSelecionada As Color = Color.DodgerBlue
    Public Shared ReadOnly CorBordaCelula As Color = Color.WhiteSmoke

    Public Shared ReadOnly CorLinhaDependencia As Color = Color.DarkSlateGray
    ''' <summary>
    ''' Shared field initialisers run in textual order, so this copies the DarkSlateGray set on the
    ''' line above. Moved above that line, it would copy the still-default Color.Empty instead.
    ''' </summary>
    Public Shared ReadOnly CorLinhaDependenciaSelecionada As Color = CorLinhaDependencia

    ''' <summary>
    ''' The three-argument FromArgb gives alpha 255, so this colour and the other custom border
    ''' colours below are fully opaque.
    ''' </summary>
    Public Shared ReadOnly CorOfBorda As Color = Color.FromArgb(51, 102, 162)
    Public Shared ReadOnly CorOfAtrasadaClienteBorda As Color = Color.FromArgb(167, 22, 219)
    Public Shared ReadOnly CorOfAtrasadaPlaneamentoFundo As Color = Color.Salmon
    Public Shared ReadOnly CorOfFundo As Color = Color.White
    Public Shared ReadOnly CorOfSelecionadaBorda As Color = Color.Black
    Public Shared ReadOnly CorOfBaixaEficienciaBorda As Color = Color.FromArgb(254, 24, 27)
    Public Shared ReadOnly CorOfOutroBorda As Color = Color.FromArgb(124, 145, 81)
    Public Shared ReadOnly CorOfSetup As Color = Color.LightSteelBlue
    Public Shared ReadOnly CorOfProducao As Color = Color.LightYellow
    Public Shared ReadOnly CorOfLibMaquina As Color = Color.LightPink

    ''' <summary>
    ''' Each field reads its My.Resources property once, during type initialisation, so every user
    ''' shares that same Icon object.
    ''' </summary>
    Public Shared ReadOnly IconIniciado As Icon = My.Resources.right_arrow_blue_16
    Public Shared ReadOnly IconConcluido As Icon = My.Resources.concluido_16
    Public Shared ReadOnly IconInterrompido As Icon = My.Resources.critical_16
    Public Shared ReadOnly IconResumo As Icon = My.Resources.right_arrow_yellow_16
    Public Shared ReadOnly IconNota As Icon = My.Resources.note_16
    Public Shared ReadOnly IconNota2 As Icon = My.Resources.note_8
    Public Shared ReadOnly IconOperador100 As Icon = My.Resources.operador100_16
    Public Shared ReadOnly IconOperador75 As Icon = My.Resources.operador75_16
    Public Shared ReadOnly IconOperador50 As Icon = My.Resources.operador50_16
    Public Shared ReadOnly IconOperador25 As Icon = My.Resources.operador25_16
End Class
