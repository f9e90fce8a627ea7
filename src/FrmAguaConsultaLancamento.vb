''' <summary>
''' Loads figures for a reference year (TxtExercicio) and month (TxtMes) into the form through
''' objAguaConsultaLancamento, which is cleared when the form loads. The two entry boxes accept only
''' digits, and the result boxes block every typed key. Each query runs on the UI thread, with
''' GrGeral disabled and a wait panel shown until both calls return.
''' </summary>
Public Class FrmAguaConsultaLancamento
    'Instância os objetos
    Protected objAguaConsultaLancamento As New dbAguaConsultaLancamento

    ''' <summary>
    ''' The two boxes are checked only for being empty, since the KeyPress handlers keep typed input
    ''' to digits.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        'Exercício.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Referência Obrigatório!")
            TxtExercicio.Focus()
            Exit Sub
        End If

        'Mês.
        If TxtMes.Text = "" Then
            MsgBox("Mês Referência Obrigatorio!")
            TxtMes.Focus()
            Exit Sub
        End If

        'Desabilita
        GrGeral.Enabled = False

        ' Stamps the query with today's date, shown as text.
        TxtData.Text = DateTime.Now.Date()

        'exibe o painel
        painelaguarde.Visible = True
        ' Refresh paints the panel at once, because the blocking calls below keep the UI thread
        ' from processing paint messages until they return.
        painelaguarde.Refresh()

        'Carrega as informações
        objAguaConsultaLancamento.Consultar(TxtExercicio.Text, TxtMes.Text)

        'preenche consumo por logradouro
        objAguaConsultaLancamento.consumoLogradouro(TxtExercicio.Text, TxtMes.Text)

        'esconde o painel
        painelaguarde.Visible = False

        'Habilita
        GrGeral.Enabled = True

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        'Só aceita números.
        key = ValidaTextBox.SoNumeros(key)
        ' SoNumeros returns 0 for a rejected key, so setting Handled drops that character before
        ' it reaches the box.
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        'Só aceita números.
        key = ValidaTextBox.SoNumeros(key)
        ' Same digit-only rule as the year box.
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmAguaConsultaLancamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Starts with the result fields cleared before any query.
        objAguaConsultaLancamento.Limpar()

    End Sub

    Private Sub TxtConsumo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsumo.KeyPress
        ' Handling every key blocks typing here, and the result boxes below follow the same rule.
        e.Handled = True
    End Sub

    Private Sub TxtPagtoVencto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPagtoVencto.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtPagtoAposVencto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPagtoAposVencto.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCorreMulJur_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCorreMulJur.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtDescontos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDescontos.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalRecebido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTotalRecebido.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' TxtData is filled only by the query button.
    ''' </summary>
    Private Sub TxtData_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtData.KeyPress
        e.Handled = True
    End Sub
End Class
