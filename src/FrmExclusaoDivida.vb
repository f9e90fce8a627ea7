Imports MySql.Data.MySqlClient
Imports System.Object

''' <summary>
''' Screen for deleting ticked debts. Deletion needs an observation, refuses paid or closed-period
''' debts and logs each deletion first.
''' </summary>
Public Class FrmExclusaoDivida

    Protected objExclusao_Divida As New dbExclusao_Divida

    Private Sub TxtCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress

        ' SoNumeros returns 0 for keys it rejects. Setting Handled drops them, and every code box
        ' here shares this filter.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtAno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        Dim Codigo As String
        If TxtContribuinte.Text <> "" Then
            ' An empty return is taken to mean the taxpayer exists. Any other text shows the
            ' not-registered message and clears the code.
            Codigo = objExclusao_Divida.BuscaContribuinte(CInt(TxtContribuinte.Text))
            If Codigo = "" Then
                ' Setting SelectedValue raises SelectedIndexChanged, which writes the same code
                ' back into TxtContribuinte.
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    Private Sub TxtContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Clearing the code also clears the taxpayer selection, so the two filters never disagree.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Delete
                CmbContribuinte.SelectedIndex = -1
        End Select
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' This and CmbContribuinte_TextChanged copy the selected code back into the text box.
            ' Errors are ignored, so the box keeps its text.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmExclusaoDivida_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        objExclusao_Divida.AlimentaContribuinte()
        objExclusao_Divida.AlimentaSistema()
        objExclusao_Divida.Limpar()
    End Sub

    Private Sub btPesquisa_Click(sender As System.Object, e As System.EventArgs) Handles btPesquisa.Click
        objExclusao_Divida.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)
    End Sub

    Private Sub CmbSistema_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Delete
                CmbSistema.SelectedIndex = -1
        End Select
    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        Dim vExcluir As String = ""
        Dim registro As Integer = 0

        ' The observation is required because it is stored with every logged deletion.
        If txtobservacao.Text = "" Then
            MsgBox("Observação Obrigatória!")
            Exit Sub
        End If
        ' Any exception ends the deletion silently, with no message.
        Try
            ' This only catches an empty grid. A grid with no ticked rows is reported after the
            ' loop.
            If GridItens.Rows.Count = 0 Then
                MsgBox("Selecione pelo menos uma dívida !", MsgBoxStyle.Information)
                Exit Sub
            End If
            If MsgBox("Deseja realmente excluir?", MsgBoxStyle.YesNo, "GarraRen") = MsgBoxResult.Yes Then
                ' Cells are read by index and follow the designer order: 0 excluir, 4 sistema, 5
                ' seqsistema, 6 ano, 7 mes, 8 parcela, 9 divida, 10 subdivida. Reordering the grid
                ' columns breaks every call below.
                For linha As Integer = 0 To GridItens.Rows.Count - 1
                    ' A checkbox cell that was never clicked holds Nothing, which compares as not
                    ' True, so the row is skipped.
                    If GridItens.Item(0, linha).Value = True Then
                        registro = registro + 1
                        ' A paid row ends the whole run with Exit Sub. Rows above it that were
                        ' already deleted stay deleted, and the grid is not requeried.
                        If objExclusao_Divida.VerificaPagamento(Me.GridItens.Item(4, linha).Value, Me.GridItens.Item(5, linha).Value, Me.GridItens.Item(6, linha).Value, Me.GridItens.Item(7, linha).Value, Me.GridItens.Item(8, linha).Value, Me.GridItens.Item(9, linha).Value, Me.GridItens.Item(10, linha).Value) = True Then
                            MsgBox("A Dívida com sistema: " & Me.GridItens.Item(4, linha).Value & ", cadastro: " & Me.GridItens.Item(5, linha).Value & ", ano: " & Me.GridItens.Item(6, linha).Value & ", mês: " & Me.GridItens.Item(7, linha).Value & ", parcela: " & Me.GridItens.Item(8, linha).Value & ", cód. dívida: " & Me.GridItens.Item(9, linha).Value & ", cód. subdívida: " & Me.GridItens.Item(10, linha).Value & " não pode ser excluída. Consta pagamento !", MsgBoxStyle.Information, "GarraRen")
                            Exit Sub
                        ElseIf objExclusao_Divida.VerificaEncerramento(Me.GridItens.Item(4, linha).Value, Me.GridItens.Item(5, linha).Value, Me.GridItens.Item(6, linha).Value, Me.GridItens.Item(7, linha).Value, Me.GridItens.Item(8, linha).Value, Me.GridItens.Item(9, linha).Value, Me.GridItens.Item(10, linha).Value) = True Then
                            MsgBox("A Dívida com sistema: " & Me.GridItens.Item(4, linha).Value & ", cadastro: " & Me.GridItens.Item(5, linha).Value & ", ano: " & Me.GridItens.Item(6, linha).Value & ", mês: " & Me.GridItens.Item(7, linha).Value & ", parcela: " & Me.GridItens.Item(8, linha).Value & ", cód. dívida: " & Me.GridItens.Item(9, linha).Value & ", cód. subdívida: " & Me.GridItens.Item(10, linha).Value & " não pode ser excluída. Movimento Encerrado !", MsgBoxStyle.Information, "GarraRen")
                            Exit Sub
                        Else
                            ' The deletion is logged, with the observation, before the debt is
                            ' removed. The removal only runs when the log call returns an empty
                            ' string. Otherwise its text is shown and the loop moves on to the
                            ' next row.
                            vExcluir = objExclusao_Divida.SalvaDadosExcluidos(Me.GridItens.Item(4, linha).Value, Me.GridItens.Item(5, linha).Value, Me.GridItens.Item(6, linha).Value, Me.GridItens.Item(7, linha).Value, Me.GridItens.Item(8, linha).Value, Me.GridItens.Item(9, linha).Value, Me.GridItens.Item(10, linha).Value, Me.txtobservacao.Text)
                            If vExcluir = "" Then
                                objExclusao_Divida.ExcluiDividas(Me.GridItens.Item(4, linha).Value, Me.GridItens.Item(5, linha).Value, Me.GridItens.Item(6, linha).Value, Me.GridItens.Item(7, linha).Value, Me.GridItens.Item(8, linha).Value, Me.GridItens.Item(9, linha).Value, Me.GridItens.Item(10, linha).Value)
                            Else
                                MsgBox(vExcluir)
                            End If
                        End If
                    End If
                Next

                ' registro counts ticked rows, including rows whose log call failed. So the
                ' success message appears whenever at least one row was ticked.
                If registro > 0 Then
                    objExclusao_Divida.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)
                    MsgBox("Dívida excluída com sucesso !", MsgBoxStyle.Information, "GarraRen")
                Else
                    MsgBox("Marque a dívida que deseja excluir !", MsgBoxStyle.Information, "GarraRen")
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GridItens_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

        Try
            Dim linhaatual As Integer = GridItens.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If linhaatual > -1 Then
                If e.ColumnIndex = 0 Then
                    ' Moving focus out of the grid and back ends the cell edit, so the tick is in
                    ' Value when BtExcluir_Click reads it.
                    btPesquisa.Focus()
                    GridItens.Focus()
                    GridItens.CurrentCell = GridItens.Rows(linhaatual).Cells(0)
                    GridItens.Rows(linhaatual).Selected = True
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        objExclusao_Divida.Limpar()
        ' The query reruns with whatever filter values remain after Limpar.
        objExclusao_Divida.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text)
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub
End Class
