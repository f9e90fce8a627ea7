''' <summary>
''' Windows form that lists requests fetched through a shared dbNotaEletronica_SoliFechamento
''' object, shows the details of one request, generates guias for the selected rows and records a
''' réplica on a request. Every server action follows one pattern: call AbrirConexao, treat an empty
''' returned string as success, and only then call the data method, reporting progress in LblStatus.
''' The first listing runs from a one-shot timer started in Load. Guia generation, detail views and
''' réplicas read the grid's current row, and after a successful generation or a non-replicated
''' réplica the list is loaded again.
''' </summary>
Public Class FrmNotaEletronica_SoliFechamento
    ''' <summary>
    ''' Single data object shared by every handler, so selection state and connection persist
    ''' between calls.
    ''' </summary>
    Protected objNotaEletronica_SoliFechamento As New dbNotaEletronica_SoliFechamento


    Private Sub FrmNotaEletronica_SoliFechamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objNotaEletronica_SoliFechamento.AlimentaTipoArrecadacao()
        ' Restores the arrecadação saved by Button4; with no stored setting, Val of the default
        ' yields 0, so SelectedValue becomes 0.
        CmbArrecadacao.SelectedValue = CInt(Val(GetSetting("BeldaTia", "Padrao", "fechamentoweb", "")))
        ' Defers the first listing to the timer so the form finishes loading and painting before
        ' the server is contacted.
        TimerInicial.Enabled = True
    End Sub

    Private Sub TimerInicial_Tick(sender As Object, e As EventArgs) Handles TimerInicial.Tick
        Dim Resultado As String = ""

        ' Disabling first makes the tick run once; later refreshes come only from the buttons or
        ' verifica.
        TimerInicial.Enabled = False
        LblStatus.Text = "Verificando Conexão.." : LblStatus.Refresh()
        ' AbrirConexao returns an error text; an empty string is read as a successful connection.
        Resultado = objNotaEletronica_SoliFechamento.AbrirConexao()

        If Resultado = "" Then
            LblStatus.Text = "Aguarde..!"
            objNotaEletronica_SoliFechamento.VerificaSolicitacoes(TxtVencimento.Value.Date, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
            LblStatus.Text = "Concluído!"
        Else
            LblStatus.Text = "Erro ao conectar ao servidor!"
        End If
        LblStatus.Refresh()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Resultado As String = ""

        ' Clears the grid before reloading so rows from the previous listing do not remain.
        GridItens.Rows.Clear()
        TimerInicial.Enabled = False
        LblStatus.Text = "Verificando Conexão.." : LblStatus.Refresh()
        Resultado = objNotaEletronica_SoliFechamento.AbrirConexao()

        If Resultado = "" Then
            LblStatus.Text = "Aguarde..!"
            objNotaEletronica_SoliFechamento.VerificaSolicitacoes(TxtVencimento.Value.Date, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
            LblStatus.Text = "Concluído!"
        Else
            LblStatus.Text = "Erro ao conectar ao servidor!"
        End If
        LblStatus.Refresh()
    End Sub

    ''' <summary>
    ''' Same reload sequence as Button1, with the loading picture shown around it; Button7 calls it
    ''' after a réplica.
    ''' </summary>
    Public Sub verifica()
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        Dim Resultado As String = ""

        GridItens.Rows.Clear()
        TimerInicial.Enabled = False
        LblStatus.Text = "Verificando Conexão.." : LblStatus.Refresh()
        Resultado = objNotaEletronica_SoliFechamento.AbrirConexao()

        If Resultado = "" Then
            LblStatus.Text = "Aguarde..!"
            objNotaEletronica_SoliFechamento.VerificaSolicitacoes(TxtVencimento.Value.Date, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
            LblStatus.Text = "Concluído!"
        Else
            LblStatus.Text = "Erro ao conectar ao servidor!"
        End If
        LblStatus.Refresh()
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Msg As String = ""
        If GridItens.Rows.Count > 0 Then
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            ' Copies the current row's cells into the detail fields; Detalhamento below reads the
            ' id and tipo back from these text boxes, so this must come first.
            TxtDetId.Text = (GridItens.CurrentRow.Cells("id").Value)
            TxtDetChamado.Text = (GridItens.CurrentRow.Cells("data_chamado").Value)
            TxtDetTipo.Text = (GridItens.CurrentRow.Cells("tipo").Value)
            TxtDetRef.Text = (GridItens.CurrentRow.Cells("referencia").Value)
            TxtDetValor.Text = (GridItens.CurrentRow.Cells("valor").Value)
            TxtDetVencto.Text = (GridItens.CurrentRow.Cells("vencimento").Value)
            TxtDetValorAtu.Text = (GridItens.CurrentRow.Cells("corrigido").Value)
            LblDetEmpresa.Text = (GridItens.CurrentRow.Cells("cpfcnpj").Value & " - " & GridItens.CurrentRow.Cells("razaosocial").Value)

            ' Places the detail group at a fixed spot over the form before showing it.
            GrupoDetal.Location = New Point(16, 39)
            GrupoDetal.Visible = True
            Msg = objNotaEletronica_SoliFechamento.Detalhamento(DataGridView1, TxtDetId.Text, TxtDetTipo.Text)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            ' A non-empty string from Detalhamento is an error message and is shown only after the
            ' loading picture is hidden.
            If Msg <> "" Then MsgBox(Msg)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        GrupoDetal.Visible = False
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Resultado As String = ""

        If CmbArrecadacao.Text = "" Then
            MsgBox("Favor Selecionar um Tipo de Arrecadação!")
            Exit Sub
        End If

        ' Remembers the chosen arrecadação so the next Load preselects it.
        SaveSetting("BeldaTia", "Padrao", "fechamentoweb", CmbArrecadacao.SelectedValue)

        ' The guard reads WkMovimento right after VerificaMovimento; when it is Nothing the run
        ' stops before any confirmation or server call.
        VerificaMovimento()
        If IsNothing(WkMovimento) Then
            MsgBox("Favor Abrir Movimento!")
            Exit Sub
        End If

        ' DefaultButton2 makes No the default, so pressing Enter cancels the generation.
        If MsgBox("Confirma geração da(s) guia(s) selecionada(s) para o vencimento: " & TxtVencimento.Text, MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            MsgBox("Operação Cancelada pelo Usuário!")
            Exit Sub
        End If

        LblStatus.Text = "Verificando Conexão.." : LblStatus.Refresh()
        Resultado = objNotaEletronica_SoliFechamento.AbrirConexao()

        If Resultado = "" Then
            LblStatus.Text = "Aguarde..!"
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            ' The date is turned into text in the current culture, joined with a fixed 10:00 AM
            ' time and parsed back with CDate, so the vencimento sent always carries that time.
            Resultado = objNotaEletronica_SoliFechamento.VerificaStatuSelecao(CDate(TxtVencimento.Value.Date & " 10:00:00 AM"), RaSim.Checked, CmbArrecadacao.SelectedValue)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            LblStatus.Text = "Concluído!"

            ' Only on success is the list reloaded, using the same sequence as Button1.
            If Resultado = "" Then
                MsgBox("Operação Concluída com Sucesso!, Tecle enter para atualizar solicitações!")
                Dim ResultadoAtualiza As String = ""

                GridItens.Rows.Clear()
                TimerInicial.Enabled = False
                LblStatus.Text = "Verificando Conexão.." : LblStatus.Refresh()
                ResultadoAtualiza = objNotaEletronica_SoliFechamento.AbrirConexao()

                If ResultadoAtualiza = "" Then
                    LblStatus.Text = "Aguarde..!"
                    objNotaEletronica_SoliFechamento.VerificaSolicitacoes(TxtVencimento.Value.Date, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
                    LblStatus.Text = "Concluído!"
                Else
                    LblStatus.Text = "Erro ao conectar ao servidor!"
                End If
                LblStatus.Refresh()
            End If
        Else
            LblStatus.Text = "Erro ao conectar ao servidor!"
        End If

        ' Resultado holds either the connection error or the text from VerificaStatuSelecao, so
        ' both failures end up in this message box.
        If Resultado <> "" Then
            MsgBox(Resultado)
        End If
    End Sub

    Private Sub ch_sel_CheckedChanged(sender As Object, e As EventArgs) Handles ch_sel.CheckedChanged
    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        ' Uses Click so that only a user click marks or unmarks all rows, passing the box's
        ' current state.
        objNotaEletronica_SoliFechamento.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        'grupo recusar
        TxtWid.Text = ""
        ' Both fields are cleared first so an id from an earlier request is not kept when the grid
        ' is empty.
        TxtReplicar.Text = ""

        Dim Msg As String = ""
        If GridItens.Rows.Count > 0 Then
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            TxtWid.Text = (GridItens.CurrentRow.Cells("id").Value)
            ' Loads the existing réplicas for the chosen id into DataGridView2 before the group is
            ' shown.
            Msg = objNotaEletronica_SoliFechamento.DetalhamentoReplica(DataGridView2, TxtWid.Text)

            GrRecusar.Location = New Point(105, 217)
            GrRecusar.Visible = True
            TxtReplicar.Focus()
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
        Else
            MsgBox("Favor selecionar alguma solicitação acima!")
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GrRecusar.Visible = False
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        Dim erro As String = ""
        If TxtReplicar.Text = "" Then MsgBox("Réplica Obrigatória!") : Exit Sub
        ' Uses the id stored in TxtWid by Button5; an empty return means the réplica was saved.
        erro = objNotaEletronica_SoliFechamento.atualiza_replica(TxtWid.Text, "Orgão Municipal", TxtReplicar.Text, RaReplicar.Checked)
        If erro = "" Then
            MsgBox("Operação Concluída!")
            GrRecusar.Visible = False
            ' The list is reloaded only when RaReplicar is unchecked.
            If RaReplicar.Checked = False Then verifica()
        Else
            MsgBox("Ocorreu algum erro na replica, Tente novamente mais tarde!")
        End If
    End Sub

    Private Sub FrmNotaEletronica_SoliFechamento_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub
End Class
