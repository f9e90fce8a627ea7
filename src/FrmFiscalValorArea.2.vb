''' <summary>
''' A Windows Forms screen for maintaining records identified by a code and an exercise pair, each
''' with a description, an initial and a final measure, a unit, a quantity and a period. The form
''' never stores record data itself: loading, clearing, saving, deleting and record navigation all
''' go through the single objFiscalValorArea instance, to which the form passes text box values. The
''' Status field, set by the New and Alter buttons, decides at save time whether the duplicate-key
''' check runs. A search panel fills DtGrid, and a double-click on the grid loads the selected row.
''' Toolbar state is switched through BotaoInicio, BotaoNovoAlterar and BotaoPesquisa.
''' </summary>
Public Class FrmFiscalValorArea
    Protected objFiscalValorArea As New dbFiscalValorArea
    ''' <summary>
    ''' Holds "N" after New, "A" after Alter, and "" at start or after Cancel; only "N" makes
    ''' BtSalvar check for an existing key.
    ''' </summary>
    Private Status As String = ""

    Public Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim Seleciona As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Seleciona > -1 Then
                ' Cells(0) and Cells(1) are passed as the two key parts, so the grid columns built
                ' by AlimentaGrid must keep that order.
                objFiscalValorArea.Carregar(DtGrid.Rows(Seleciona).Cells(0).Value, DtGrid.Rows(Seleciona).Cells(1).Value)
            End If
        Catch ex As Exception
            ' Any exception becomes this generic message, and ex is not shown.
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        ' Code and exercise together form the key, so they are editable only for a new record;
        ' Alter locks them so that Gravar receives the key of the loaded record.
        txtCodigo.ReadOnly = False
        txtExercicio.ReadOnly = False
        objFiscalValorArea.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        txtExercicio.Focus()
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty code is treated as meaning that no record is loaded.
        If txtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            txtCodigo.ReadOnly = True
            txtExercicio.ReadOnly = True
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        ' The checks run in field order and stop at the first empty field, focusing it; for
        ' example, with exercise filled and code empty, only the code message appears. Only
        ' emptiness is tested, so a field holding just spaces passes.
        If txtExercicio.Text = "" Then
            MsgBox("Campo exercício obrigatório!", MsgBoxStyle.Critical)
            txtExercicio.Focus()
        ElseIf txtCodigo.Text = "" Then
            MsgBox("Campo código obrigatório!", MsgBoxStyle.Critical)
            txtCodigo.Focus()
        ElseIf txtDescricao.Text = "" Then
            MsgBox("Campo descrição obrigatório!", MsgBoxStyle.Critical)
            txtDescricao.Focus()
        ElseIf txtMedidaInicial.Text = "" Then
            MsgBox("Campo medida inicial obrigatório!", MsgBoxStyle.Critical)
            txtMedidaInicial.Focus()
        ElseIf txtMedidaFinal.Text = "" Then
            MsgBox("Campo medida final obrigatório!", MsgBoxStyle.Critical)
            txtMedidaFinal.Focus()
        ElseIf txtUnidade.Text = "" Then
            MsgBox("Campo unidade obrigatório!", MsgBoxStyle.Critical)
            txtUnidade.Focus()
        ElseIf txtQuantidade.Text = "" Then
            MsgBox("Campo quantidade obrigatório!", MsgBoxStyle.Critical)
            txtQuantidade.Focus()
        ElseIf txtPeriodo.Text = "" Then
            MsgBox("Campo período obrigatório!", MsgBoxStyle.Critical)
            txtPeriodo.Focus()
        Else
            Try
                With objFiscalValorArea
                    If Status = "N" Then
                        ' A count above zero means the code and exercise pair already exists, so
                        ' the save stops before Gravar. In alteration mode the key cannot change,
                        ' so this check is skipped.
                        If .VerificaChave(txtCodigo.Text, txtExercicio.Text) > 0 Then
                            MsgBox("Código ja Cadastrado para o exercício!")
                            txtCodigo.Focus()
                            Exit Sub
                        End If
                    End If
                    ' Every value is passed as text, including the numeric fields, so any
                    ' conversion is left to Gravar.
                    .Gravar(txtCodigo.Text, _
                            txtExercicio.Text, _
                            txtDescricao.Text, _
                            txtMedidaInicial.Text, _
                            txtMedidaFinal.Text, _
                            txtUnidade.Text, _
                            txtQuantidade.Text, _
                            txtPeriodo.Text)

                    MsgBox("Gravado com sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                    ' After a successful save the toolbar returns to its initial state and the
                    ' fields are cleared; Status keeps its last value until New, Alter or Cancel
                    ' sets it.
                    BotaoInicio(ToolBotoes, Frame)
                    objFiscalValorArea.Limpar()
                End With

            Catch ex As Exception
                ' A failure in VerificaChave or Gravar leaves the form in edit mode with the
                ' entered values, so the user can correct them and save again.
                MsgBox("Erro na Gravação!" + vbNewLine + ex.Message)
            End Try
        End If
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        ' The toolbar is reset after the prompt even when the user answers No.
        If txtCodigo.Text <> "" Then
            Dim Resp As Integer
            Resp = MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo)
            If Resp = MsgBoxResult.Yes Then
                objFiscalValorArea.DeletaRegistro(txtCodigo.Text, txtExercicio.Text)
                objFiscalValorArea.Limpar()
            End If
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objFiscalValorArea.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objFiscalValorArea.MovePrimeiro()
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click

        ' Next and previous navigation start from the current key. The argument order here is
        ' exercise then code, the reverse of Gravar and DeletaRegistro. And evaluates both sides,
        ' unlike AndAlso.
        If txtCodigo.Text <> "" And txtExercicio.Text <> "" Then
            objFiscalValorArea.moveproximo(txtExercicio.Text, txtCodigo.Text)
        End If
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click

        If txtCodigo.Text <> "" And txtExercicio.Text <> "" Then
            objFiscalValorArea.moveanterior(txtExercicio.Text, txtCodigo.Text)
        End If
    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objFiscalValorArea.MoveUltimo()
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        ' The button toggles the panel. The columns are cleared so that an earlier result is not
        ' shown until Button1 fills the grid again.
        If PainelConsulta.Visible = False Then

            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub FrmFiscalValorArea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form opens with cleared fields and the initial toolbar state.
        objFiscalValorArea.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' The panel closes and the toolbar resets even when no row was selected and Carregar loaded
    ''' nothing.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub txtMedidaInicial_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMedidaInicial.TextChanged
        ' Every change, including programmatic ones, goes through TextBoxMoeda; the same applies
        ' to the final measure and the quantity.
        TextBoxMoeda(txtMedidaInicial)
    End Sub

    Private Sub txtMedidaFinal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMedidaFinal.TextChanged
        TextBoxMoeda(txtMedidaFinal)
    End Sub
    Private Sub txtQuantidade_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQuantidade.TextChanged
        TextBoxMoeda(txtQuantidade)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' OptCodigo.Checked tells AlimentaGrid whether TxtParam is searched as a code; otherwise
        ' the description option applies.
        Call objFiscalValorArea.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub
    Private Sub txtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExercicio.KeyPress
        ' SoNumeros returns 0 for a key it rejects, and setting Handled then drops the character.
        ' The other KeyPress handlers below repeat this pattern.
        Dim tecla As Int16 = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If (tecla = 0) Then e.Handled = True
    End Sub
    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        Dim tecla As Int16 = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If (tecla = 0) Then e.Handled = True
    End Sub
    Private Sub txtMedidaInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMedidaInicial.KeyPress
        Dim tecla As Int16 = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If (tecla = 0) Then e.Handled = True
    End Sub
    Private Sub txtMedidaFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMedidaFinal.KeyPress
        Dim tecla As Int16 = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If (tecla = 0) Then e.Handled = True
    End Sub
    Private Sub txtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQuantidade.KeyPress
        Dim tecla As Int16 = Asc(e.KeyChar)
        tecla = ValidaTextBox.SoNumeros(tecla)
        If (tecla = 0) Then e.Handled = True
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Empty text leaves the option unchanged. For example, "123" selects code and "12a"
        ' selects description; IsNumeric also accepts values such as "-3", which select code as
        ' well.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub
End Class
