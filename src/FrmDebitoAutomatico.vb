''' <summary>
''' Each button handler checks its inputs and then calls the shared data object. The batch number
''' that Gerar Dados puts in TxtSequencia, together with the selected bank, is the key that
''' Imprimir, Gerar Disco and a reload from the grid all use.
''' </summary>
Public Class FrmDebitoAutomatico

    ''' <summary>
    ''' A single instance is created with the form, and every handler on this screen goes through
    ''' it.
    ''' </summary>
    Protected objDebitoAutomatico As New dbDebitoAutomatico

    Private Sub FrmDebitoAutomatico_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The system and bank lists are loaded before Limpar runs, and only then does focus move
        ' to the generation date.
        objDebitoAutomatico.AlimentaSistema()
        objDebitoAutomatico.AlimentaBanco()
        objDebitoAutomatico.Limpar()

        TxtData_Geracao.Focus()
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' The character is turned into its code and passed to SoNumeros. A result of zero counts
        ' as a rejected key, and setting Handled keeps that character out of the box.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim Resultado As String

        ' The checks stop at the first missing input, so the user sees one message at a time.
        If CmbNome_Banco.Text = "" Then
            MsgBox("Favor Selecionar um Banco")
            Exit Sub
        End If

        If CmbSistema.Text = "" Then
            MsgBox("Favor Selecionar um Sistema")
            Exit Sub
        End If

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If


        If TxtMes.Text = "" Then
            MsgBox("Mês Inválido!")
            Exit Sub
        End If

        ' The button stays disabled for as long as the sequence lookup and record generation take.
        Button2.Enabled = False

        ' The new batch number is looked up for the selected bank's value and shown in the
        ' read-only sequence box. Refresh repaints it before the long call, and the same text is
        ' then parsed with CInt as the batch number for GerarRegistro.
        TxtSequencia.Text = objDebitoAutomatico.BuscaSequencia(CStr(CmbNome_Banco.SelectedValue))
        TxtSequencia.Refresh()

        Resultado = objDebitoAutomatico.GerarRegistro(CInt(CmbSistema.SelectedValue), CStr(CmbNome_Banco.SelectedValue), CInt(TxtExercicio.Text), CInt(TxtMes.Text), CInt(TxtSequencia.Text))

        Button2.Enabled = True

        ' An empty result means success, and any other text is shown to the user as the message.
        If Resultado = "" Then
            MsgBox("Geração Efetuada com Sucesso, favor gerar disco para o banco selecionado!")
        Else
            MsgBox(Resultado)
        End If

    End Sub

    Private Sub BtImprimir_Click(sender As System.Object, e As System.EventArgs) Handles BtImprimir.Click

        If TxtSequencia.Text = "" Then
            MsgBox("Sequencia Inválida para Impressão!")
            Exit Sub
        End If

        If CmbNome_Banco.Text = "" Then
            MsgBox("Favor Selecionar um Banco")
            Exit Sub
        End If

        If CmbSistema.Text = "" Then
            MsgBox("Favor Selecionar um Sistema")
            Exit Sub
        End If

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Inválido!")
            Exit Sub
        End If

        If TxtMes.Text = "" Then
            MsgBox("Mês Inválido!")
            Exit Sub
        End If

        If TxtSequencia.Text = "" Then
            MsgBox("Sequencia Inválida para Impressão!")
            Exit Sub
        End If

        Dim Report As New Stimulsoft.Report.StiReport

        ' The template is loaded from the folder in wk_caminho_rel. Its data sources are then
        ' replaced by one SQL connection named fonte_dados over rel_caminho, so the template has
        ' to use that name.
        Report.Load(wk_caminho_rel & "\rel_debito_automatico.mrt")

        Report.Dictionary.Databases.Clear()
        ''liga o banco de dados com a fonte de dados como sql
        Report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ''atribui as variaveis apartir do vb para o relatorio bases
        Report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

        ' These two values tell the report which batch to show, and Compile has to run before
        ' Show.
        Report("Sequencia") = TxtSequencia.Text
        Report("Banco") = CmbNome_Banco.SelectedValue

        ''manda o relatorio processar
        Report.Compile()
        ''mostra o relatorio
        Report.Show()

    End Sub

    Private Sub BtGerarDisco_Click(sender As System.Object, e As System.EventArgs) Handles BtGerarDisco.Click
        Dim Caminho As String = ""
        If TxtSequencia.Text = "" Then
            MsgBox("Sequencia Inválida para Geração do Arquivo!")
            Exit Sub
        End If

        If TxtMes.Text = "" Then
            MsgBox("Mês Inválido!")
            Exit Sub
        End If

        ' Nothing is written when the count for this sequence and bank is zero.
        If objDebitoAutomatico.ContarDebitoAutomatico(CInt(TxtSequencia.Text), CStr(CmbNome_Banco.SelectedValue)) = 0 Then
            MsgBox("Não Existe Registros para Geração do Arquivo!")
            Exit Sub
        End If

        ' Only the date part of the picker is passed, as a string. A return value of "Erro" means
        ' failure, and in that case this handler shows no message.
        Caminho = objDebitoAutomatico.GravarRegistroDebito(CInt(TxtSequencia.Text), CStr(CmbNome_Banco.SelectedValue), CStr(TxtData_Geracao.Value.Date), CInt(TxtMes.Text))

        If Caminho <> "Erro" Then
            MsgBox("Gravação concluída com sucesso!, arquivo gerado em: " + Caminho)
        End If

    End Sub

    Private Sub BtConsulta_Click(sender As System.Object, e As System.EventArgs) Handles BtConsulta.Click
        ' The grid is reloaded each time the panel opens. The panel is moved to 5,5 because the
        ' designer places it at 466,286, outside the 538 by 292 client area.
        If PainelConsulta.Visible = False Then
            objDebitoAutomatico.AlimentaGrid(DtGrid)
            PainelConsulta.Top = 5
            PainelConsulta.Left = 5
            PainelConsulta.Visible = True
        Else
            PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The first selected grid row is copied back into the inputs, with columns 0 to 4 read as
    ''' sequence, year, month, bank value and generation date. This makes that batch the current one
    ''' for printing or for writing the disk file.
    ''' </summary>
    Sub Carregar()
        Try
            Dim i As Integer

            i = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            ' GetFirstRow returns -1 when no row is selected, and then nothing changes and the
            ' panel stays open.
            If i > -1 Then
                TxtSequencia.Text = DtGrid.Rows.Item(i).Cells.Item(0).Value
                TxtExercicio.Text = DtGrid.Rows.Item(i).Cells.Item(1).Value
                TxtMes.Text = DtGrid.Rows.Item(i).Cells.Item(2).Value
                CmbNome_Banco.SelectedValue = DtGrid.Rows.Item(i).Cells.Item(3).Value
                TxtData_Geracao.Value = DtGrid.Rows.Item(i).Cells.Item(4).Value
                PainelConsulta.Visible = False
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
    End Sub

    Private Sub DtGrid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub TxtMes_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' The text is compared with numbers through implicit conversion, so "13" is cleared
            ' with a message while "07" passes as 7. Text that can't be read as a number throws,
            ' and the empty Catch leaves the box as it is.
            If (TxtMes.Text < 1 OrElse TxtMes.Text > 12) OrElse TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)

            End If

        Catch
        End Try
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' This runs the same Limpar call that Load makes.
        objDebitoAutomatico.Limpar()
    End Sub
End Class
