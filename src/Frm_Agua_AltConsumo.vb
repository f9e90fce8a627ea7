''' <summary>
''' Form behind the consumption correction screen; every data read and write goes through
''' obj_Agua_AltConsumo, while BotaoInicio, BotaoNovoAlterar and BotaoPesquisa switch the toolbar
''' and Frame between idle, editing and search modes.
''' </summary>
Public Class Frm_Agua_AltConsumo
    ''' <summary>
    ''' One data object is shared by all handlers, so Limpar, the Move calls, Carregar and Gravar
    ''' all act on the same form fields and current record.
    ''' </summary>
    Protected obj_Agua_AltConsumo As New db_Agua_AltConsumo
    Dim Status As String = ""

    ''' <summary>
    ''' Only new corrections are supported, so this is the way into edit mode; Limpar runs before
    ''' the toolbar switch so the frame opens empty.
    ''' </summary>
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        obj_Agua_AltConsumo.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        txtCadastroLigacao.Focus()

    End Sub

    Private Sub FrmAguaOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The contributor combo is filled first so that later lookups by SelectedValue can find a
        ' match.
        obj_Agua_AltConsumo.AlimentaContribuinteLig()
        BotaoInicio(ToolBotoes, Frame)
        obj_Agua_AltConsumo.Limpar()
        dtDataAlteracao.Focus()
    End Sub

    ''' <summary>
    ''' The checks run in screen order and stop at the first gap, focusing that field; the reason
    ''' text is required just like the reference fields.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try

            If txtAno.Text = "" Then
                MsgBox("Informe o Ano!", MsgBoxStyle.Critical)
                txtAno.Focus()
                Exit Sub
            End If

            If cmbMes.SelectedIndex = -1 Then
                MsgBox("Informe o Mês!", MsgBoxStyle.Critical)
                cmbMes.Focus()
                Exit Sub
            End If

            If txtConsumo.Text = "" Then
                MsgBox("Informe o Consumo!", MsgBoxStyle.Critical)
                txtConsumo.Focus()
                Exit Sub
            End If

            If txtCadastroLigacao.Text = "" Then
                MsgBox("Informe o Cadastro de Ligação!", MsgBoxStyle.Critical)
                txtCadastroLigacao.Focus()
                Exit Sub
            End If

            If txtObservacao.Text = "" Then
                MsgBox("Motivo da Alteração Obrigatória!", MsgBoxStyle.OkOnly)
                txtObservacao.Focus()
                Exit Sub
            End If

            ' An empty previous consumption is stored as "0" rather than blank.
            If txtConsumoAnterior.Text = "" Then
                txtConsumoAnterior.Text = "0"
            End If

            ' The month goes in as SelectedIndex + 1, so Dezembro (index 11) is saved as 12; the
            ' correction is recorded first and the reading is then updated, and if Gravar throws,
            ' AlterarCadLeitura and BotaoInicio are skipped and the form stays in edit mode.
            With obj_Agua_AltConsumo
                .Gravar(dtDataAlteracao.Value, txtAno.Text, (cmbMes.SelectedIndex + 1), _
                txtCadastroLigacao.Text, txtConsumoAnterior.Text, txtConsumo.Text, txtObservacao.Text)
                .AlterarCadLeitura(txtConsumo.Text, txtCadastroLigacao.Text, _
                txtAno.Text, (cmbMes.SelectedIndex + 1))
            End With

            BotaoInicio(ToolBotoes, Frame)


        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saved corrections cannot be edited; a wrong one has to be deleted and entered again.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        MsgBox("Opção Inválida!")
    End Sub

    ''' <summary>
    ''' txtID holds the key of the shown correction, and an empty value blocks deletion; the toolbar
    ''' returns to idle whether or not the user confirms.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If Not txtID.Text = "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                obj_Agua_AltConsumo.DeletaRegistro(CInt(txtID.Text))
                obj_Agua_AltConsumo.Limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        obj_Agua_AltConsumo.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Runs on BtPrimeiro clicks and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        obj_Agua_AltConsumo.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Runs on BtUltimo clicks and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        obj_Agua_AltConsumo.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Runs on BtAnterior clicks; the step is relative to the ID in txtID, so nothing happens when
    ''' it is empty.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If Not txtID.Text = "" Then
            obj_Agua_AltConsumo.MoveAnterior(CInt(txtID.Text))
        End If

    End Sub

    ''' <summary>
    ''' Runs on BtProximo clicks and steps forward from the ID in txtID.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Not txtID.Text = "" Then
            obj_Agua_AltConsumo.MoveProximo(CInt(txtID.Text))
        End If
    End Sub

    Private Sub txtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAno.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A 0 from SoNumeros marks the key as rejected, and setting Handled keeps it out of the
        ' box.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Year, month and connection together select the reading, so the lookup runs only once all
    ''' three are set; otherwise the old previous consumption is cleared.
    ''' </summary>
    Private Sub txtAno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAno.TextChanged
        If Not txtCadastroLigacao.Text = "" And Not txtAno.Text = "" And Not cmbMes.SelectedIndex = -1 Then
            carrega(txtCadastroLigacao.Text, txtAno.Text, cmbMes.SelectedIndex)
        Else
            txtConsumoAnterior.Clear()
        End If
    End Sub

    Private Sub cmbMes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMes.SelectedIndexChanged
        If Not txtCadastroLigacao.Text = "" And Not txtAno.Text = "" And Not cmbMes.SelectedIndex = -1 Then
            carrega(txtCadastroLigacao.Text, txtAno.Text, cmbMes.SelectedIndex)
        Else
            txtConsumoAnterior.Clear()
        End If
    End Sub

    Private Sub txtCadastroLigacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadastroLigacao.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A non-empty result from BuscaContribuinteLig rejects the connection and clears the box; an
    ''' empty result selects the matching combo entry, which in turn writes the code back through
    ''' SelectedIndexChanged.
    ''' </summary>
    Private Sub txtCadastroLigacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCadastroLigacao.LostFocus

        'Verifica Se Cadastro de Ligação Existe

        If Not txtCadastroLigacao.Text = "" Then
            Dim obv_Ligacao As String = obj_Agua_AltConsumo.BuscaContribuinteLig(CInt(txtCadastroLigacao.Text))
            If obv_Ligacao = "" Then
                cmbContribuinteLig.SelectedValue = CLng(txtCadastroLigacao.Text)
            Else
                MsgBox("Contribuinte não Cadastrado para a ligação selecionada!")
                txtCadastroLigacao.Text = ""
                txtCadastroLigacao.Focus()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike carrega, this path passes the month number as text and does not check for zero
    ''' values.
    ''' </summary>
    Private Sub txtCadastroLigacao_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCadastroLigacao.TextChanged
        If txtCadastroLigacao.Text = "" Then
            txtConsumoAnterior.Clear()
            Return
        End If

        If Not txtAno.Text = "" And Not cmbMes.SelectedIndex = -1 Then
            obj_Agua_AltConsumo.CarregaCadLigacaoConsumo(txtCadastroLigacao.Text, _
            txtAno.Text, CStr(cmbMes.SelectedIndex + 1))

            txtMedia.Text = obj_Agua_AltConsumo.BuscaMediaConsumo(CInt(txtCadastroLigacao.Text), CInt(txtAno.Text), cmbMes.SelectedIndex + 1)

        End If
    End Sub

    ''' <summary>
    ''' mes is the zero-based combo index and is turned into a month number here, so index 2 (Março)
    ''' queries month 3; a zero year or connection skips the lookup.
    ''' </summary>
    Sub carrega(ByVal cadastro As Double, ByVal ano As Integer, ByVal mes As Integer)
        If ano <> 0 And mes >= 0 And cadastro <> 0 Then
            'Busca Cadast Ligação e Consumo
            obj_Agua_AltConsumo.CarregaCadLigacaoConsumo(CStr(cadastro), CStr(ano), CStr((mes + 1)))
            txtMedia.Text = obj_Agua_AltConsumo.BuscaMediaConsumo(CInt(cadastro), ano, mes + 1)
        End If

    End Sub

    ''' <summary>
    ''' Delete clears both the combo and the code, and the emptied code also clears the previous
    ''' consumption.
    ''' </summary>
    Private Sub cmbContribuinteLig_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbContribuinteLig.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.cmbContribuinteLig.SelectedIndex = -1
            Me.txtCadastroLigacao.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Any error from reading SelectedValue, such as during filling or with no selection, is
    ''' ignored and the text box is left as it was.
    ''' </summary>
    Private Sub cmbContribuinteLig_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbContribuinteLig.SelectedIndexChanged
        Try
            txtCadastroLigacao.Text = cmbContribuinteLig.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtConsumo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConsumo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The timer is enabled by the designer, so the read-only date keeps following the clock, and
    ''' Gravar stores the time of saving.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        dtDataAlteracao.Value = Now
    End Sub

    ''' <summary>
    ''' The toggle clears the grid columns so AlimentaGrid can rebuild them, and it places the panel
    ''' just under the toolbar.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 28
            PainelConsulta.Left = 0
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The search mode goes as the text "True" for Cadastro or "False" for Nome.
        obj_Agua_AltConsumo.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Sub Carregar()
        Try
            Dim linha As Integer
            ' GetFirstRow returns -1 when no row is selected, and the load is then skipped.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If linha > -1 Then
                obj_Agua_AltConsumo.Carregar(CInt(Val(DtGrid.Rows(linha).Cells(0).Value)))
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Zentharo Sistemas")
        End Try
    End Sub

    ''' <summary>
    ''' Loading the record, restoring the idle toolbar and hiding the panel makes a double click the
    ''' way to open a record found in the search.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' The search mode follows what is typed: "123" selects Cadastro and "abc" selects Nome, while
    ''' an empty box keeps the last choice.
    ''' </summary>
    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If Not TxtParam.Text = "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
End Class
