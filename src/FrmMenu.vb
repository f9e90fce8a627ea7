' The form is a slide-in menu: a timer widens it from 0 to 523 pixels to open it, and narrows it
' back to 0 to close it. PainelAberto tells the timer which way to move. Every click handler
' launches an action on MdiPrincipal, then clears the flag and restarts the timer, so the menu
' slides shut and closes itself. Mouse-move handlers give a picture a single border while hovered,
' and moving over FrameConfirma removes all of them.
Imports System.Math

Public Class FrmMenu

    ''' <summary>
    ''' Read on each tick of Deslizador: True grows the form, False shrinks it and closes it at
    ''' width 0.
    ''' </summary>
    Dim PainelAberto As Boolean = False
    Private WithEvents Deslizador As New Timer
    ''' <summary>
    ''' The fraction of the remaining distance covered per tick; Abs makes its sign irrelevant.
    ''' </summary>
    Dim Velocidade As Double = 0.1
    ''' <summary>
    ''' Both limits are set in Load. Deslizador_Tick also tests the literals 523 and 0, so those
    ''' must stay equal to these two limits.
    ''' </summary>
    Dim PosicaoRecolhida As Integer
    Dim PosicaoEstendida As Integer

    ''' <summary>
    ''' Button1 only starts the slide-out; the form closes when the width reaches 0.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    ''' <summary>
    ''' Public so other code can dismiss the menu with the same slide-out as the buttons.
    ''' </summary>
    Public Sub FechaTela()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    Private Sub FrmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim A As Integer = Me.Width
        Dim B As Integer = Me.Height
        ' The form starts at width 0 and opens by animation; PainelAberto must be True before the
        ' first tick or that tick would do nothing.
        PosicaoRecolhida = 0
        PosicaoEstendida = 523
        Me.Width = 0
        ' Asks for the shortest timer interval, so the slide runs as fast as the timer allows.
        Deslizador.Interval = 1
        Deslizador.Enabled = True
        PainelAberto = True
    End Sub
    Private Sub Deslizador_Tick(sender As Object, e As System.EventArgs) Handles Deslizador.Tick
        Dim Posicao As Double = Me.Width
        ' Eases out: each step adds the ceiling of 10% of the gap. For example, 0 becomes 53 (52.3
        ' rounded up), then 100 (47). Ceiling keeps the step at least 1 pixel, so the width always
        ' reaches 523.
        If (PainelAberto = True And Me.Width < 523) Then
            Posicao += Ceiling((PosicaoEstendida - Me.Width) * Abs(Velocidade))
            ' Clamps any overshoot to the open width and stops the timer.
            If (Posicao >= PosicaoEstendida) Then
                Deslizador.Enabled = False
                Posicao = PosicaoEstendida
            End If
            Me.Width = Posicao
            If (Me.Width = 523) Then
                Deslizador.Enabled = False
            End If
        End If
        ' Checked in the same tick. If the flag flips mid-opening, shrinking starts from whatever
        ' width was reached.
        If (PainelAberto = False And Me.Width > 0) Then
            ' PosicaoRecolhida is 0, so each step removes the ceiling of 10% of the current width.
            ' For example, 523 becomes 470, and 5 becomes 4. Each tick removes at least 1 pixel
            ' until the width hits 0.
            Posicao -= Ceiling((Abs(PosicaoRecolhida) + Abs(Me.Width)) * Abs(Velocidade))
            If Posicao <= PosicaoRecolhida Then
                Deslizador.Enabled = False
                Posicao = PosicaoRecolhida
            End If
            Me.Width = Posicao
            ' Closing the form only at width 0 makes every click handler's action also dismiss the
            ' menu.
            If Me.Width = 0 Then
                Deslizador.Enabled = False
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hover borders are cleared only here, when the pointer moves over the background frame
    ''' between pictures.
    ''' </summary>
    Private Sub FrameConfirma_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FrameConfirma.MouseMove
        PicAgua.BorderStyle = Windows.Forms.BorderStyle.None
        PicFiscal.BorderStyle = Windows.Forms.BorderStyle.None
        PicIptu.BorderStyle = Windows.Forms.BorderStyle.None
        PicEstrada.BorderStyle = Windows.Forms.BorderStyle.None
        PicGuias.BorderStyle = Windows.Forms.BorderStyle.None
        PicDam.BorderStyle = Windows.Forms.BorderStyle.None
        PicDebitos.BorderStyle = Windows.Forms.BorderStyle.None
        PicGuia.BorderStyle = Windows.Forms.BorderStyle.None
        PicContribuinte.BorderStyle = Windows.Forms.BorderStyle.None
    End Sub

    ''' <summary>
    ''' Sets the hover border; it stays until the pointer passes over FrameConfirma.
    ''' </summary>
    Private Sub PicAgua_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicAgua.MouseMove
        PicAgua.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub

    Private Sub PicFiscal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicFiscal.MouseMove
        PicFiscal.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub
    Private Sub PicIptu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicIptu.MouseMove
        PicIptu.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub
    Private Sub PicEstrada_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicEstrada.MouseMove
        PicEstrada.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub
    Private Sub PicGuias_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicGuias.MouseMove
        PicGuias.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub

    Private Sub PicAgua_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicAgua.Click
        MdiPrincipal.CadLig_Agua()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    Private Sub PicIptu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicIptu.Click
        Dim Exercicio As String
        ' The prompt is prefilled with CadSis.WkExercicio and shown at 80,80. Only exactly four
        ' digits pass the Like "####" test; any other input skips the call, but the menu still
        ' closes.
        Exercicio = InputBox("Digite o Exercício", "Cadastro Imobiliário", CadSis.WkExercicio, 80, 80)
        If Exercicio Like "####" Then
            MdiPrincipal.Cadastro_Iptu(Exercicio)
        End If
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    Private Sub PicFiscal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicFiscal.Click
        MdiPrincipal.Cadastro_Fiscal()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    Private Sub PicEstrada_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicEstrada.Click
        MdiPrincipal.Cadastro_Estrada()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    Private Sub PicGuias_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicGuias.Click
        MdiPrincipal.Receitas_Diversas()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub
    Private Sub PicDam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicDam.Click
        MdiPrincipal.Extrato_Dam()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub
    Private Sub PicDam_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicDam.MouseMove
        PicDam.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub

    Private Sub PicDebitos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicDebitos.Click
        MdiPrincipal.Consulta_Valores()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    Private Sub PicDebitos_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicDebitos.MouseMove
        PicDebitos.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub

    Private Sub PicGuia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicGuia.Click
        MdiPrincipal.GuiaPagamento()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    Private Sub PicGuia_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicGuia.MouseMove
        PicGuia.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub

    Private Sub PicContribuinte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicContribuinte.Click
        MdiPrincipal.contribuinte()
        PainelAberto = False
        Deslizador.Enabled = True
    End Sub

    Private Sub PicContribuinte_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicContribuinte.MouseMove
        PicContribuinte.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub

    Private Sub FrameConfirma_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles FrameConfirma.Paint

    End Sub
End Class
