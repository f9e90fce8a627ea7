''' <summary>
''' Windows form that lists protest remittance entries for a typed year and transmits the checked
''' ones. All data work goes through one shared dbProtesto_Transmissao instance, which fills
''' GridItens, counts selected rows, reads codes and sequence numbers, builds remittance files and
''' updates control and log records. Consulting loads the grid; checkbox changes trigger a recount;
''' the transmit button validates time and company codes, then processes each checked row and
''' reloads the grid.
''' </summary>
Public Class FrmProtesto_Transmissao

    Protected objProtesto_Transmissao As New dbProtesto_Transmissao

    Private Sub btConsultar_Click(sender As Object, e As EventArgs) Handles btConsultar.Click

        'Grid de Itens 
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            TxtExercicio.Focus()
            Exit Sub
        End If
        objProtesto_Transmissao.alimentaGrid(TxtExercicio.Text)
        ch_sel.Checked = False

    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        ' Copies the master checkbox state into every row's "seleciona" cell, then recounts once.
        For Each row As DataGridViewRow In GridItens.Rows
            row.Cells("seleciona").Value = ch_sel.Checked
        Next
        objProtesto_Transmissao.contaSelecionado()
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress

        Dim cCaracter As Int16 = Asc(e.KeyChar)
        ' SoNumeros returns 0 for a rejected key; setting Handled then drops the keystroke.
        cCaracter = ValidaTextBox.SoNumeros(cCaracter)
        If cCaracter = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellValueChanged

        Try
            ' Any exception from the recount is discarded.
            objProtesto_Transmissao.contaSelecionado()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged

        ' Committing on dirty makes a checkbox toggle raise CellValueChanged at once, rather than
        ' when the cell loses focus, so the count follows each click.
        If Me.GridItens.IsCurrentCellDirty Then
            Me.GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim arq As String = ""
        Dim ctrl As Integer = 0
        Dim cod_ibge As String = ""
        Dim cod_bnc As String = ""
        Dim seq_web As Integer = 0
        Dim seq_log As Integer = 0
        Dim txt_log As String = ""
        Dim id_log As Double = 0
        Dim tsLimite As New TimeSpan(10, 59, 0)


        ' The comparison is strictly greater than 10:59:00, so any moment after that exact time
        ' cancels the whole transmission.
        If DateTime.Now.TimeOfDay > tsLimite Then
            MsgBox("O Arquivo de remessa pode ser transmitido até as 11:00:00hs para o cartorio de protesto! - Operação Cancelada!")
            Exit Sub
        End If

        cod_ibge = objProtesto_Transmissao.BuscaIbge
        ' Only a code of exactly seven characters passes; an empty code also fails the length
        ' test.
        If cod_ibge = "" Or Not Len(cod_ibge) = 7 Then
            MsgBox("Favor Cadastrar Código IBGE do Município no Cadastro da Empresa!")
            Exit Sub
        End If

        cod_bnc = objProtesto_Transmissao.BuscaCodigoBP

        If cod_bnc = "" Then
            MsgBox("Favor cadastrar Código de Compensação do Banco/Portador ou FVS para ambiente de testes! Menu: Cadastros/Empresa")
            Exit Sub
        End If

        For Each row As DataGridViewRow In Me.GridItens.Rows
            ' Se a coluna está com check marcadado
            If row.Cells.Item("seleciona").Value = True Then

                arq = row.Cells.Item("nome_arquivo").Value
                ctrl = row.Cells.Item("id").Value

                ' Both sequences are read again for each checked row, one past the stored value at
                ' that moment.
                seq_log = objProtesto_Transmissao.BuscarSequencialWebArq + 1
                seq_web = objProtesto_Transmissao.BuscarSequencialWeb + 1

                ' Built from "B", the bank code, the first four digits of ddMMyyyy (day and
                ' month), a dot, the last two year digits, then seq_log.
                Dim cod_arq As String = "B" & cod_bnc & Mid(Now.ToString("ddMMyyyy"), 1, 4) & "." & Mid(Now.ToString("ddMMyyyy"), 7, 2) & seq_log

                txt_log = objProtesto_Transmissao.CriaArquivoRemessa(cod_arq, ctrl, cod_ibge, seq_web)
                ' Only this exact status text counts as success; any other returned text is shown
                ' and the row's records are not updated.
                If txt_log = "** REGISTROS OK - AGUARDANDO DISTRIBUICAO.... **" Then

                    objProtesto_Transmissao.AtualizaProtestoControle(ctrl, cod_arq, seq_web)
                    id_log = objProtesto_Transmissao.BuscaIdLog(ctrl)
                    objProtesto_Transmissao.AtualizaProtestoControleDet(ctrl) 'protesto_controle_det
                    objProtesto_Transmissao.AtualizaProtestoLogDet(CInt(id_log)) 'protesto_log_det

                Else

                    MsgBox(txt_log)
                End If

            End If
        Next

        ' Reloading and clearing the master checkbox keeps the grid in step with the updated
        ' records.
        objProtesto_Transmissao.alimentaGrid(TxtExercicio.Text)
        ch_sel.Checked = False

        MsgBox("Final Da Operação")


    End Sub

End Class
