' A dialog that lets the user pick a start and an end number inside limits given to the
' constructor. Each of the two calculator editors clamps typed values into the range, and its
' minus and plus buttons step it by one. Each button is disabled when its editor sits on a limit.
' OK copies both values into public fields; Cancel leaves them at their defaults.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Public Class FormIntervalo

    ''' <summary>
    ''' Inclusive bounds used to clamp both editors; the constructor replaces these defaults.
    ''' </summary>
    Private limiteInferior As Integer = 1
    Private limiteSuperior As Integer = 100
    ''' <summary>
    ''' Results read by the caller; both stay 1 unless OK is pressed.
    ''' </summary>
    Public inicio As Integer = 1      ' resultado
    Public fim As Integer = 1      ' resultado

    Sub New(ByVal titulo As String, ByVal limiteInferior As Integer, ByVal limiteSuperior As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        Me.lblTitulo.Text = titulo
        Me.limiteInferior = limiteInferior
        Me.limiteSuperior = limiteSuperior


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The limits are already set by the constructor here, so the start editor opens on the lower
    ''' limit and the end editor on the upper limit.
    ''' </summary>
    Private Sub FormIntervalo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.txtInicio.EditValue = Me.limiteInferior
        Me.txtFim.EditValue = Me.limiteSuperior
    End Sub

    'AO ABRIR POPUP AS LETRAS SERÃO DESATIVADAS PARA EVITAR CONTRATEMPOS

    Private Sub TXTs_NUMBER_Popup(sender As Object, e As EventArgs) Handles txtFim.Popup, txtInicio.Popup

        ' Every control in the popup window is treated as a SimpleButton, and the buttons at the
        ' listed positions are disabled.
        Dim Objetos = DirectCast(sender, DevExpress.Utils.Win.IPopupControl).PopupWindow.Controls

        Dim izinhas As New List(Of Integer)

        izinhas.AddRange({2, 3, 4, 5, 13, 22, 23, 24})
        izinhas.Add(17)

        For i = 0 To Objetos.Count - 1 Step 1

            Dim bbtn As SimpleButton = Objetos(i)

            If izinhas.Contains(i) Then
                bbtn.Enabled = False
            End If

        Next


    End Sub

    ''' <summary>
    ''' A value equal to a limit disables the button that would push past it; with limits 1 and 100,
    ''' start at 1 disables its minus button.
    ''' </summary>
    Private Sub TXTs_ETIQ_ValueChanged(sender As Object, e As EventArgs) Handles txtFim.ValueChanged, txtInicio.ValueChanged

        Dim Txt = TryCast(sender, CalcEdit)

        If Txt Is txtInicio Then

            If Txt.Value = limiteInferior Then
                Me.btnMenosEtiqInicio.Enabled = False
            Else
                Me.btnMenosEtiqInicio.Enabled = True
            End If

            If Txt.Value = limiteSuperior Then
                Me.btnMaisEtiqInicio.Enabled = False
            Else
                Me.btnMaisEtiqInicio.Enabled = True
            End If
        ElseIf Txt Is txtFim Then


            If Txt.Value = limiteInferior Then
                Me.btnMenosEtiqFim.Enabled = False
            Else
                Me.btnMenosEtiqFim.Enabled = True
            End If

            If Txt.Value = limiteSuperior Then
                Me.btnMaisEtiqFim.Enabled = False
            Else
                Me.btnMaisEtiqFim.Enabled = True
            End If

        End If




    End Sub

    ''' <summary>
    ''' Clamping happens before the value is stored: with limits 1 and 100, typing 150 stores 100
    ''' and typing 0 stores 1.
    ''' </summary>
    Private Sub TXTs_ETIQ_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles txtFim.EditValueChanging, txtInicio.EditValueChanging
        If e.NewValue < limiteInferior Then
            e.NewValue = limiteInferior
        End If

        If e.NewValue > limiteSuperior Then
            e.NewValue = limiteSuperior
        End If

    End Sub

    ''' <summary>
    ''' Each button moves its own editor by one, and the changing handler still clamps the result.
    ''' </summary>
    Private Sub BTNS_ETIQS_Click(sender As Object, e As EventArgs) Handles btnMenosEtiqFim.Click, btnMenosEtiqInicio.Click, btnMaisEtiqFim.Click, btnMaisEtiqInicio.Click

        If sender Is btnMenosEtiqInicio Then
            txtInicio.Value -= 1
            Return
        End If

        If sender Is btnMaisEtiqInicio Then
            txtInicio.Value += 1
            Return
        End If

        If sender Is btnMenosEtiqFim Then
            txtFim.Value -= 1
            Return
        End If

        If sender Is btnMaisEtiqFim Then
            txtFim.Value += 1
            Return
        End If

    End Sub

    ''' <summary>
    ''' The editors' values are copied to the public fields before the dialog closes with OK.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        inicio = Me.txtInicio.EditValue
        fim = Me.txtFim.EditValue
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The result fields are left untouched.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
