' Collects a year, month, optional reader and one of four reading orders, records the bulletin
' header through the shared objBoletimLeitura, and then generates its lines. Each order radio
' button maps to a column keyword such as "rotaleitura" or "razaorotasequencia". That keyword
' drives both generation and the choice of Stimulsoft template when printing. The radio button
' clicks and the reader combo load the grids through the same helper object, so a selection must
' be made before saving.
Imports Stimulsoft.Report

Public Class FrmBoletimLeitura

    ''' <summary>
    ''' One helper instance shared by every handler; it holds the grid contents and selection state
    ''' that Gravar and GerarBoletim later read.
    ''' </summary>
    Protected objBoletimLeitura As dbBoletimLeitura = New dbBoletimLeitura
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        objBoletimLeitura.Limpar()
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

        ' The loading picture is refreshed explicitly because CarregaLogradouros runs on the UI
        ' thread and would block the repaint otherwise.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        If Ra_CodLog_Numero.Checked = True Then
            objBoletimLeitura.CarregaLogradouros()
        End If

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()

        TxtExercicio.Focus()
    End Sub

    Private Sub FrmBoletimLeitura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objBoletimLeitura.AlimentaLeiturista()
        objBoletimLeitura.Limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
        ' Setting Checked in code raises CheckedChanged, not Click, so Ra_Rota_Click's grid
        ' loading does not run at startup.
        If objBoletimLeitura.VerificaRota > 0 Then
            Ra_Rota.Checked = True
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        objBoletimLeitura.marcar_todos()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        objBoletimLeitura.desmarcar_todos()
    End Sub

    Private Sub CmbCodigo_Leiturista_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_Leiturista.KeyUp
        ' Clearing the selection lets the user go back to saving without a reader code.
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Leiturista.SelectedIndex = -1
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        Dim coluna As String = ""
        Dim Retorno As String = "Erro"
        Dim wid As Double = 0
        Dim wleiturista As String = ""

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        If Not Ra_CodLog_Numero.Checked And Not Ra_Sequencia.Checked And Not Ra_Rota.Checked And Not ra_razao_rota.Checked Then
            MsgBox("Favor selecionar uma Ordem de Leitura!")
            Exit Sub
        End If

        ' Rota is demanded only when TxtRazao already has text.
        If TxtRazao.Text = "" Then
        Else
            If TxtRazao.Text = "" Then
                MsgBox("Razão Obrigatória")
                Exit Sub
            End If
            If TxtRota.Text = "" Then
                MsgBox("Rota Obrigatória")
                Exit Sub
            End If
        End If

        If Ra_CodLog_Numero.Checked = True Then
            coluna = "logradouro"
            ' For the logradouro and route orders an empty VerificaSelecao result means no grid
            ' row is selected, so saving stops before anything is recorded.
            If objBoletimLeitura.VerificaSelecao = "" Then
                MsgBox("Operação Cancelada, Nenhum Logradouro Selecionado!")
                Exit Sub
            End If
        End If

        If Ra_Sequencia.Checked = True Then
            coluna = "sequencia"
        End If

        If Ra_Rota.Checked = True Then
            coluna = "rotaleitura"
            If objBoletimLeitura.VerificaSelecao = "" Then
                MsgBox("Operação Cancelada, Nenhum Logradouro Selecionado!")
                Exit Sub
            End If
        End If

        ' The sequence and razão/rota orders need no grid selection.
        If ra_razao_rota.Checked = True Then
            coluna = "razaorotasequencia"

        End If

        ' With no reader chosen, wleiturista stays "" and is passed to Gravar as is.
        If CmbCodigo_Leiturista.Text <> "" Then
            wleiturista = CmbCodigo_Leiturista.SelectedValue
        End If

        ' Gravar returns the new bulletin id; generation runs only for a positive id, which
        ' GerarBoletim needs to attach its lines.
        wid = objBoletimLeitura.Gravar(CInt(TxtExercicio.Text), CInt(CmbMes.Text), wleiturista, coluna)

        ' If wid is 0 or less, Retorno keeps its initial "Erro", so the failure message below is
        ' shown.
        If wid > 0 Then
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            Retorno = objBoletimLeitura.GerarBoletim(wid, CInt(TxtExercicio.Text), CInt(CmbMes.Text), coluna, TxtRazao.Text, TxtRota.Text, ChDesligado.Checked)
            PictureCarregando.Visible = False
        End If

        ' GerarBoletim reports success with an empty string; any other text counts as failure.
        If Retorno = "" Then
            MsgBox("Geração Concluida com Sucesso!")
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Erro na Geração do Boletim de Leitura!")
        End If

    End Sub

    ''' <summary>
    ''' Committing as soon as a cell turns dirty makes checkbox clicks reach the cell value at once
    ''' instead of waiting until the cell loses focus, so selection checks see the latest ticks.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' TxtId must hold a bulletin id, which is passed to the report as its wid parameter.
        If TxtId.Text = "" Then
            MsgBox("Nenhum Boletim Carregado para Impressão!")
            Exit Sub
        End If

        ' Uses the same radio-to-keyword mapping as BtSalvar. If no order is checked, coluna stays
        ' "" and falls through to the default template, just as "logradouro" does.
        Dim coluna As String = ""

        If Ra_CodLog_Numero.Checked = True Then
            coluna = "logradouro"
        End If

        If Ra_Sequencia.Checked = True Then
            coluna = "sequencia"
        End If

        If Ra_Rota.Checked = True Then
            coluna = "rotaleitura"
        End If

        If ra_razao_rota.Checked = True Then
            coluna = "razaorotasequencia"
        End If

        ' Example: with ra_razao_rota checked, the template loaded is
        ' rel_boletim_leitura_razaorotasequencia.mrt under CadSis.wk_caminho_rel.
        Dim Report As StiReport = New StiReport

        If coluna = "rotaleitura" Then
            Report.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_rota" & ".mrt")
        Else
            If coluna = "razaorotasequencia" Then
                Report.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_razaorotasequencia" & ".mrt")
            Else
                If coluna = "sequencia" Then
                    Report.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura_sequencia" & ".mrt")
                Else
                    Report.Load(CadSis.wk_caminho_rel & "\rel_boletim_leitura" & ".mrt")
                End If
            End If
        End If

        ' Drops any connection saved in the template and adds one named "fonte_dados" built from
        ' CadSis.rel_caminho. The template's data sources must therefore use that name.
        Report.Dictionary.Databases.Clear()
        Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        ' The template must declare a "usuario" variable; it receives the user code and name
        ' joined by a hyphen.
        Report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        Report("wid") = TxtId.Text
        Report.Compile()
        Report.Show()

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' SoNumeros returns 0 for a rejected key, and setting Handled discards that keystroke. The
        ' same filter guards TxtRazao, TxtRota and the two Fin handlers below.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Ra_CodLog_Numero_Click(sender As Object, e As EventArgs) Handles Ra_CodLog_Numero.Click
        ' The logradouro order first sets up the grid, then fills it with streets.
        objBoletimLeitura.AlimentaGrid("Ra_CodLog_Numero")
        objBoletimLeitura.CarregaLogradouros()
    End Sub

    Private Sub Ra_Sequencia_Click(sender As Object, e As EventArgs) Handles Ra_Sequencia.Click
        ' The sequence order passes an empty key to AlimentaGrid and loads no street list.
        objBoletimLeitura.AlimentaGrid("")
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Only a Yes answer clears the helper's data and restores the initial toolbar state; No
        ' leaves the form untouched.
        If MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar") = MsgBoxResult.Yes Then
            Status = ""
            objBoletimLeitura.Limpar()
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub CmbCodigo_Leiturista_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodigo_Leiturista.SelectedIndexChanged
        ' Converting SelectedValue to Integer can throw, and any exception here is swallowed. Only
        ' a positive reader code triggers loading that reader's route streets.
        Try
            Dim wcodleiturista As Integer = 0
            wcodleiturista = CmbCodigo_Leiturista.SelectedValue
            If wcodleiturista > 0 Then
                objBoletimLeitura.CarregaLogradourosRota(wcodleiturista)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Frame_Paint(sender As Object, e As PaintEventArgs) Handles Frame.Paint

    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtRazao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRazao.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRazao_TextChanged(sender As Object, e As EventArgs) Handles TxtRazao.TextChanged

    End Sub

    Private Sub TxtRota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRota.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRota_TextChanged(sender As Object, e As EventArgs) Handles TxtRota.TextChanged

    End Sub

    Private Sub TxtRazaoFin_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRotaFin_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ra_razao_rota_CheckedChanged(sender As Object, e As EventArgs) Handles ra_razao_rota.CheckedChanged

    End Sub

    Private Sub ra_razao_rota_Click(sender As Object, e As EventArgs) Handles ra_razao_rota.Click
        ' The razão/rota order only reconfigures the grid; its pairs come from Button4.
        objBoletimLeitura.AlimentaGrid("ra_razao_rota")
    End Sub

    Private Sub Ra_Rota_Click(sender As Object, e As EventArgs) Handles Ra_Rota.Click
        objBoletimLeitura.AlimentaGrid("RotaLeitura")
        ' With no reader selected, SelectedValue is Nothing and CInt gives 0, so route streets are
        ' requested for code 0.
        objBoletimLeitura.CarregaLogradourosRota(CInt(CmbCodigo_Leiturista.SelectedValue))
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The row count guard avoids removing from an empty grid; the removed row is the current
        ' one.
        If GridRazaoRota.Rows.Count > 0 Then
            GridRazaoRota.Rows.Remove(GridRazaoRota.CurrentRow)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Both fields are required. For example, razão 3 and rota 12 call AdicionaItem(3, 12),
        ' then the fields are cleared and focus returns to TxtRazao for the next pair.
        If TxtRazao.Text <> "" And TxtRota.Text <> "" Then
            objBoletimLeitura.AdicionaItem(CInt(TxtRazao.Text), CInt(TxtRota.Text))
            TxtRazao.Text = ""
            TxtRota.Text = ""
            TxtRazao.Focus()
        End If
    End Sub

    Private Sub Ra_Rota_CheckedChanged(sender As Object, e As EventArgs) Handles Ra_Rota.CheckedChanged

    End Sub

    Private Sub Ra_CodLog_Numero_CheckedChanged(sender As Object, e As EventArgs) Handles Ra_CodLog_Numero.CheckedChanged

    End Sub
End Class
