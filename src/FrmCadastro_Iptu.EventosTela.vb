Imports System.Drawing.Printing
Imports Arrecadacao.TelaDePrevia
Imports Arrecadacao.Utils
Imports Arrecadacao.XmlParser
Imports Arrecadacao.Integracao_Sinter
Imports System.Data.SqlClient

Partial Public Class FrmCadastro_Iptu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the property register's screen events: browsing, deleting a record, copying a record
    ''' into another fiscal year, keeping code boxes and combo boxes in step, and filtering
    ''' keystrokes in numeric boxes. Almost every action goes to objCadastro_Iptu with the fiscal
    ''' year in TxtExercicio and the record number in TxtCadastro, so these two boxes act as the
    ''' shared key of the current record. After a load, a delete or a grid pick, CadSis.BotaoInicio
    ''' resets the toolbar, and then the points grid, Frame2, btDuplicar and btObservacoes are set
    ''' from TxtCadastro.ReadOnly and BtNovo.Enabled, so that block must run after BotaoInicio.
    ''' Numeric boxes pair a KeyPress filter through ValidaTextBox.SoNumeros with a TextChanged call
    ''' to TextBoxMoeda. Construction points are kept as a running total in TxtPontos, which changes
    ''' as sub-point checkboxes are ticked or cleared.
    ''' </summary>
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        'Registro para Exclusao


        If CadSis.WkControlaFormulario = "S" Then
            ' When form control is switched on (WkControlaFormulario is "S"), a zero result for
            ' the current user, this form's name and the "excluir" action blocks the delete. When
            ' control is off, no permission check is made.
            If CadSis.VerificaFormularioAcao(CadSis.WkCodUsuario, Me.Name, "excluir") = 0 Then
                MsgBox("Permissão negada para este usuário!")
                Exit Sub
            End If
        End If

        ' An empty TxtCadastro means no record is loaded, so nothing is deleted and the user is
        ' told that no record was found.
        If TxtCadastro.Text <> "" Then
            ' The financial check runs only after the user confirms. Any positive count from
            ' Global_Verifica_Exclusao for system code 2 and this record stops the delete before
            ' any write, so a record with financial entries keeps all its data.
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = vbYes Then
                'INICIO DA MOVIMENTACAO DO FINANCEIRO
                If CadSis.Global_Verifica_Exclusao(2, TxtCadastro.Text) > 0 Then
                    MsgBox("Cadastro não pode ser excluido, consta registro no financeiro!")
                    Exit Sub
                End If

                ' The change-log row is written first, while the record still exists. The record,
                ' its construction points and its links are deleted after it.
                objCadastro_Iptu.GravarTabelaAlteracao(TxtExercicio.Text, TxtCadastro.Text)

                'FIM DA MOVIMENTACAO DO FINANCEIRO
                objCadastro_Iptu.DeletaRegistro(TxtExercicio.Text, TxtCadastro.Text)
                objCadastro_Iptu.DeletaPontosIptu(TxtExercicio.Text, TxtCadastro.Text)
                objCadastro_Iptu.DeletaRegistroVinculos(TxtCadastro.Text)
                ' There is no Try here, so if any delete throws, the handler stops and the screen
                ' is not cleared.
                objCadastro_Iptu.limpar("")
            End If
            ' The toolbar reset and the button block run whether the user answered Yes or No, so
            ' cancelling also returns the buttons to their starting state.
            CadSis.BotaoInicio(ToolBotoes, Frame)
            btObservacoes.Enabled = True
            ' A read-only TxtCadastro means browse state, so the construction-points grid and
            ' Frame2 are locked. Otherwise they are unlocked for editing.
            If TxtCadastro.ReadOnly = True Then
                DtGridSubPontos.Enabled = False
                Frame2.Enabled = False
            Else
                DtGridSubPontos.Enabled = True
                Frame2.Enabled = True
            End If
            ' Duplicating and notes follow BtNovo. When BotaoInicio leaves New disabled, both are
            ' disabled, which overrides the unconditional enabling of btObservacoes just above.
            If BtNovo.Enabled = False Then
                btDuplicar.Enabled = False
                btObservacoes.Enabled = False
            Else
                btDuplicar.Enabled = True
                btObservacoes.Enabled = True
            End If
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objCadastro_Iptu.MoveUltimo(TxtExercicio.Text)
    End Sub
    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        ' Next and previous step from the loaded record, so with no record loaded the click does
        ' nothing. First and last need only the fiscal year.
        If TxtCadastro.Text <> "" Then
            objCadastro_Iptu.moveproximo(TxtExercicio.Text, TxtCadastro.Text)
        End If
    End Sub
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCadastro.Text <> "" Then
            objCadastro_Iptu.moveanterior(TxtExercicio.Text, TxtCadastro.Text)
        End If
    End Sub
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objCadastro_Iptu.MovePrimeiro(TxtExercicio.Text)
    End Sub
    Private Sub FrmCadastro_Iptu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CadSis.conn_temp.Close()
    End Sub
    Private Sub FrmCadastro_Iptu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' F1 opens FrmCadastros as a modal dialog only when New is enabled and a taxpayer code
            ' is present. TxtSistema gets "2", the same system code given to the financial check
            ' before a delete.
            If BtNovo.Enabled And TxtContribuinte.Text <> "" Then
                FrmCadastros.TxtContribuinte.Text = TxtContribuinte.Text
                ' The name box gets the code and the name joined by a hyphen. For example, code 15
                ' with combo text ABC shows "15-ABC".
                FrmCadastros.TxtNomeContribuinte.Text = TxtContribuinte.Text & "-" & CmbContribuinte.Text
                FrmCadastros.TxtSistema.Text = "2"
                FrmCadastros.TxtCadastro.Text = TxtCadastro.Text
                FrmCadastros.ShowDialog()
            End If
        End If
    End Sub
    Private Sub FrmCadastro_Iptu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' All lookup lists are filled before limpar or Carregar run. The sector, construction-type
        ' and conservation-state lists take the fiscal year, so TxtExercicio must already hold it
        ' when the form loads.
        objCadastro_Iptu.AberturaSinter()
        objCadastro_Iptu.AlimentaContribuinte()
        objCadastro_Iptu.AlimentaLogradouro()
        objCadastro_Iptu.AlimentaUF()
        objCadastro_Iptu.AlimentaUFentrega()
        objCadastro_Iptu.AlimentaIsencao()
        objCadastro_Iptu.AlimentaSetorIptu(TxtExercicio.Text)
        objCadastro_Iptu.AlimentaTipo_Imovel()
        objCadastro_Iptu.AlimentaTipo_Construcao(TxtExercicio.Text)
        objCadastro_Iptu.AlimentaEstadoConservacao(TxtExercicio.Text)
        objCadastro_Iptu.AlimentaSocio()
        ' txtconsulta acts as a flag set before opening. When it is empty, the form opens blank.
        ' Otherwise the record already placed in TxtExercicio and TxtCadastro is loaded at the
        ' end, and the flag is cleared so it is used only once.
        If txtconsulta.Text = "" Then objCadastro_Iptu.limpar("")

        'Criando tabela temporária para pontos da construção
        objCadastro_Iptu.CriarTempPontos()

        CadSis.BotaoInicio(ToolBotoes, Frame)
        btObservacoes.Enabled = True
        If TxtCadastro.ReadOnly = True Then
            DtGridSubPontos.Enabled = False
            Frame2.Enabled = False
        Else
            DtGridSubPontos.Enabled = True
            Frame2.Enabled = True
        End If
        If BtNovo.Enabled = False Then
            btDuplicar.Enabled = False
            btObservacoes.Enabled = False
        Else
            btDuplicar.Enabled = True
            btObservacoes.Enabled = True
        End If
        ' The record is loaded last, after the temporary points table exists and the buttons have
        ' been reset.
        If txtconsulta.Text <> "" Then
            objCadastro_Iptu.Carregar(TxtExercicio.Text, TxtCadastro.Text)
            txtconsulta.Text = ""
        End If

    End Sub
    Private Sub CmbContribuinte_GotFocus(sender As Object, e As EventArgs) Handles CmbContribuinte.GotFocus
        ' The taxpayer list is reloaded on focus only when FrmContribuinte.salvo is True. The next
        ' taxpayer selection sets the flag back to False.
        If FrmContribuinte.salvo = True Then
            objCadastro_Iptu.AlimentaContribuinte()
        End If
    End Sub
    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' A failure to read or convert SelectedValue is ignored, which leaves TxtContribuinte
        ' unchanged.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
            FrmContribuinte.salvo = False
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            ' Choosing a street copies its code and reloads the section and face lists for the
            ' current fiscal year, plus the street's neighbourhood. If the code is set to empty,
            ' TxtCod_Logradouro_TextChanged clears section and face instead.
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
            If TxtCod_Logradouro.Text <> "" Then
                objCadastro_Iptu.CarregaSecao(TxtExercicio.Text, TxtCod_Logradouro.Text)
                objCadastro_Iptu.CarregaFace(TxtExercicio.Text, TxtCod_Logradouro.Text)
                objCadastro_Iptu.BuscaLogradouroBairro(TxtCod_Logradouro.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try
            ' Each state change reloads the city list for that state. Errors are ignored, so the
            ' old city list stays.
            objCadastro_Iptu.AlimentaCidade(CmbUf.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CmbUfEntrega_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbUfEntrega.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' The Delete key sets the selection index to -1, which is how an optional combo is
            ' left blank. The handlers for exemption, construction type, conservation state and
            ' delivery city work the same way.
            CmbUfEntrega.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbUfEntrega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUfEntrega.SelectedIndexChanged
        Try
            objCadastro_Iptu.AlimentaCidadeEntrega(CmbUfEntrega.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TxtCod_Logradouro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a rejected key. Marking the event handled drops that character,
        ' so only keys it accepts reach the box. The numeric boxes below repeat this filter.
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCod_Logradouro_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.LostFocus
        If TxtCod_Logradouro.Text <> "" Then
            ' Leaving the box with a code selects the matching street. The street's neighbourhood
            ' is looked up again here directly.
            CmbLogradouro.SelectedValue = CInt(Val(TxtCod_Logradouro.Text))
            If TxtCod_Logradouro.Text <> "" Then
                objCadastro_Iptu.BuscaLogradouroBairro(TxtCod_Logradouro.Text)
            End If

        End If
    End Sub
    Private Sub TxtCod_Logradouro_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.TextChanged
        If TxtCod_Logradouro.Text = "" Then
            ' Erasing the code also clears the section and face lists through LimpaSecaoFace.
            CmbLogradouro.SelectedValue = -1
            objCadastro_Iptu.LimpaSecaoFace()
        End If
    End Sub
    Private Sub TxtContribuinte_LostFocus(sender As Object, e As EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            ' Leaving the box with a taxpayer code selects the matching taxpayer in the combo.
            CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
        End If
    End Sub
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    Private Sub CmbCodigo_Isencao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_Isencao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Isencao.SelectedIndex = -1
        End If
    End Sub
    Private Sub TxtData_Construcao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtData_Construcao.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' KeyPress runs before the typed character is inserted, so at lengths 2 and 5 a slash is
        ' appended first, and the caret moves to the end. For example, with "01" in the box,
        ' typing 0 gives "01/0", and at "01/05" the next digit gives "01/05/2". Backspace (8)
        ' skips this step.
        If (Len(TxtData_Construcao.Text) = 2 Or Len(TxtData_Construcao.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtData_Construcao.Text = TxtData_Construcao.Text & "/"
            TxtData_Construcao.SelectionStart = Len(TxtData_Construcao.Text) + 1
        End If
    End Sub
    Private Sub TxtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtData_Construcao_LostFocus(sender As Object, e As EventArgs) Handles TxtData_Construcao.LostFocus
        If TxtData_Construcao.Text <> "" Then
            ' IsDate checks the finished text under the current culture. An invalid date is erased
            ' and focus goes back, so the user must correct it before moving on.
            If Not (IsDate(TxtData_Construcao.Text)) Then
                MsgBox("Data Inválida!")
                TxtData_Construcao.Text = ""
                TxtData_Construcao.Focus()
            End If
        End If

    End Sub
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs)
        ' Picking a row in the search grid loads it through the form's own Carregar. The same
        ' toolbar and button rules used after load and delete are then applied again, and
        ' PainelConsulta is hidden.
        Me.Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        btObservacoes.Enabled = True
        If TxtCadastro.ReadOnly = True Then
            DtGridSubPontos.Enabled = False
            Frame2.Enabled = False
        Else
            DtGridSubPontos.Enabled = True
            Frame2.Enabled = True
        End If
        If BtNovo.Enabled = False Then
            btDuplicar.Enabled = False
            btObservacoes.Enabled = False
        Else
            btDuplicar.Enabled = True
            btObservacoes.Enabled = True
        End If
        PainelConsulta.Visible = False
    End Sub
    Private Sub TxtDesconto_ValorVenal_TextChanged(sender As Object, e As EventArgs) Handles TxtDesconto_ValorVenal.TextChanged
        ' Every text change runs TextBoxMoeda on that box. The unqualified calls and the
        ' Utils-qualified calls reach the same Utils method imported at the top.
        TextBoxMoeda(TxtDesconto_ValorVenal)
    End Sub
    Private Sub TxtDesconto_Iptu_TextChanged(sender As Object, e As EventArgs) Handles TxtDesconto_Iptu.TextChanged
        TextBoxMoeda(TxtDesconto_Iptu)
    End Sub
    Private Sub TxtDesconto_Tsu_TextChanged(sender As Object, e As EventArgs) Handles TxtDesconto_Tsu.TextChanged
        TextBoxMoeda(TxtDesconto_Tsu)
    End Sub
    Private Sub TxtTerreno_TextChanged(sender As Object, e As EventArgs) Handles TxtTerreno.TextChanged
        TextBoxMoeda(TxtTerreno)
    End Sub
    Private Sub TxtFracao_Terreno_TextChanged(sender As Object, e As EventArgs) Handles TxtFracao_Terreno.TextChanged
        Utils.TextBoxMoeda(TxtFracao_Terreno)
    End Sub
    Private Sub TxtEdificacao_TextChanged(sender As Object, e As EventArgs) Handles TxtEdificacao.TextChanged
        Utils.TextBoxMoeda(TxtEdificacao)
    End Sub
    Private Sub TxtEdificacao_Unidade_TextChanged(sender As Object, e As EventArgs) Handles TxtEdificacao_Unidade.TextChanged
        Utils.TextBoxMoeda(TxtEdificacao_Unidade)
    End Sub
    Private Sub TxtTestada_Imovel_TextChanged(sender As Object, e As EventArgs) Handles TxtTestada_Imovel.TextChanged
        Utils.TextBoxMoeda(TxtTestada_Imovel)
    End Sub
    Private Sub TxtTestada_Taxa_TextChanged(sender As Object, e As EventArgs) Handles TxtTestada_Taxa.TextChanged
        Utils.TextBoxMoeda(TxtTestada_Taxa)
    End Sub
    Private Sub TxtTopografia_TextChanged(sender As Object, e As EventArgs) Handles TxtTopografia.TextChanged
        Utils.TextBoxMoeda(TxtTopografia)
    End Sub
    Private Sub TxtPedologia_TextChanged(sender As Object, e As EventArgs) Handles TxtPedologia.TextChanged
        Utils.TextBoxMoeda(TxtPedologia)
    End Sub
    Private Sub TxtFrente_TextChanged(sender As Object, e As EventArgs) Handles TxtFrente.TextChanged
        TextBoxMoeda(TxtFrente)
    End Sub
    Private Sub CmbCodigo_TipodeConstrucao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_TipodeConstrucao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_TipodeConstrucao.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbCodigo_EstadoConservacao_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCodigo_EstadoConservacao.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_EstadoConservacao.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbCidadeEntrega_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbCidadeEntrega.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCidadeEntrega.SelectedIndex = -1
        End If
    End Sub
    Private Sub TxtUnidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtUnidade.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ListaPontos_SelectedValueChanged(sender As Object, e As EventArgs) Handles ListaPontos.SelectedValueChanged
        ' VerificarSubPontos runs before the sub-point list is refilled for the newly chosen point
        ' type. The selected item must be a MeuItemData, or the cast throws. Its Valor is passed
        ' together with the construction-type combo value.
        objCadastro_Iptu.VerificarSubPontos()
        Dim Tipo_Construcao As Integer = CType(ListaPontos.SelectedItem, dbCadastro_Iptu.MeuItemData).Valor
        objCadastro_Iptu.AlimentaListaSubPontos(Tipo_Construcao, CmbCodigo_TipodeConstrucao.SelectedValue)
    End Sub

    Private Sub DtGridSubPontos_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DtGridSubPontos.CellBeginEdit

    End Sub
    Private Sub DtGridSubPontos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DtGridSubPontos.CellValueChanged
        Dim Mostra_pontos_tipo As Integer
        Mostra_pontos_tipo = objCadastro_Iptu.verifica_tipoconstru_sub_ponto
        Dim Cstatus As DataGridViewCheckBoxCell
        Dim status As String
        ' Only the Check column counts. Column 1 of the row holds the points to add or remove, and
        ' columns 2 and 3 are passed to InserirPontos and DeletaPontos to name the sub-point.
        If DtGridSubPontos.Columns(e.ColumnIndex).Name = "Check" Then
            Cstatus = DtGridSubPontos.Rows(e.RowIndex).Cells("Check")

            ' status is the checkbox value as text. A Nothing value is not equal to "True", so it
            ' takes the delete path.
            status = Cstatus.Value
            Dim tot_pontos As Integer
            'pega valor de quantidade de pontos
            tot_pontos = TxtPontos.Text

            ' TxtPontos must hold a whole number. For example, a total of 10 and a row worth 3
            ' becomes 13 when ticked and goes back to 10 when cleared.
            If status = "True" Then
                objCadastro_Iptu.InserirPontos(DtGridSubPontos.Rows(e.RowIndex).Cells(2).Value, DtGridSubPontos.Rows(e.RowIndex).Cells(3).Value)
                tot_pontos = tot_pontos + DtGridSubPontos.Rows(e.RowIndex).Cells(1).Value

            Else
                objCadastro_Iptu.DeletaPontos(DtGridSubPontos.Rows(e.RowIndex).Cells(2).Value, DtGridSubPontos.Rows(e.RowIndex).Cells(3).Value)
                tot_pontos = tot_pontos - DtGridSubPontos.Rows(e.RowIndex).Cells(1).Value
            End If

            ' The new total is written back as text, so the next change starts from it.
            TxtPontos.Text = tot_pontos
            DtGridSubPontos.Invalidate()
        End If
    End Sub

    Private Sub DtGridSubPontos_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DtGridSubPontos.CurrentCellDirtyStateChanged
        If DtGridSubPontos.IsCurrentCellDirty Then
            ' Committing while the cell is dirty makes a checkbox click raise CellValueChanged at
            ' once, instead of when the cell loses focus. This way the total and the points table
            ' change on each click.
            DtGridSubPontos.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub


    Private Sub ListaPontos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListaPontos.SelectedIndexChanged

    End Sub

    Private Sub DtGridSubPontos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGridSubPontos.CellContentClick

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        If CmbSocio.Text <> "" Then
            ' When VerificaContribuinte returns "Erro", the chosen co-owner is reported as a
            ' duplicate and is not added. An empty combo text adds nothing.
            If objCadastro_Iptu.VerificaContribuinte(CmbSocio.SelectedValue) = "Erro" Then
                MsgBox("Contribuinte Duplicado!")
                Exit Sub
            End If
            objCadastro_Iptu.AdicionaSocios(CmbSocio.SelectedValue, CmbSocio.Text)
        End If
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        If GridItens.Rows.Count > 0 Then
            ' This removes the grid's current row. With no rows, the click does nothing.
            GridItens.Rows.Remove(GridItens.CurrentRow)
        End If
    End Sub

    Private Sub btDuplicar_Click(sender As Object, e As EventArgs) Handles btDuplicar.Click
        Dim novo_cadastro As String = ""
        Dim NewCadastro As String = ""
        Dim ExercicioDestino As String = ""
        If TxtCadastro.Text <> "" Then

            ' The default button is No, so pressing Enter cancels the copy.
            If MsgBox("Deseja Duplicar o Cadastro Selecionado?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ExercicioDestino = InputBox("Cadastrar Imóvel no Exercicio de: ", "", "")

                ' An empty answer, which is also what a cancelled InputBox returns, keeps the
                ' current fiscal year as the destination.
                If ExercicioDestino = "" Then
                    ExercicioDestino = TxtExercicio.Text
                End If

                ' A non-numeric destination year stops the copy before anything is written.
                If Not IsNumeric(ExercicioDestino) Then
                    MsgBox("Exercício Inválido!")
                    Exit Sub
                End If

                ' Here an empty or cancelled answer is not numeric, so it cancels the whole copy.
                ' The value 0 asks for the next free record number.
                NewCadastro = InputBox("Digite o número do novo cadastro ou 0 (zero) para o próximo cadastro livre: ", "", "")


                If Not IsNumeric(NewCadastro) Then
                    MsgBox("Operação Cancelada!")
                    Exit Sub
                Else
                    ' DuplicarImovel copies the current year and record into the destination year
                    ' under NewCadastro. It returns the new record number or "Erro". For example,
                    ' a blank year and 0 copy the record within the same year under the next free
                    ' number, and that copy is then loaded.
                    novo_cadastro = objCadastro_Iptu.DuplicarImovel(TxtExercicio.Text, ExercicioDestino, TxtCadastro.Text, NewCadastro, 0, "")
                    If novo_cadastro = "Erro" Then
                        MsgBox("Erro na duplicação do Cadastro!")
                    Else
                        MsgBox("Cadastro Duplicado com Sucesso!")
                        ' The copy is loaded with the destination year, so the screen shows the
                        ' new record rather than the source.
                        objCadastro_Iptu.Carregar(ExercicioDestino, novo_cadastro)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TxtVlrVenalPredial_TextChanged(sender As Object, e As EventArgs) Handles TxtVlrVenalPredial.TextChanged
        Utils.TextBoxMoeda(TxtVlrVenalPredial)
    End Sub

    Private Sub TxtVlrVenalTerritorial_TextChanged(sender As Object, e As EventArgs) Handles TxtVlrVenalTerritorial.TextChanged
        Utils.TextBoxMoeda(TxtVlrVenalTerritorial)
    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        ' The taxpayer code uses the same digit filter, so its text can be matched against
        ' CmbContribuinte values when the box loses focus.
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Each box formatted by TextBoxMoeda above also gets this key filter, so typed input that
    ''' reaches TextBoxMoeda comes from keys SoNumeros accepts.
    ''' </summary>
    Private Sub TxtDesconto_ValorVenal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesconto_ValorVenal.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtDesconto_Iptu_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesconto_Iptu.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtDesconto_Tsu_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesconto_Tsu.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtTerreno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTerreno.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtFracao_Terreno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtFracao_Terreno.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtEdificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtEdificacao.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtEdificacao_Unidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtEdificacao_Unidade.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtTestada_Imovel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTestada_Imovel.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtTestada_Taxa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTestada_Taxa.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtTopografia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTopografia.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' This is the last of the repeated filters. A new numeric box needs its own KeyPress and
    ''' TextChanged pair like these.
    ''' </summary>
    Private Sub TxtPedologia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPedologia.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        keyascii = ValidaTextBox.SoNumeros(keyascii)
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

End Class
