''' <summary>
''' Lets the user pick an exercise year and a remittance type (C for cancellation, D for
''' desistência, otherwise A), list the matching protest records in GridItens and transmit the
''' ticked ones. Loading, counting ticked rows and all database and transmission work go through the
''' shared data object. The transmit button builds a file name for each ticked row and passes it to
''' CriaArquivoRemessa. Only a reply carrying code 00000 leads to the control, detail and log-detail
''' updates. The list is then reloaded for the type that was sent.
''' </summary>
Public Class FrmProtesto_Transmissao_Cancelamento

    Protected objProtesto_Transmissao_Cancelamento As New dbProtesto_Transmissao_Cancelamento
    ''' <summary>
    ''' Type letter the list was last loaded with; empty until the first query. The transmit button
    ''' prefers it over the radio buttons, so changing the radio after loading does not change the
    ''' type the rows are sent as.
    ''' </summary>
    Private tipo_carregado As String = ""

    Private Sub btConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsultar.Click
        ' The year is required before any query runs; the key filter below keeps it to digits.
        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            TxtExercicio.Focus()
            Exit Sub
        Else
            Dim tipo_p As String = ""
            If RaCancelamento.Checked = True Then
                tipo_p = "C"
            ElseIf RaDesistencia.Checked = True Then
                tipo_p = "D"
            Else
                tipo_p = "A"
            End If
            ' Records the loaded type and clears the select-all box, since any earlier ticks no
            ' longer apply to the new list.
            objProtesto_Transmissao_Cancelamento.alimentaGrid(TxtExercicio.Text, tipo_p)
            tipo_carregado = tipo_p
            ch_sel.Checked = False
        End If
    End Sub

    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        ' Copies the select-all state into every row's seleciona cell, then asks the data object
        ' to recount the selection.
        For Each row As DataGridViewRow In GridItens.Rows
            row.Cells("seleciona").Value = ch_sel.Checked
        Next
        objProtesto_Transmissao_Cancelamento.contaSelecionado()
    End Sub

    Private Sub TxtExercicio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim ValidaChar As Short = Asc(e.KeyChar)
        ValidaChar = ValidaTextBox.SoNumeros(ValidaChar)
        ' A zero returned by ValidaTextBox.SoNumeros marks the key as rejected; setting e.Handled
        ' keeps the character out of the box.
        If ValidaChar = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub GridItens_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub GridItens_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        ' Exceptions from the recount are caught and discarded, so a failing count never
        ' interrupts editing.
        Try
            objProtesto_Transmissao_Cancelamento.contaSelecionado()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        ' A checkbox cell edit stays pending until the cell loses focus; committing it at once
        ' raises CellValueChanged, so the count follows each click.
        If GridItens.IsCurrentCellDirty = True Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim arquivo_remessa As String = ""
        Dim idcontrole As Integer = 0
        Dim ibge_cidade As String = ""
        Dim cod_banco As String = ""
        Dim sequencial_arq As Integer = 0
        Dim sequencial_web As Integer = 0
        Dim rotorno As String = ""
        Dim idLog As Double = 0


        Dim remessa_tipo As String = ""
        If RaCancelamento.Checked = True Then
            remessa_tipo = "C"
        ElseIf RaDesistencia.Checked = True Then
            remessa_tipo = "D"
        Else
            remessa_tipo = "A"
        End If
        ' The rows in the list belong to the type they were loaded with.
        If tipo_carregado <> "" Then
            remessa_tipo = tipo_carregado
        End If

        'validações:
        'pegando o Codigo Ibge
        ibge_cidade = objProtesto_Transmissao_Cancelamento.BuscaIbge()
        ' The IBGE code must be exactly seven characters; an empty value also fails the length
        ' test.
        If ibge_cidade = "" Or Not (Len(ibge_cidade) = 7) Then
            MsgBox("Favor Cadastrar Código IBGE do Município no Cadastro da Empresa!")
            Exit Sub
        End If

        'pegando o Codigo do banco já montado
        cod_banco = objProtesto_Transmissao_Cancelamento.BuscaCodigoBP()
        If cod_banco = "" Then
            MsgBox("Favor cadastrar Código de Compensação do Banco/Portador ou FVS para ambiente de testes! Menu: Cadastros/Empresa")
            Exit Sub
        End If

        'verificando e gerando arquivos
        For Each row As DataGridViewRow In GridItens.Rows
            ' Only ticked rows are sent. The two sequences are fetched again for each row, each
            ' one more than the value the data object returns.
            If row.Cells("seleciona").Value = True Then

                'pegando dados para gravar log
                arquivo_remessa = row.Cells("nome_arquivo").Value
                idcontrole = row.Cells("id").Value

                'pegar sequencial do arquivo
                sequencial_arq = objProtesto_Transmissao_Cancelamento.BuscarSequencialWebArq(remessa_tipo) + 1

                'pegar sequencial de web service
                sequencial_web = objProtesto_Transmissao_Cancelamento.BuscarSequencialWeb(remessa_tipo) + 1

                'pegando Nome do arquivo de acordo com o tipo
                Dim arq_remessa As String = ""
                If remessa_tipo = "C" Then
                    ' Mid(…,1,4) of the ddMMyyyy string gives day and month, and Mid(…,7,2) gives
                    ' the last two digits of the year. With bank code 123 and sequence 5, a
                    ' cancellation is named CP123ddMM.yy5. D uses the prefix DP, and anything else
                    ' uses AC.
                    arq_remessa = "CP" & cod_banco & Mid(Now.ToString("ddMMyyyy"), 1, 4) & "." & Mid(Now.ToString("ddMMyyyy"), 7, 2) & sequencial_arq
                ElseIf remessa_tipo = "D" Then
                    arq_remessa = "DP" & cod_banco & Mid(Now.ToString("ddMMyyyy"), 1, 4) & "." & Mid(Now.ToString("ddMMyyyy"), 7, 2) & sequencial_arq
                Else
                    arq_remessa = "AC" & cod_banco & Mid(Now.ToString("ddMMyyyy"), 1, 4) & "." & Mid(Now.ToString("ddMMyyyy"), 7, 2) & sequencial_arq
                End If

                rotorno = objProtesto_Transmissao_Cancelamento.CriaArquivoRemessa(arq_remessa, idcontrole, ibge_cidade, sequencial_web, remessa_tipo)

                ' Success is recognised only by this exact code tag in the reply. Any other reply
                ' is shown to the user, and that row gets no database updates.
                If rotorno.Contains("<codigo>00000</codigo>") Then
                    ' gravando retorno (atualiza protesto_controle)
                    objProtesto_Transmissao_Cancelamento.AtualizaProtestoControleDesistencia(idcontrole, arq_remessa, sequencial_web)
                    ' gravando det de documentos
                    If remessa_tipo = "C" Then
                        objProtesto_Transmissao_Cancelamento.AtualizaProtestoControleDet(idcontrole, "E") 'status de "em cancelamento"
                    ElseIf remessa_tipo = "D" Then
                        objProtesto_Transmissao_Cancelamento.AtualizaProtestoControleDet(idcontrole, "F") 'status de "em desistência"
                    Else
                        objProtesto_Transmissao_Cancelamento.AtualizaProtestoControleDet(idcontrole, "A")
                    End If
                    ' ATUALIZA PROTESTO_LOG_DET (controle do protesto_det em relação ao ID_LOG)
                    idLog = objProtesto_Transmissao_Cancelamento.BuscaIdLog(idcontrole)
                    'atualizando o protesto_log_det 
                    If remessa_tipo = "C" Then
                        ' The log id comes back as a Double and is narrowed to Integer here.
                        objProtesto_Transmissao_Cancelamento.AtualizaProtestoLogDet(CInt(idLog), "E") 'status de "em cancelamento"
                    ElseIf remessa_tipo = "D" Then
                        objProtesto_Transmissao_Cancelamento.AtualizaProtestoLogDet(CInt(idLog), "F") 'status de "em desistência"
                    Else
                        objProtesto_Transmissao_Cancelamento.AtualizaProtestoLogDet(CInt(idLog), "A")
                    End If
                Else
                    MsgBox(rotorno)
                End If


            End If
        Next

        ' Reloads with the type actually sent, so the list matches what was transmitted, and
        ' clears select-all for the fresh rows.
        objProtesto_Transmissao_Cancelamento.alimentaGrid(TxtExercicio.Text, remessa_tipo)
        ch_sel.Checked = False

        MsgBox("Final Da Operação")


    End Sub

    Private Sub FrmProtesto_Transmissao_Cancelamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
