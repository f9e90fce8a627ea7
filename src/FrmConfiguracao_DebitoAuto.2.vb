''' <summary>
''' Windows Forms screen for keeping automatic-debit configuration records, with all data work
''' handed to objConfiguracao_DebitoAuto. The Status field carries the mode between events: BtNovo
''' sets "N", BtAlterar sets "A" and BtCancela clears it, and BtSalvar reads it to decide whether to
''' check for a duplicate key. The toolbar is switched between idle, edit and search states by
''' BotaoInicio, BotaoNovoAlterar and BotaoPesquisa. A search panel fills DtGrid, and a double-click
''' loads the selected row back into the form.
''' </summary>
Public Class FrmConfiguracao_DebitoAuto

    'Implementa a Interface da Classe
    Protected objConfiguracao_DebitoAuto As New dbConfiguracao_DebitoAuto
    ''' <summary>
    ''' Empty until BtNovo or BtAlterar runs; only the value "N" changes how BtSalvar behaves.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objConfiguracao_DebitoAuto.limpar()
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        TxtCodigo_Convenio.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Try

            ' Checks run in this order and the first failure shows its message and returns without
            ' saving. The bank code must be exactly three characters, so "1" fails and "001"
            ' passes.
            If Len(TxtCodigo_Banco.Text) <> 3 Then
                MsgBox("Código do Banco Inválido!")
                Return
            End If
            ' The layout version must be exactly two characters, such as "05"; a single "5" is
            ' rejected.
            If Len(TxtVersao_Layout.Text) <> 2 Then
                MsgBox("Versão do Layout Inválida!")
                Return
            End If
            If TxtNome_Empresa.Text = "" Then
                MsgBox("Nome da Empresa Obrigatório!")
                Return
            End If
            If TxtCodigo_Convenio.Text = "" Then
                MsgBox("Código do Convênio Obrigatório!")
                Return
            End If
            If CmbNome_Banco.Text = "" Then
                MsgBox("Favor Selecionar um banco!")
                Return
            End If


            With objConfiguracao_DebitoAuto
                ' Only new records are checked for a clash; a VerificaChave result above zero
                ' means the agreement code is already stored.
                If Status = "N" Then
                    If .VerificaChave(TxtCodigo_Convenio.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Return
                    End If
                End If

                ' The six text values are passed in this order: agreement code, company name, bank
                ' code, bank name, sequence number and layout version.
                .Gravar(TxtCodigo_Convenio.Text,
                       TxtNome_Empresa.Text,
                       TxtCodigo_Banco.Text,
                       CmbNome_Banco.Text,
                       TxtSequencial.Text,
                       TxtVersao_Layout.Text)


            End With
            ' The toolbar returns to its idle state only after Gravar succeeds. Validation
            ' failures return earlier and leave the form in edit mode.
            BotaoInicio(Me.ToolBotoes, Me.Frame)
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        ' A loaded record is recognised only by a non-empty agreement code.
        If TxtCodigo_Convenio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Return
        End If
        Status = "A"
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
    End Sub
    Sub Carregar()
        Try
            Dim linha As Integer
            ' GetFirstRow returns -1 when no row is selected, and in that case nothing is loaded.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If linha > -1 Then
                ' The record key is read from the second grid column (index 1).
                objConfiguracao_DebitoAuto.Carregar(DtGrid.Rows(linha).Cells(1).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo_Convenio.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objConfiguracao_DebitoAuto.DeletaRegistro(TxtCodigo_Convenio.Text)
                objConfiguracao_DebitoAuto.limpar()
            End If
            ' The toolbar is reset even when the user answers No to the confirmation.
            BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If

    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objConfiguracao_DebitoAuto.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub
    ''' <summary>
    ''' Runs for BtPrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objConfiguracao_DebitoAuto.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objConfiguracao_DebitoAuto.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        ' Previous and next need the current code as their reference point, so an empty box makes
        ' these buttons do nothing.
        If TxtCodigo_Convenio.Text <> "" Then
            objConfiguracao_DebitoAuto.MoveAnterior(TxtCodigo_Convenio.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo_Convenio.Text <> "" Then
            objConfiguracao_DebitoAuto.MoveProximo(TxtCodigo_Convenio.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Opening the panel clears the grid's columns and places the panel at top 30, left 3.
            ' Pressing the button again closes the panel.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = False
        End If

    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The OptCodigo state tells AlimentaGrid whether TxtParam is searched as a code.
        objConfiguracao_DebitoAuto.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub
    Private Sub DtGrid_DoubleClick(sender As System.Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmConfiguracao_DebitoAuto_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        objConfiguracao_DebitoAuto.AlimentaBanco()
        objConfiguracao_DebitoAuto.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub
    ''' <summary>
    ''' SoNumeros returns 0 for a key it rejects, and setting Handled drops that character from the
    ''' box.
    ''' </summary>
    Private Sub TxtSequencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtSequencial.KeyPress
        Dim iKeyAscii As Short = Asc(e.KeyChar)
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVersao_Layout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtVersao_Layout.KeyPress
        Dim iKeyAscii As Short = Asc(e.KeyChar)
        iKeyAscii = ValidaTextBox.SoNumeros(iKeyAscii)
        If iKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbNome_Banco_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbNome_Banco.SelectedIndexChanged
        Try
            ' The selected bank's value becomes the bank code that BtSalvar checks for length. Any
            ' exception from this assignment is ignored and the box keeps its old text.
            TxtCodigo_Banco.Text = CmbNome_Banco.SelectedValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtParam_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtParam.TextChanged
        ' The search option follows the text: "123" selects OptCodigo and "abc" selects
        ' OptDescricao. Emptying the box leaves the choice unchanged.
        If TxtParam.Text <> "" Then
            If IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True

            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter runs the same search as Button1.
                Button1.PerformClick()
        End Select
    End Sub

End Class
