''' <summary>
''' Form for one reader record at a time. Its handlers pass codes and field values to
''' objLeiturista_Agua to load, save, delete and move between records. Each mode change hands
''' ToolBotoes and Frame to the shared helpers BotaoInicio, BotaoNovoAlterar or BotaoPesquisa.
''' </summary>
Public Class FrmLeiturista_Agua
    Protected objLeiturista_Agua As New dbLeiturista_Agua
    ''' <summary>
    ''' Edit mode: "N" after Novo, "A" after Alterar and "" after Cancela. Only "N" makes Salvar
    ''' check the code for duplicates.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objLeiturista_Agua.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' The proposed code comes from codigoautomatico, but the user can overwrite it, which is
        ' why Salvar checks it again.
        Me.TxtCodigo.Text = objLeiturista_Agua.codigoautomatico
        TxtCodigo.Focus()
    End Sub
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try
            ' Code and name are the only required fields, matching the asterisks on their labels.
            ' An empty one stops the save and puts focus on it.
            If Me.TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                Me.TxtCodigo.Focus()
                Exit Sub
            End If
            If Me.TxtNome.Text = "" Then
                MsgBox("Informe o nome!", MsgBoxStyle.Critical)
                Me.TxtNome.Focus()
                Exit Sub
            End If

            With Me.objLeiturista_Agua
                If Status = "N" Then
                    ' A count above zero means the code already exists, so the new record is
                    ' refused and the form stays in edit mode. In "A" mode this check is skipped
                    ' so a record can be saved under its own code.
                    If .VerificaChave(Me.TxtCodigo.Text) > 0 Then
                        MsgBox("Código do Setor ja Cadastrado!")
                        Exit Sub
                    End If
                End If
                ' City and state are passed by SelectedValue, not by their shown text. The street
                ' goes as typed text, since CmbRua is an editable combo.
                .Gravar(Me.TxtCodigo.Text, Me.TxtNome.Text, Me.TxtCpf.Text, Me.TxtRg.Text, Me.TxtCnpj.Text, Me.CmbRua.Text, Me.TxtNumero.Text, Me.TxtBairro.Text, Me.TxtComplemento.Text, Me.CmbCidade.SelectedValue, Me.CmbUf.SelectedValue, Me.TxtCep.Text, Me.TxtTel_Residencial.Text, Me.TxtTel_Comercial.Text, Me.TxtCelular.Text, Me.TxtNacionalidade.Text, Me.TxtEmail.Text)
                MsgBox("Leiturista gravado com sucesso!", MsgBoxStyle.Critical)
                ' The form returns to browse mode only when Gravar returns without throwing. An
                ' exception jumps to the catch and leaves edit mode on.
                BotaoInicio(ToolBotoes, Frame)
                objLeiturista_Agua.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty code means no record is loaded, so there is nothing to edit.
        If Me.TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub
    Sub Carregar()
        Dim Linha As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected. With full-row selection, clicking
            ' the third row gives 2.
            Linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Linha > -1 Then
                ' The first cell holds the code. Val turns it into a number and gives 0 for text
                ' that does not start with digits.
                objLeiturista_Agua.Carregar(Val(DtGrid.Rows(Linha).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If Me.TxtCodigo.Text <> "" Then
            Dim x As Integer
            x = MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo)
            ' Any answer other than Yes keeps the record, but the toolbar is reset either way.
            If x = MsgBoxResult.Yes Then
                objLeiturista_Agua.DeletaRegistro(Me.TxtCodigo.Text)
                objLeiturista_Agua.limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objLeiturista_Agua.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    ''' <summary>
    ''' This handler runs on the first-record button and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objLeiturista_Agua.MovePrimeiro()
    End Sub
    ''' <summary>
    ''' This handler runs on the last-record button and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objLeiturista_Agua.MoveUltimo()
    End Sub
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        ' The loaded code is the reference point for the move, so nothing happens when the code
        ' box is empty.
        If Me.TxtCodigo.Text = "" Then Exit Sub
        objLeiturista_Agua.MoveAnterior(Me.TxtCodigo.Text)
    End Sub
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Me.TxtCodigo.Text = "" Then Exit Sub
        objLeiturista_Agua.MoveProximo(Me.TxtCodigo.Text)
    End Sub
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Old columns are cleared so each search builds the grid afresh. The panel is moved up
            ' from its designed position so that it covers Frame.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30 : PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            ' A second click hides the panel and returns to browse mode.
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The last argument tells AlimentaGrid to search by code when True and by name otherwise.
        objLeiturista_Agua.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub
    Private Sub DtGrid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick
    End Sub
    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim ret As Short
        ret = Asc(e.KeyChar)
        ' A zero result from SoNumeros sets Handled, so the key's character is not entered. CPF,
        ' CNPJ and the phone boxes use the same pattern.
        ret = SoNumeros(ret)
        If ret = 0 Then e.Handled = True
    End Sub
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub
    ''' <summary>
    ''' The city list is refilled whenever the state changes. Any exception is discarded so the
    ''' selection change is never interrupted.
    ''' </summary>
    Private Sub CmbUf_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbUf.SelectedIndexChanged
        Try

            objLeiturista_Agua.AlimentaCidade(CmbUf.SelectedValue)
        Catch
        End Try
    End Sub
    Private Sub CmbRua_TextChanged(sender As Object, e As EventArgs) Handles CmbRua.TextChanged
        ' This runs on every keystroke and also whenever code sets the street text.
        objLeiturista_Agua.FiltraCmbRua(CmbRua.Text)
    End Sub
    Private Sub TxtCodigo_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigo.TextChanged

    End Sub
    Private Sub TxtCpf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCpf.KeyPress
        Dim ret As Short
        ret = Asc(e.KeyChar)
        ret = SoNumeros(ret)
        If ret = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCpf_TextChanged(sender As Object, e As EventArgs) Handles TxtCpf.TextChanged

    End Sub
    Private Sub TxtCnpj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCnpj.KeyPress
        Dim ret As Short
        ret = Asc(e.KeyChar)
        ret = SoNumeros(ret)
        If ret = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Order on load: clear, fill the state and street lists, then enter browse mode.
    ''' </summary>
    Private Sub FrmLeiturista_Agua_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objLeiturista_Agua.limpar()
        objLeiturista_Agua.AlimentaUF()
        objLeiturista_Agua.AlimentaLogradouro()
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    Private Sub TxtTel_Residencial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Residencial.KeyPress
        Dim ret As Short
        ret = Asc(e.KeyChar)
        ret = SoNumeros(ret)
        If ret = 0 Then e.Handled = True
    End Sub
    Private Sub TxtTel_Comercial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTel_Comercial.KeyPress
        Dim ret As Short
        ret = Asc(e.KeyChar)
        ret = SoNumeros(ret)
        If ret = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCelular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCelular.KeyPress
        Dim ret As Short
        ret = Asc(e.KeyChar)
        ret = SoNumeros(ret)
        If ret = 0 Then e.Handled = True
    End Sub
    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' The search mode follows the text: "123" selects Código, while "Ana" selects Nome. Empty
        ' text leaves the current choice.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub
    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case 13 ' Enter
                ' Enter runs the same search as the Consultar button.
                Me.Button1.PerformClick()
        End Select
    End Sub
End Class
