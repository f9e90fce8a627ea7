''' <summary>
''' Form for maintaining water sectors, where all data work goes through objSetor_Agua and toolbar
''' and frame enabling goes through CadSis. The Status field records the edit mode between the New
''' or Alter click and the later Save click. The search panel finds records by code or name.
''' Double-clicking a grid row loads the code from that row's first cell and returns the form to its
''' starting toolbar state.
''' </summary>
Public Class FrmSetor_Agua

    Inherits System.Windows.Forms.Form
    Protected objSetor_Agua As New dbSetor_Agua
    ''' <summary>
    ''' "N" is set by BtNovo, "A" by BtAlterar, and "" by BtCancela. Only "N" makes Save run the
    ''' duplicate-key check.
    ''' </summary>
    Dim Status As String = ""
    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        objSetor_Agua.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' The proposed code stays editable, and TxtCodigo_KeyPress limits what can be typed to
        ' digits.
        TxtCodigo.Text = objSetor_Agua.codigoautomatico
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try

            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", vbCritical)
                TxtCodigo.Focus()
                Exit Sub
            ElseIf TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", vbCritical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            With objSetor_Agua

                If Status = "N" Then
                    ' Edits in mode "A" skip this check, so an existing code can be saved again.
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, TxtObservacao.Text)
                MsgBox("Setor cadastrado com sucesso!", vbInformation)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objSetor_Agua.limpar()
            End With

        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            Dim LinAtual As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If LinAtual > -1 Then
                ' Val reads the leading number of the cell, so "12" gives 12 and a non-numeric
                ' cell gives 0.
                objSetor_Agua.Carregar(CInt(Val(DtGrid.Rows(LinAtual).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Contoso Sistemas")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                objSetor_Agua.DeletaRegistro(CInt(TxtCodigo.Text))
                objSetor_Agua.limpar()
            End If
            ' The toolbar is reset whether or not the deletion was confirmed.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objSetor_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This handler is wired to BtPrimeiro.Click, so the first-record button calls MovePrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objSetor_Agua.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' This handler is wired to BtUltimo.Click, so the last-record button calls MoveUltimo.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objSetor_Agua.MoveUltimo()
    End Sub

    ''' <summary>
    ''' This handler is wired to BtAnterior.Click. It steps relative to the current code, so it does
    ''' nothing while the code box is empty.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            objSetor_Agua.MoveAnterior(CInt(TxtCodigo.Text))
        End If
    End Sub

    ''' <summary>
    ''' This handler is wired to BtProximo.Click and also needs a current code as its anchor.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objSetor_Agua.MoveProximo(CInt(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns from the previous search are cleared each time the panel opens.
            DtGrid.Columns.Clear()
            ' At this position the panel sits over the edit frame, which starts at (4, 31).
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' CStr of the Boolean passes "True" when searching by code and "False" when searching by
        ' name.
        objSetor_Agua.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub DtGrid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick

    End Sub

    Private Sub TxtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim AsciiChar As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a rejected character, and setting Handled drops that keystroke.
        AsciiChar = ValidaTextBox.SoNumeros(AsciiChar)
        If AsciiChar = 0 Then e.Handled = True
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' The toolbar and panel are restored in the same way as the second click on BtPesquisar.
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmSetor_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objSetor_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtParam.TextChanged
        If TxtParam.Text <> "" Then
            ' The option follows the text, so "123" selects Código and "abc" selects Nome.
            ' Clearing the box keeps the last choice.
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                ' Pressing Enter runs the same query as the Consultar button.
                Button1.PerformClick()
        End Select
    End Sub
End Class
