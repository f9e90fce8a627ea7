''' <summary>
''' Windows form that filters debts and turns the selected ones into an execution with its
''' certificates, debts and partners. Loading fills the system and taxpayer lists through one
''' dbGerarExecucaoDivida object, which every handler uses. Button1 checks the range filters, runs
''' ConsultaDivida, then narrows the result by the value limits, and only then enables Button2.
''' Button2 records the execution with GravaExecucao and passes the returned code to GerarCertidoes,
''' GerarTributos and GravarSocios in that order, then disables itself. Grid edits and the
''' select-all box update the selection through SomarValorGrid and Selecao.
''' </summary>
Public Class FrmGerarExecucaoDivida

    ''' <summary>
    ''' The query in Button1 and the generation in Button2 both act on this one instance.
    ''' </summary>
    Protected objGerarExecucaoDivida As New dbGerarExecucaoDivida
    ''' <summary>
    ''' Counts clicks on RaAbertoDA. It is never reset, so it reaches 8 only once in the form's
    ''' lifetime.
    ''' </summary>
    Dim wcontaclik As Integer = 0

    Private Sub FrmGerarExecucaoDivida_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' On load, the system list is filled first, then the taxpayer list, and limpar runs last.
        Call objGerarExecucaoDivida.AlimentaSistema()
        Call objGerarExecucaoDivida.AlimentaContribuinte()
        Call objGerarExecucaoDivida.limpar()


    End Sub

    Private Sub TxtCadastroIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroIni.KeyPress

        ' The key is turned into its character code and ValidaTextBox.SoNumeros decides. A
        ' returned 0 means the key is rejected, and setting Handled keeps it out of the box. The
        ' other numeric fields below use the same pattern.
        Dim teclaPress As Int16 = Asc(e.KeyChar)
        teclaPress = ValidaTextBox.SoNumeros(teclaPress)
        If teclaPress = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCadastroFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFin.KeyPress

        Dim teclaPress As Int16 = Asc(e.KeyChar)
        teclaPress = ValidaTextBox.SoNumeros(teclaPress)
        If teclaPress = 0 Then e.Handled = True

    End Sub

    Private Sub TxtAnoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoIni.KeyPress

        Dim teclaPress As Int16 = Asc(e.KeyChar)
        teclaPress = ValidaTextBox.SoNumeros(teclaPress)
        If teclaPress = 0 Then e.Handled = True

    End Sub

    Private Sub TxtAnoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoFin.KeyPress

        Dim teclaPress As Int16 = Asc(e.KeyChar)
        teclaPress = ValidaTextBox.SoNumeros(teclaPress)
        If teclaPress = 0 Then e.Handled = True

    End Sub

    Private Sub TxtValores_Acima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValores_Acima.KeyPress

        Dim teclaPress As Int16 = Asc(e.KeyChar)
        teclaPress = ValidaTextBox.SoNumeros(teclaPress)
        If teclaPress = 0 Then e.Handled = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        ' Empty combo text means no system filter and is passed on as an empty string. Otherwise
        ' the selected value is used.
        Dim wsistema As String = ""

        If CmbSistema.Text = "" Then
            wsistema = ""
        Else
            wsistema = CmbSistema.SelectedValue

        End If

        ' The cadastre range is optional, but once either end is filled both must be. For example,
        ' filling only TxtCadastroIni with 100 shows the final-cadastre message and stops before
        ' any query runs.
        If TxtCadastroIni.Text <> "" Or TxtCadastroFin.Text <> "" Then

            If TxtCadastroIni.Text = "" Then
                MsgBox("Cadastro Inicial Obrigatório!")
                Exit Sub
            End If
            If TxtCadastroFin.Text = "" Then
                MsgBox("Cadastro Final Obrigatório!")
                Exit Sub
            End If
        End If

        ' The exercise year range follows the same both-or-neither rule.
        If TxtAnoIni.Text <> "" Or TxtAnoFin.Text <> "" Then
            If TxtAnoIni.Text = "" Then

                MsgBox("Exercício Inicial Obrigatório!")
                Exit Sub
            End If

            If TxtAnoFin.Text = "" Then
                MsgBox("Exercício Final Obrigatório!")
                Exit Sub
            End If
        End If

        ' The record count is reset and the loading picture is shown. Refresh paints it at once,
        ' because the query below runs on the UI thread and would otherwise hold off the repaint.
        LblRegistros.Text = "0"
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' All filters and option flags go in one call. The due date text is converted with CDate,
        ' so text that cannot be parsed throws here before any query runs.
        Call objGerarExecucaoDivida.ConsultaDivida(wsistema, _
                                                    TxtCadastroIni.Text, _
                                                    TxtCadastroFin.Text, _
                                                    TxtAnoIni.Text, _
                                                    TxtAnoFin.Text, _
                                                    RaTodos.Checked, _
                                                    RaAbertoDA.Checked, _
                                                    RaExecutados.Checked, _
                                                    CDate(TxtVencimento.Text), _
                                                    ChCorrecao.Checked, _
                                                    ChMulta.Checked, _
                                                    ChJuros.Checked, _
                                                    Ra_Parc_Todos.Checked, _
                                                    Ra_Parc_Vencidos.Checked, _
                                                    Ra_Parc_Nao.Checked, _
                                                    TxtContribuinte.Text, _
                                                    ChCompromissario.Checked, _
                                                    ChRgCpf.Checked, _
                                                    ChExercIni.Checked, _
                                                    ChAgrupaContribuinte.Checked, _
                                                    TxtDivida.Text, _
                                                    TxtSubDivida.Text, _
                                                    ChPrescrito.Checked)

        ' The value limits are applied after the query. The literal "0,00" means no limit, so
        ' ValorMaior runs only when the lower bound is some other value.
        If TxtValores_Acima.Text <> "0,00" Then

            Call objGerarExecucaoDivida.ValorMaior(CDec(TxtValores_Acima.Text))

        End If

        ' The upper bound follows the same rule: ValorMenor is skipped when the text is "0,00".
        If TxtValores_Menor.Text <> "0,00" Then

            Call objGerarExecucaoDivida.ValorMenor(CDec(TxtValores_Menor.Text))

        End If


        ' Generation is enabled only after validation passes and the query runs.
        Button2.Enabled = True

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()


    End Sub

    ''' <summary>
    ''' Any cell change sums the grid again. Any exception from the sum is discarded and the handler
    ''' simply returns.
    ''' </summary>
    Private Sub GridItens_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged

        Try


            Call objGerarExecucaoDivida.SomarValorGrid()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A pending edit is committed as soon as the cell turns dirty. This makes CellValueChanged
    ''' fire right away, so the sum updates without the user leaving the cell.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub ChSelecionar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChSelecionar.CheckedChanged
        ' Passes the box state to Selecao, which applies it to the result set.
        Call objGerarExecucaoDivida.Selecao(ChSelecionar.Checked)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        Dim cdoc As String = ""
        Dim wdebitos As String = ""
        Dim wpadrao As String = ""
        Dim wsistema As Integer = 0
        Dim codes As String

        Dim wentrada As String = ""

        Dim wvencimento As Integer = 0
        Dim wtaxaexp As Integer = 0

        ' In this handler an empty combo becomes 0 rather than an empty string. A value of 0 later
        ' selects the per-taxpayer certificate type.
        If CmbSistema.Text = "" Then
            wsistema = 0
        Else
            wsistema = CmbSistema.SelectedValue

        End If

        ' A total of "0,00" means nothing is selected, and the handler ends without generating
        ' anything.
        If LblTotal.Text = "0,00" Then
            MsgBox("Não existe registro(s) selecionado para geração!")


        Else

            'SE FOR ANO MANUAL, GERAR COM ANO E N.º CERTIDÃO MANUAL

            If LblRegistros.Text = 1 Then

                ' When exactly one record is counted, the user may type the certificate year and
                ' number. wvencimento gets the year and wtaxaexp the number. Each stays 0 if the
                ' answer is No or the typed text is not numeric; for example, typing abc for the
                ' year passes 0 to GerarCertidoes.
                If MsgBox("Deseja atribuir Ano e N.º Certidão Manualmente?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    wentrada = InputBox("Digite o Ano da Certidão com 4 digitos: ")

                    If IsNumeric(wentrada) Then
                        wvencimento = CInt(wentrada)

                    End If

                    wentrada = InputBox("Digite o n.º da Certidão: ")

                    If IsNumeric(wentrada) Then
                        wtaxaexp = CInt(wentrada)

                    End If

                End If

            End If

            PictureCarregando.Visible = True
            PictureCarregando.Refresh()

            'Trantando Parcelamento
            If Ra_Parc_Todos.Checked = True Or Ra_Parc_Vencidos.Checked = True Then
                ' wpadrao is "Sim" when either option that includes installments is checked. It is
                ' "Não" only when neither is, which leaves Ra_Parc_Nao.
                wpadrao = "Sim"
            Else
                wpadrao = "Não"
            End If

            'Trantando tipo divida
            If RaTodos.Checked = True Then
                ' Each of the three status options overwrites cdoc when checked. cdoc stays empty
                ' if none of them is checked.
                cdoc = "Todas"
            End If

            If RaAbertoDA.Checked = True Then
                cdoc = "Aberta em Divida"
            End If

            If RaExecutados.Checked = True Then
                cdoc = "Executadas"
            End If

            ' Certificates default to one per cadastre. With no system chosen (wsistema 0) or with
            ' grouping by taxpayer, they are made one per taxpayer. For example, system 2 without
            ' grouping stays "por cadastro".
            Dim tpcertidao As String = "por cadastro"

            If wsistema = 0 Or ChAgrupaContribuinte.Checked = True Then
                tpcertidao = "por contribuinte"
            End If

            'Grava Execução
            codes = objGerarExecucaoDivida.GravaExecucao(wsistema, TxtAnoIni.Text, TxtAnoFin.Text, wpadrao, cdoc, CDec(TxtValores_Acima.Text), tpcertidao, ChCompromissario.Checked, CStr(ChRgCpf.Checked), TxtCadastroIni.Text, TxtCadastroFin.Text)

            ' GravaExecucao returns either the literal "Erro" or the new execution code as text.
            ' Each call below converts that code with CDbl.
            If codes = "Erro" Then
                MsgBox("Erro na geração, entre em contato com o suporte técnico!")
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()


            Else

                'Gerando Certidões da Execução 

                Call objGerarExecucaoDivida.GerarCertidoes(CDbl(codes), wsistema, ChCompromissario.Checked, wvencimento, wtaxaexp)

                'GERAR DEBITOS DA EXECUÇÃO
                wdebitos = objGerarExecucaoDivida.GerarTributos(CDbl(codes), TxtVencimento.Value.Date, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
                ' Certificates come first, then debts, then partners, all for the same execution
                ' code. A non-empty string from GerarTributos is shown as a message.
                If wdebitos <> "" Then
                    MsgBox(wdebitos)
                End If

                'GERAR SOCIOS DA EXECUÇÃO - GRAVAR TABELA INSCRIÇÃO
                wdebitos = objGerarExecucaoDivida.GravarSocios(CDbl(codes))


                ' Only the message from GravarSocios reaches this check. The GerarTributos message
                ' is shown above, before it is overwritten.
                If wdebitos <> "" Then
                    MsgBox(wdebitos)
                End If

                PictureCarregando.Visible = False
                PictureCarregando.Refresh()

                ' Once disabled, the button comes back only through a new query in Button1, so
                ' repeated clicks cannot record the same selection twice.
                Button2.Enabled = False

                MsgBox("Geração Concluida!")

            End If

        End If

    End Sub

    Private Sub TxtValores_Menor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValores_Menor.KeyPress

        Dim teclaPress As Int16 = Asc(e.KeyChar)
        teclaPress = ValidaTextBox.SoNumeros(teclaPress)
        If teclaPress = 0 Then e.Handled = True

    End Sub


    Private Sub TxtValores_Acima_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValores_Acima.TextChanged

        ' TextBoxMoeda reformats the field on every text change. The "0,00" checks in Button1 and
        ' Button2 compare against this formatted text.
        Call Utils.TextBoxMoeda(TxtValores_Acima)

    End Sub

    Private Sub TxtValores_Menor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValores_Menor.TextChanged

        Call Utils.TextBoxMoeda(TxtValores_Menor)

    End Sub

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress

        Dim teclaPress As Int16 = Asc(e.KeyChar)
        teclaPress = ValidaTextBox.SoNumeros(teclaPress)
        If teclaPress = 0 Then e.Handled = True

    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus

        ' An empty box is skipped, so leaving the field blank never triggers a lookup.
        If TxtContribuinte.Text <> "" Then

            Dim wconta As String

            ' ContaContribuinte is asked about the typed code. An empty reply means the taxpayer
            ' exists and is selected in the combo. Any other reply clears the field and returns
            ' focus to it.
            wconta = objGerarExecucaoDivida.ContaContribuinte(CDbl(TxtContribuinte.Text))

            If wconta = "" Then

                Me.CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)


            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()

            End If

        End If

    End Sub


    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged

        ' Clearing the text also clears the combo selection, so the box and the combo stay in
        ' step.
        If Me.TxtContribuinte.Text = "" Then
            Me.CmbContribuinte.SelectedValue = -1
        End If

    End Sub

    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp

        ' Pressing Delete in the combo clears its selection.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
        End If

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        Try
            ' Copies the combo's value into the text box. Any exception from the assignment is
            ' discarded.
            Me.TxtContribuinte.Text = CmbContribuinte.SelectedValue


        Catch ex As Exception

        End Try

    End Sub

    Private Sub RaTodos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaTodos.CheckedChanged

        If RaTodos.Checked = True Then

            ' Choosing all debts asks for confirmation with No as the default button. Refusing
            ' switches back to RaAbertoDA.
            If MsgBox("ATENÇÃO!!!! A seleção desta opção poderá substituir CDA(s) emitidas anteriormente, confirma a seleção desta opção mesmo assim?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                RaAbertoDA.Checked = True
            End If

        End If


    End Sub

    Private Sub RaExecutados_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaExecutados.CheckedChanged

    End Sub

    Private Sub RaExecutados_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaExecutados.Click

    End Sub

    Private Sub RaAbertoDA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaAbertoDA.CheckedChanged

    End Sub

    Private Sub RaAbertoDA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaAbertoDA.Click

        ' Each click on RaAbertoDA adds one. The eighth click enables RaExecutados and RaTodos,
        ' and later clicks pass 8 without repeating this.
        wcontaclik = wcontaclik + 1

        If wcontaclik = 8 Then

            RaExecutados.Enabled = True
            RaTodos.Enabled = True

        End If


    End Sub
End Class
