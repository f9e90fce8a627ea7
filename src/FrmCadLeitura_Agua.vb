' Records one meter reading per combination of TxtExercicio, TxtMes and TxtCadastro, and lists the
' saved readings for an exercise and month in DtGrid. Every lookup, save, delete and clear goes
' through the single objCadLeitura_Agua helper. On load the lookup lists are filled and the action
' buttons stay disabled until Button2 enables them. The exercise and month must be typed before
' the cadastro, because the cadastro's TextChanged lookups stop without them. BtIncluir then saves
' the reading, refreshes the grid and moves on to the next record, either by boletim and ordem or
' by sequence.
Imports MySql.Data.MySqlClient

Public Class FrmCadLeitura_Agua

    ''' <summary>
    ''' One helper instance shared by every handler; the form never reads a result from calls such
    ''' as LimparDados, carregar1, BuscaLeituraAnterior or Gravar, so whatever they change happens
    ''' through this object.
    ''' </summary>
    Protected objCadLeitura_Agua As New dbCadLeitura_Agua

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        Key = SoNumeros(Key)

        ' SoNumeros's result is only tested for zero; zero means the character is rejected, and
        ' setting Handled keeps it out of the text box. The other KeyPress handlers repeat this
        ' filter.
        If Key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        Key = SoNumeros(Key)

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        Key = SoNumeros(Key)

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtLeitura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLeitura.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        Key = SoNumeros(Key)

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Escape clears the entry fields and returns focus to TxtSequencia, where typing a sequence
    ''' fills the cadastro.
    ''' </summary>
    Private Sub FrmCadLeitura_Agua_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            objCadLeitura_Agua.LimparDados()
            TxtSequencia.Focus()
        End If
    End Sub

    Private Sub FrmCadLeitura_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The three lookup lists are filled before Limpar runs.
        objCadLeitura_Agua.AlimentaAnormalidade()
        objCadLeitura_Agua.AlimentaLeiturista()
        objCadLeitura_Agua.AlimentaLogradouro()
        objCadLeitura_Agua.Limpar()
        TxtExercicio.Focus()
        ' Saving, clearing and deleting stay unavailable until Button2 is clicked, the only
        ' handler that enables them.
        BtLimpar.Enabled = False
        BtIncluir.Enabled = False
        BtDeletar.Enabled = False
    End Sub

    Private Sub CmbCodigo_Anormalidade_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Anormalidade.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' A cleared selection makes SelectedValue Nothing, and BtIncluir passes that value to
            ' Gravar.
            CmbCodigo_Anormalidade.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCodigo_Leiturista_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCodigo_Leiturista.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCodigo_Leiturista.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        Dim Chave As Integer = 0
        If TxtCadastro.Text <> "" And TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            Chave = objCadLeitura_Agua.VerificaChave(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text)
            ' Only a result of exactly 1 loads the existing reading. BtIncluir treats any result
            ' above 0 as a duplicate.
            If Chave = 1 Then
                objCadLeitura_Agua.carregar1(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on every keystroke, so the lookups repeat per character: typing "123" queries "1", "12"
    ''' and then "123". TxtSequencia_TextChanged also triggers it by writing TxtCadastro.
    ''' </summary>
    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        Dim cWk As String = ""
        If TxtExercicio.Text = "" Then
            ' Each keystroke into the cadastro with no exercise shows this message again and skips
            ' all lookups.
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        If TxtMes.Text = "" Then
            MsgBox("Mês Obrigatório!")
            Exit Sub
        End If

        If TxtCadastro.Text <> "" Then
            objCadLeitura_Agua.LimparDados2()
            TxtNome.Text = objCadLeitura_Agua.BuscaNomeCadastro(TxtCadastro.Text)
            cWk = objCadLeitura_Agua.BuscaLogradouro(TxtCadastro.Text)
            ' An empty result leaves the street combo unchanged; otherwise the text is converted
            ' with CInt to match the combo's value.
            If cWk <> "" Then
                CmbLogradouro.SelectedValue = CInt(cWk)
            End If
            cWk = objCadLeitura_Agua.BuscaNumero(TxtCadastro.Text)
            If cWk <> "" Then
                TxtNumero.Text = cWk
            End If
            objCadLeitura_Agua.BuscaLeituraAnterior(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text)
            ' The average consumption is shown here and later sent to Gravar, or "0" if it comes
            ' back empty.
            TxtMedia_Consumo.Text = objCadLeitura_Agua.BuscarMediaConsumo(TxtCadastro.Text, TxtMes.Text, TxtExercicio.Text)
        Else
            ' Clearing the cadastro blanks only the name; the street, number and other fields keep
            ' their previous values.
            TxtNome.Text = ""
        End If

    End Sub

    Private Sub TxtLeitura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeitura.LostFocus

        ' Consumption is the current reading minus the previous one, for example 1250 - 1200 = 50.
        ' When any key field or the previous reading is empty, the reading itself is copied as
        ' consumption.
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" And TxtCadastro.Text <> "" And TxtLeitura.Text <> "" Then
            If TxtLeitutaAnterior.Text <> "" And TxtLeitura.Text <> "" Then
                ' For example, a reading of 1180 after 1200 asks for confirmation. Yes records
                ' consumption 0, and No clears the reading so it must be typed again.
                If CInt(TxtLeitura.Text) < CInt(TxtLeitutaAnterior.Text) Then
                    If MsgBox("Leitura Atual Menor que Leitura Anterior!, Deseja Continuar?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        TxtConsumo.Text = 0
                    Else
                        TxtLeitura.Text = ""
                        TxtLeitura.Focus()
                    End If

                Else
                    TxtConsumo.Text = CInt(TxtLeitura.Text) - CInt(TxtLeitutaAnterior.Text)
                End If
            Else
                TxtConsumo.Text = TxtLeitura.Text
            End If
        Else
            TxtConsumo.Text = TxtLeitura.Text
        End If
    End Sub

    Private Sub TxtLeitura_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLeitura.TextChanged

        If TxtLeitura.Text = "" Then
            ' An empty consumption makes BtIncluir refuse to save until the reading is re-entered
            ' and this box loses focus again.
            TxtConsumo.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Validates the street and the required fields, derives the day count, writes the record,
    ''' refreshes the grid, then chooses the next record to enter.
    ''' </summary>
    Private Sub BtIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtIncluir.Click
        If CmbLogradouro.Text = "" Then
            MsgBox("Logradouro Inválido!")
            Exit Sub
        End If

        If TxtExercicio.Text <> "" And TxtMes.Text <> "" And TxtCadastro.Text <> "" And TxtLeitura.Text <> "" And TxtConsumo.Text <> "" Then
            If TxtDataLeituraAnterior.Text <> "" Then
                ' DateDiff counts days between the two date texts; for example, previous 01/03 and
                ' current 31/03 give 30.
                TxtDias.Text = DateDiff("d", TxtDataLeituraAnterior.Text, TxtDataLeitura.Text)
            Else
                TxtDias.Text = ""
            End If

            ' Blank day count, average and previous reading are replaced with 0 so Gravar always
            ' receives numeric text.
            If TxtDias.Text = "" Then
                TxtDias.Text = 0
            End If
            If TxtMedia_Consumo.Text = "" Then
                TxtMedia_Consumo.Text = "0"
            End If
            If TxtLeitutaAnterior.Text = "" Then
                TxtLeitutaAnterior.Text = 0
            End If

            ' Both groups stay locked after a save attempt; only BtLimpar and the non-114 branch
            ' below reopen the cadastro group, and only Button2 reopens the exercise group.
            GrupoExercicio.Enabled = False
            GrupoCadastro.Enabled = False


            ' On Yes, GravarAlteracao runs only when TxtID holds a value, and then Gravar is
            ' called with the same arguments as a new save. On No nothing is written, but the
            ' record-advance logic below still runs.
            If objCadLeitura_Agua.VerificaChave(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text) > 0 Then
                If MsgBox("Registro duplicado! Deseja realizar a alteração?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If TxtID.Text <> "" Then
                        objCadLeitura_Agua.GravarAlteracao(CDbl(TxtID.Text))
                    End If
                    objCadLeitura_Agua.Gravar(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtDataLeitura.Text, TxtLeitura.Text, TxtConsumo.Text, CmbCodigo_Anormalidade.SelectedValue, CmbCodigo_Leiturista.SelectedValue, TxtLeitutaAnterior.Text, TxtDias.Text, TxtDataLeituraAnterior.Text, TxtMedia_Consumo.Text)
                    objCadLeitura_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text)
                    objCadLeitura_Agua.LimparDados2()
                    TxtExercicio.Focus()
                End If
            Else
                ' GRAVA NORMAL
                objCadLeitura_Agua.Gravar(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text, TxtDataLeitura.Text, TxtLeitura.Text, TxtConsumo.Text, CmbCodigo_Anormalidade.SelectedValue, CmbCodigo_Leiturista.SelectedValue, TxtLeitutaAnterior.Text, TxtDias.Text, TxtDataLeituraAnterior.Text, TxtMedia_Consumo.Text)
                objCadLeitura_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text)
                objCadLeitura_Agua.LimparDados2()
                TxtExercicio.Focus()

            End If

            'verificar se o campo Ordem e boletim estão preechidos
            If TxtBoletim.Text <> "" And TxtOrdem.Text <> "" Then
                Dim dOrdem As Double
                dOrdem = TxtOrdem.Text
                ' The ordem moves to the next position (7 becomes 8) and is written back before
                ' the boletim lookup.
                dOrdem += 1
                TxtOrdem.Text = dOrdem

                'busca pela sequencia do boletim
                objCadLeitura_Agua.BuscaSeqBoletim(TxtBoletim.Text, dOrdem)

                ' TxtOrdem was just set to a number, so these empty-ordem branches advance the
                ' sequence only if it is empty again after BuscaSeqBoletim. When WkCodFirma is
                ' 114, only the sequence is passed; otherwise ProximaSequencia also receives the
                ' street and number.
                If WkCodFirma = 114 And TxtOrdem.Text = "" Then

                    If TxtSequencia.Text <> "" Then
                        objCadLeitura_Agua.ProximaSequenciaSeq(TxtSequencia.Text)
                    End If
                    TxtLeitura.Focus()
                Else

                    If TxtSequencia.Text <> "" And TxtOrdem.Text = "" Then
                        objCadLeitura_Agua.ProximaSequencia(CmbLogradouro.SelectedValue, TxtNumero.Text, TxtSequencia.Text)
                    End If

                End If

                TxtLeitura.Focus()
            Else
                ' Without boletim and ordem, 114 keeps the reading box focused for the next
                ' sequence, while any other value clears the form and reopens the cadastro group.
                If WkCodFirma = 114 Then
                    If TxtSequencia.Text <> "" Then
                        objCadLeitura_Agua.ProximaSequenciaSeq(TxtSequencia.Text)
                    End If
                    TxtLeitura.Focus()
                Else
                    objCadLeitura_Agua.LimparDados()
                    GrupoCadastro.Enabled = True
                    TxtCadastro.Focus()
                End If

            End If

        Else
            ' A missing required field saves nothing; answering Yes still advances the sequence so
            ' the record can be skipped. The groups are not locked on this path.
            If MsgBox("Erro no cadastramento da Leitura,Deseja mover para o proximo registro?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If WkCodFirma = 114 Then
                    If TxtSequencia.Text <> "" Then
                        objCadLeitura_Agua.ProximaSequenciaSeq(TxtSequencia.Text)
                    End If
                    TxtLeitura.Focus()
                Else
                    If TxtSequencia.Text <> "" Then
                        objCadLeitura_Agua.ProximaSequencia(CmbLogradouro.SelectedValue, TxtNumero.Text, TxtSequencia.Text)
                    End If
                End If

            End If


        End If

    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' A double-click loads the selected grid row through Carregar.
        Carregar()
    End Sub


    Public Sub Carregar()
        Dim iRow As Integer

        Try
            ' Only the first selected row is used; -1 means no row is selected and nothing
            ' happens.
            iRow = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If iRow > -1 Then

                Dim cID As Object
                cID = Val(DtGrid.Rows(iRow).Cells(0).Value)
                ' Val turns a blank or non-numeric cell into 0 instead of throwing. Columns 1 and
                ' 2 are passed as Integer and column 3 as Double. Any exception ends in the
                ' message below.
                Call objCadLeitura_Agua.Carregar(CInt(Val(DtGrid.Rows(iRow).Cells(1).Value)), CInt(Val(DtGrid.Rows(iRow).Cells(2).Value)), Val(DtGrid.Rows(iRow).Cells(3).Value))

            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try
    End Sub


    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus

        ' CDbl throws on text it cannot convert (an empty month too), and the Catch then clears any
        ' text typed so the grid refresh below is skipped.
        Try
            ' Any value outside 1 to 12 is cleared; for example, "13" and "0" both fail the range
            ' test.
            If (CDbl(TxtMes.Text) < 1 OrElse CDbl(TxtMes.Text) > 12) OrElse (CDbl(TxtMes.Text) = 0) Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
            ' An empty month is left without a message; only rejected non-empty text is cleared
            ' and reported.
            If TxtMes.Text <> "" Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        End Try

        ' The grid is refreshed only when a month survived validation and an exercise is present.
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" Then
            objCadLeitura_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text)
        End If

    End Sub

    Private Sub BtDeletar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDeletar.Click
        If TxtExercicio.Text <> "" And TxtMes.Text <> "" And TxtCadastro.Text <> "" Then
            If MsgBox("Deseja deletar registro selecionado?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The record to delete comes from the three key text boxes, not from the grid's
                ' selected row.
                objCadLeitura_Agua.DeletaRegistro(TxtExercicio.Text, TxtMes.Text, TxtCadastro.Text)
                objCadLeitura_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text)
                objCadLeitura_Agua.LimparDados2()
                TxtExercicio.Focus()
            End If
        Else
            MsgBox("Registro não encontrado para exclusão!")
        End If

    End Sub

    Private Sub TxtSequencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSequencia.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        Key = SoNumeros(Key)

        If Key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtSequencia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSequencia.TextChanged
        If TxtSequencia.Text <> "" Then
            ' Writing TxtCadastro triggers TxtCadastro_TextChanged, which runs the name, address,
            ' previous-reading and average lookups for that cadastro.
            TxtCadastro.Text = objCadLeitura_Agua.BuscaSequencia(TxtSequencia.Text)
        Else

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtLimpar.Click
        objCadLeitura_Agua.LimparDados()
        ' The cadastro group is reopened, but the exercise group stays locked until Button2.
        GrupoCadastro.Enabled = True
        TxtSequencia.Focus()

    End Sub

    ''' <summary>
    ''' The only handler that reopens all three groups and enables the save, clear and delete
    ''' buttons after load.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        objCadLeitura_Agua.LimparDados()
        GrupoExercicio.Enabled = True
        GrupoCadastro.Enabled = True
        GrupoLeitura.Enabled = True
        BtLimpar.Enabled = True
        BtIncluir.Enabled = True
        BtDeletar.Enabled = True
        TxtExercicio.Focus()
    End Sub

    Private Sub TxtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNumero.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        Key = SoNumeros(Key)

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If MsgBox("Confirma Duplicação de Leitura do Exercício: " & TxtExercicio.Text & " Mês: " & TxtMes.Text & " ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The duplication uses whatever exercise and month are in the boxes; they are not
            ' checked for content before confirmation.
            objCadLeitura_Agua.DuplicarLeitura(TxtExercicio.Text, TxtMes.Text)
            objCadLeitura_Agua.AlimentaGrid(DtGrid, TxtExercicio.Text, TxtMes.Text)
            MsgBox("Operação Concluída com Sucesso!")
        End If
    End Sub

    Private Sub TxtBoletim_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBoletim.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = SoNumeros(Key)

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtBoletim_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBoletim.TextChanged

    End Sub

    Private Sub TxtOrdem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOrdem.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = SoNumeros(Key)

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtOrdem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdem.LostFocus
        ' An ordem without a boletim is rejected and cleared, and focus moves to the boletim box.
        If TxtBoletim.Text = "" And TxtOrdem.Text <> "" Then
            MsgBox("Numero do Boletim Obrigatório!")
            TxtOrdem.Text = ""
            TxtBoletim.Focus()
            Exit Sub
        End If

        If TxtBoletim.Text <> "" And TxtOrdem.Text <> "" Then

            ' The typed ordem text is passed as is; BtIncluir later passes the incremented value
            ' as a Double.
            objCadLeitura_Agua.BuscaSeqBoletim(TxtBoletim.Text, TxtOrdem.Text)
        End If

    End Sub

    Private Sub TxtOrdem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdem.TextChanged

    End Sub
End Class
