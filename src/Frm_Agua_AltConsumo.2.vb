''' <summary>
''' Records a change to a connection's water consumption for a chosen year and month, and lets the
''' user browse, search and delete those change records. All data access goes through the
''' obj_Agua_AltConsumo instance. CadSis switches the ToolBotoes toolbar and Frame between start,
''' edit and search modes. Entering a connection number, year or month calls
''' CarregaCadLigacaoConsumo and refreshes txtMedia. Saving calls Gravar and then AlterarCadLeitura.
''' Months travel as cmbMes.SelectedIndex + 1, so the first list entry is month 1, and txtID holds
''' the current record's key for deletion and next/previous navigation.
''' </summary>
Public Class Frm_Agua_AltConsumo

    ''' <summary>
    ''' Every handler shares this one data-access instance, so Limpar, loads and navigation all act
    ''' on the same state.
    ''' </summary>
    Protected obj_Agua_AltConsumo As New db_Agua_AltConsumo
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        obj_Agua_AltConsumo.Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        txtCadastroLigacao.Focus()
    End Sub

    Private Sub FrmAguaOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        obj_Agua_AltConsumo.AlimentaContribuinteLig()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        obj_Agua_AltConsumo.Limpar()
        dtDataAlteracao.Focus()
    End Sub

#Region "Adição e Alteração"
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' The checks run in a fixed order (year, month, consumption, connection, reason) and
            ' stop at the first empty field, focusing it before anything is written.
            If txtAno.Text = "" Then
                MsgBox("Informe o Ano!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
                txtAno.Focus()
                Exit Sub
            End If

            If cmbMes.SelectedIndex = -1 Then
                MsgBox("Informe o Mês!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
                cmbMes.Focus()
                Exit Sub
            End If

            If txtConsumo.Text = "" Then
                MsgBox("Informe o Consumo!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
                txtConsumo.Focus()
                Exit Sub
            End If

            If txtCadastroLigacao.Text = "" Then
                MsgBox("Informe o Cadastro de Ligação!", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
                txtCadastroLigacao.Focus()
                Exit Sub
            End If

            If txtObservacao.Text = "" Then
                MsgBox("Motivo da Alteração Obrigatória!")
                txtObservacao.Focus()
                Exit Sub
            End If

            ' An empty previous consumption is saved as 0 rather than rejected.
            If txtConsumoAnterior.Text = "" Then
                txtConsumoAnterior.Text = "0"
            End If

            With obj_Agua_AltConsumo
                ' Gravar runs first and AlterarCadLeitura second, for the same connection and
                ' period. For example, SelectedIndex 2 is passed as month 3. If either call
                ' throws, BotaoInicio is skipped, so the toolbar stays in edit mode and the catch
                ' shows the message.
                .Gravar(dtDataAlteracao.Value, txtAno.Text, cmbMes.SelectedIndex + 1, txtCadastroLigacao.Text, txtConsumoAnterior.Text, txtConsumo.Text, txtObservacao.Text)
                .AlterarCadLeitura(txtConsumo.Text, txtCadastroLigacao.Text, txtAno.Text, cmbMes.SelectedIndex + 1)
                CadSis.BotaoInicio(ToolBotoes, Frame)
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub
#End Region

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' Existing change records cannot be edited from this form; the button only reports an
        ' invalid option.
        MsgBox("Opção Inválida!")
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If txtID.Text <> "" Then
            Dim pergunta As Integer = MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo)
            ' 6 is MsgBoxResult.Yes. On No the record stays, but the toolbar still returns to
            ' start mode below.
            If pergunta = 6 Then
                obj_Agua_AltConsumo.DeletaRegistro(txtID.Text)
                obj_Agua_AltConsumo.Limpar()
            End If
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        obj_Agua_AltConsumo.Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        obj_Agua_AltConsumo.MoveUltimo()
    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        obj_Agua_AltConsumo.MovePrimeiro()
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        ' Next and previous are relative to the key in txtID, so they do nothing until a record is
        ' loaded; first and last need no current record.
        If txtID.Text <> "" Then
            obj_Agua_AltConsumo.MoveProximo(txtID.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If txtID.Text <> "" Then
            obj_Agua_AltConsumo.MoveAnterior(txtID.Text)
        End If
    End Sub

    Private Sub txtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAno.KeyPress
        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        ' A zero return from SoNumeros marks the key as rejected, and setting Handled keeps the
        ' character out of the box.
        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAno_TextChanged(sender As Object, e As EventArgs) Handles txtAno.TextChanged
        ' This passes the zero-based index because carrega adds 1 itself. Without a connection, a
        ' year and a month, only the previous consumption is cleared.
        If txtCadastroLigacao.Text <> "" And txtAno.Text <> "" And cmbMes.SelectedIndex <> -1 Then
            carrega(txtCadastroLigacao.Text, txtAno.Text, cmbMes.SelectedIndex)
        Else
            txtConsumoAnterior.Clear()
        End If
    End Sub

    Private Sub cmbMes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMes.SelectedIndexChanged
        ' Same rule as txtAno_TextChanged, so changing either period field reloads the same data.
        If txtCadastroLigacao.Text <> "" And txtAno.Text <> "" And cmbMes.SelectedIndex <> -1 Then
            carrega(txtCadastroLigacao.Text, txtAno.Text, cmbMes.SelectedIndex)
        Else
            txtConsumoAnterior.Clear()
        End If
    End Sub

    Private Sub txtCadastroLigacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadastroLigacao.KeyPress
        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCadastroLigacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCadastroLigacao.LostFocus
        If txtCadastroLigacao.Text <> "" Then
            ' An empty result is treated as the found case, and the combo is pointed at the
            ' connection. Any non-empty result is reported as an unregistered contributor, and the
            ' box is cleared for re-entry.
            Dim contribuinte As String = obj_Agua_AltConsumo.BuscaContribuinteLig(txtCadastroLigacao.Text)
            If contribuinte = "" Then
                ' Setting SelectedValue can raise cmbContribuinteLig_SelectedIndexChanged, which
                ' writes the selected value back into txtCadastroLigacao.
                cmbContribuinteLig.SelectedValue = txtCadastroLigacao.Text
            Else
                MsgBox("Contribuinte não Cadastrado para a ligação selecionada!")
                txtCadastroLigacao.Text = ""
                txtCadastroLigacao.Focus()
            End If
        End If
    End Sub

    Private Sub txtCadastroLigacao_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCadastroLigacao.TextChanged
        If txtCadastroLigacao.Text <> "" Then
            If txtAno.Text <> "" And cmbMes.SelectedIndex <> -1 Then
                ' The month is converted inline here rather than through carrega, so every path
                ' sends the same 1-based month.
                obj_Agua_AltConsumo.CarregaCadLigacaoConsumo(txtCadastroLigacao.Text, txtAno.Text, cmbMes.SelectedIndex + 1)
                txtMedia.Text = obj_Agua_AltConsumo.BuscaMediaConsumo(txtCadastroLigacao.Text, txtAno.Text, cmbMes.SelectedIndex + 1)
            End If
        Else
            txtConsumoAnterior.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Text from the boxes is converted implicitly to these numeric parameters. mes is zero-based:
    ''' mes 11 loads month 12. A zero year, a zero connection or a negative month loads nothing.
    ''' </summary>
    Public Sub carrega(ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer)
        If ano <> 0 And mes >= 0 And cadastro <> 0 Then
            obj_Agua_AltConsumo.CarregaCadLigacaoConsumo(cadastro, ano, mes + 1)
            ' BuscaMediaConsumo receives the connection as an Integer, so CInt rounds any
            ' fractional cadastro.
            txtMedia.Text = obj_Agua_AltConsumo.BuscaMediaConsumo(CInt(cadastro), ano, mes + 1)
        End If
    End Sub

    Private Sub cmbContribuinteLig_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbContribuinteLig.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Delete clears both the combo and the connection number. Clearing the text fires
            ' txtCadastroLigacao_TextChanged, which empties the previous consumption.
            cmbContribuinteLig.SelectedIndex = -1
            txtCadastroLigacao.Text = ""
        End If
    End Sub

    Private Sub cmbContribuinteLig_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbContribuinteLig.SelectedIndexChanged
        Try
            ' Any exception from copying the selected value is caught and discarded, so a
            ' selection change shows no error.
            txtCadastroLigacao.Text = cmbContribuinteLig.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtConsumo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConsumo.KeyPress
        Dim ascii As Short
        ascii = Asc(e.KeyChar)
        ascii = ValidaTextBox.SoNumeros(ascii)
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The change date follows the clock while the timer runs, so the date saved is the time of
        ' the latest tick, not when the form opened.
        dtDataAlteracao.Value = Now
    End Sub

#Region "Pesquisa do Grid"
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' The same button opens and closes the search panel. Opening drops the old grid columns
        ' and places the panel at left 0, top 28, under the toolbar.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 28
            PainelConsulta.Left = 0
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked chooses search by code instead of by description, and
        ' TxtParam_TextChanged keeps it matched to the typed text.
        obj_Agua_AltConsumo.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim reg_atual As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If reg_atual > -1 Then

                ' Column 0 holds the record key. Val gives 0 for text that does not start with a
                ' number.
                obj_Agua_AltConsumo.Carregar(Val(DtGrid.Rows.Item(reg_atual).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' After loading, the toolbar returns to start mode and the panel hides, the same as
        ' closing the search through BtPesquisar.
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' For example, 123 selects code search and text containing letters selects description
            ' search. An empty box leaves the current choice unchanged.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

#End Region

    Private Sub Label13_Click(sender As Object, e As EventArgs)

    End Sub
End Class
