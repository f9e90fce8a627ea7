' Maintains standard messages (a code plus a description) on a form whose data work is done by a
' dbMensagens object. Status records the mode: "N" after BtNovo, "A" after BtAlterar, and empty
' after cancelling. BtSalvar reads it to decide whether to check for a duplicate key. Toolbar and
' frame state switch between BotaoInicio, BotaoNovoAlterar and BotaoPesquisa. A search panel fills
' DtGrid, and double-clicking a row loads that record by its first-column code.
Imports MySql.Data.MySqlClient
Public Class FrmMensagens
    Protected objMensagens As New dbMensagens
    ''' <summary>
    ''' Only the value "N" changes behaviour, because BtSalvar runs the duplicate-key check just for
    ''' new records.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objMensagens.limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' The code box is prefilled from codigoautomatico before the user can edit it.
        TxtCodigo.Text = objMensagens.codigoautomatico()
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            With objMensagens
                ' In alteration mode the check is skipped, so an existing code can be written
                ' again through Gravar.
                If Status = "N" Then
                    If .VerificaChave(TxtCodigo.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' Only an exactly empty description is rejected; text of spaces only passes on to
                ' Gravar.
                If TxtDescricao.Text = "" Then
                    MsgBox("Informe a descrição da Mensagem!", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                .Gravar(TxtCodigo.Text, TxtDescricao.Text)
                MsgBox("Mensagem Padrão salva com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objMensagens.limpar()
                TxtCodigo.Focus()
            End With
        Catch ex As Exception
            ' Any exception from VerificaChave or Gravar lands here, so BotaoInicio is skipped and
            ' the form stays in edit mode.
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub
    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing is loaded in that case.
            Dim i As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If i > -1 Then
                ' Val turns the first cell into a number; non-numeric text gives 0.
                objMensagens.Carregar(Val(DtGrid.Rows(i).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Exemplo Sistemas")
        End Try
    End Sub
    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            objMensagens.DeletaRegistro(Val(TxtCodigo.Text))
            objMensagens.limpar()
        End If
        ' The toolbar is reset whether the user answers yes or no.
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objMensagens.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub
    ''' <summary>
    ''' Runs on BtPrimeiro.Click, so it moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objMensagens.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objMensagens.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text = "" Then Exit Sub
        ' Navigation is relative to the current code, so an empty box does nothing.
        objMensagens.MoveAnterior(TxtCodigo.Text)
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text = "" Then Exit Sub
        objMensagens.MoveProximo(TxtCodigo.Text)
    End Sub
    Private Sub BtPesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns are cleared on opening so the next AlimentaGrid call builds the grid afresh.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The option is passed as the string "True" or "False".
        objMensagens.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub DtGrid_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros returns 0 for a rejected key, and marking the event handled stops that
        ' character from being typed.
        Keyascii = ValidaTextBox.SoNumeros(Keyascii)
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' The selected row is loaded first, and then the toolbar and panel return to their normal
        ' state.
        Carregar()
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmMensagens_Load(sender As Object, e As EventArgs) Handles Me.Load
        objMensagens.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Picks the search mode from the text: "12" checks OptCodigo and "12a" checks
        ' OptDescricao. Empty text leaves the current choice unchanged.
        If TxtParam.Text <> "" Then
            If Not IsNumeric(TxtParam.Text) Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the same search as clicking Button1.
                Button1.PerformClick()
        End Select
    End Sub
End Class
