Imports MySql.Data.MySqlClient


Imports System.Data
Imports System.Data.OleDb



''' <summary>
''' Event handlers for a debt lookup screen; every data operation goes through the single
''' objConsulta_Valores instance, and the form itself only passes it raw field text and checkbox
''' states. On load, legend colours come from objCor and the lists are filled. If the hidden
''' TxtConsulta holds a value, the form starts already filtered to that module and registration.
''' Typing, lookup dialogs and the contributor combo keep TxtContribuinte and CmbContribuinte in
''' step with each other. Button1 runs the query, the grid's selection checkboxes drive the totals,
''' Button4 toggles a detail panel for the current row, and Button3 writes an extract that a
''' Stimulsoft report then reads by generation code.
''' </summary>
Public Class FrmConsulta_Valores

    ''' <summary>
    ''' All handlers below share this one instance, so any state it holds (list sources, grid
    ''' contents, totals) carries across calls for the life of the form.
    ''' </summary>
    Protected objConsulta_Valores As New dbConsulta_Valores
    ''' <summary>
    ''' Used only in Load to read the legend colour table; each row is read by its chave and valor
    ''' columns.
    ''' </summary>
    Protected objCor As New dbConfigCores

    ''' <summary>
    ''' Keystroke filter: the key code goes through ValidaTextBox.SoNumeros, and a result of 0 means
    ''' the key is rejected, so setting e.Handled keeps it out of the text box. The other numeric
    ''' fields below use the same filter.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Runs the contributor check only when the field is not empty. An empty string returned by
    ''' BuscaContribuinte selects the matching combo item. Any other return is reported as an
    ''' unregistered contributor, and the field is cleared and refocused.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim wcontrib As String
            wcontrib = objConsulta_Valores.BuscaContribuinte(TxtContribuinte.Text)
            If wcontrib = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!", MsgBoxStyle.OkOnly)
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing the code also clears the combo selection, so the two controls never show different
    ''' contributors.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If (TxtContribuinte.Text = "") Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub


    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' Key code 46 is Keys.Delete. Pressing Delete in the combo clears both the selection and
        ' the typed code.
        If e.KeyCode = 46 Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' SelectedValue may be Nothing or may not convert to text while the list is being filled or
    ''' the text is edited freely; the empty Catch drops those failures and leaves the code field as
    ''' it was.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The legend panels default to White. A colour replaces that default only when its valor is
    ''' neither empty nor a single space, and the name is passed to Color.FromName as stored.
    ''' </summary>
    Private Sub FrmConsulta_Valores_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtTable As DataTable = objCor.BuscarCores
        Dim wcordivida As Color = Color.White
        Dim wcordivida0 As Color = Color.White
        Dim wcorparcelamento As Color = Color.White
        Dim wcorcda As Color = Color.White
        Dim wcorajuizamento As Color = Color.White

        ' The launch-control checkbox is shown only when WkCodFirma equals 113; otherwise it stays
        ' hidden as set in the designer, and Button1 never sends "S".
        If WkCodFirma = 113 Then ChLancamento.Visible = True

        ' When this global is "Sim", the contributor label is renamed; the lookups themselves do
        ' not change.
        If WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If

        If dtTable.Rows.Count > 0 Then
            For Each drg As DataRow In dtTable.Rows
                Select Case drg("chave")
                    Case "DividaAtiva"
                        If drg("valor") <> " " And drg("valor") <> "" Then
                            wcordivida = Color.FromName(drg("valor"))
                        End If

                    Case "DividaExercicio"
                        If drg("valor") <> " " And drg("valor") <> "" Then
                            wcordivida0 = Color.FromName(drg("valor"))
                        End If

                    Case "Parcelamento"
                        If drg("valor") <> " " And drg("valor") <> "" Then
                            wcorparcelamento = Color.FromName(drg("valor"))
                        End If

                    Case "CDA"
                        If drg("valor") <> " " And drg("valor") <> "" Then
                            wcorcda = Color.FromName(drg("valor"))
                        End If

                    Case "Ajuizamento"
                        If drg("valor") <> " " And drg("valor") <> "" Then
                            wcorajuizamento = Color.FromName(drg("valor"))
                        End If

                End Select
            Next
        End If
        pnDividaAtiva.BackColor = wcordivida
        pnDividaExercicio.BackColor = wcordivida0
        pnParc.BackColor = wcorparcelamento
        pnCDA.BackColor = wcorcda
        pnAjuizamento.BackColor = wcorajuizamento

        ' Both lists are filled before either branch below, because the preset branch selects
        ' pnParcelamento by value and that needs the module list to be present.
        objConsulta_Valores.AlimentaContribuinte()
        objConsulta_Valores.AlimentaSistema()
        ' With an empty TxtConsulta the form opens blank. Otherwise it presets the module, resets
        ' with Limpar1, forces the open-debts view with all three update options, resolves the
        ' contributor from the registration, and clears TxtConsulta so this runs only once.
        If TxtConsulta.Text = "" Then
            objConsulta_Valores.Limpar()
        Else
            pnParcelamento.SelectedValue = TxtConsulta.Text
            objConsulta_Valores.Limpar1()
            RaReceber.Checked = True
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True

            Dim wcod As Integer
            wcod = objConsulta_Valores.BuscaContribuinteCadastro(pnParcelamento.SelectedValue, TxtCadastro.Text)
            ' A return of 0 means no contributor was found for the module and registration; in
            ' that case any code already in TxtContribuinte is used to select the combo.
            If wcod <> 0 Then
                TxtContribuinte.Text = wcod
                CmbContribuinte.SelectedValue = wcod
            Else
                If TxtContribuinte.Text <> "" Then
                    CmbContribuinte.SelectedValue = TxtContribuinte.Text
                End If
            End If
            TxtConsulta.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' The query runs synchronously on the UI thread. Disabling Frame stops edits during the query,
    ''' and Refresh paints the loading picture at once, because no paint messages are handled until
    ''' ConsultaDivida returns.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fl_lanc As String = ""
        Frame.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        If ChLancamento.Checked = True And RaTodos.Checked = True Then
            fl_lanc = "S"
        End If

        ' All filters are passed as raw text or Boolean values, including the date picker's text,
        ' so empty fields reach ConsultaDivida as empty strings.
        objConsulta_Valores.ConsultaDivida(TxtContribuinte.Text, pnParcelamento.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, RaTodos.Checked, RaPago.Checked, RaReceber.Checked, TxtVencimento.Text, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, chdivida.Checked, ChParcelamento.Checked, TxtAnoCertidao.Text, TxtNumeroCertidao.Text, ChCDA.Checked, fl_lanc)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Frame.Enabled = True

    End Sub

    Private Sub CmbSistema_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pnParcelamento.KeyUp
        If e.KeyCode = 46 Then
            pnParcelamento.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' GroupAtualiza (update date and correction, fine and interest) is enabled only for the
    ''' open-debts view. These handlers do not test Checked, so they run both when a button is
    ''' checked and when it is unchecked.
    ''' </summary>
    Private Sub RaReceber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaReceber.CheckedChanged
        GroupAtualiza.Enabled = True
        LblDebito.Text = "Débitos em Aberto"
    End Sub

    Private Sub RaPago_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaPago.CheckedChanged
        GroupAtualiza.Enabled = False
        LblDebito.Text = "Débitos Pagos"
    End Sub

    Private Sub RaTodos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RaTodos.CheckedChanged
        GroupAtualiza.Enabled = False
        LblDebito.Text = "Débitos em Aberto/Pagos"
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        objConsulta_Valores.Limpar()
        PainelDetalhar.Visible = False
        TxtContribuinte.Focus()
    End Sub
    ''' <summary>
    ''' Reloads the detail panel for the current grid row when the panel is already open;
    ''' GridItens_Click calls it. It reads the same key cells as Button4_Click, and also calls
    ''' AlimentaDetalhesDiversas for sistema 6.
    ''' </summary>
    Private Sub atualizadetalhe()
        Dim sistema As Integer
        Dim cadastro As Double
        Dim ano As Integer
        Dim mes As Integer
        Dim parcela As Integer
        Dim cddivida As Integer
        Dim cdsubdivida As Integer
        Dim datainclusao As String = ""


        If GridItens.Rows.Count > 0 Then
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            TxtDescricao.Text = ""
            sistema = GridItens.CurrentRow.Cells("sistema").Value
            ' cadastro is read as Double rather than Integer, which allows registration or guide
            ' numbers beyond the Integer range.
            cadastro = GridItens.CurrentRow.Cells("cadastro").Value
            ano = GridItens.CurrentRow.Cells("ano").Value
            mes = GridItens.CurrentRow.Cells("mes").Value
            parcela = GridItens.CurrentRow.Cells("parcela").Value
            cddivida = GridItens.CurrentRow.Cells("cddivida").Value
            cdsubdivida = GridItens.CurrentRow.Cells("cdsubdivida").Value
            datainclusao = GridItens.CurrentRow.Cells("data_inclusao").Value

            objConsulta_Valores.AlimentaDetalhes(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
            If sistema = 6 Then
                objConsulta_Valores.AlimentaDetalhesDiversas(cadastro)
            End If
            ' Module 88 rows also load bookkeeping details for the same registration.
            If sistema = 88 Then
                objConsulta_Valores.AlimentaDetalhesEscrituracao(cadastro)
            End If

            ' Inclusion details are loaded only when the row's data_inclusao cell is not empty.
            If datainclusao <> "" Then
                objConsulta_Valores.AlimentaDetalhesInclusao(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
            End If

            PainelDetalhar.Visible = True
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Toggles the detail panel: it loads data only when the panel is hidden, and hides the panel
    ''' when it is already visible.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim sistema As Integer
        Dim cadastro As Double
        Dim ano As Integer
        Dim mes As Integer
        Dim parcela As Integer
        Dim cddivida As Integer
        Dim cdsubdivida As Integer
        Dim datainclusao As String = ""

        If PainelDetalhar.Visible = False Then
            If GridItens.Rows.Count > 0 Then
                PictureCarregando.Visible = True
                PictureCarregando.Refresh()
                TxtDescricao.Text = ""

                sistema = GridItens.CurrentRow.Cells("sistema").Value
                cadastro = GridItens.CurrentRow.Cells("cadastro").Value
                ano = GridItens.CurrentRow.Cells("ano").Value
                mes = GridItens.CurrentRow.Cells("mes").Value
                parcela = GridItens.CurrentRow.Cells("parcela").Value
                cddivida = GridItens.CurrentRow.Cells("cddivida").Value
                cdsubdivida = GridItens.CurrentRow.Cells("cdsubdivida").Value
                datainclusao = GridItens.CurrentRow.Cells("data_inclusao").Value

                objConsulta_Valores.AlimentaDetalhes(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
                If sistema = 6 Then
                    objConsulta_Valores.AlimentaDetalhesDiversas(cadastro)
                End If
                If sistema = 88 Then
                    objConsulta_Valores.AlimentaDetalhesEscrituracao(cadastro)
                End If
                If datainclusao <> "" Then
                    objConsulta_Valores.AlimentaDetalhesInclusao(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
                End If
                PainelDetalhar.Visible = True
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
            End If
        Else
            PainelDetalhar.Visible = False
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim wcodgeracao As String = ""
        Dim multa As String = ""
        Dim correcao As String = ""
        Dim juros As String = ""

        ' With an empty grid nothing is written and a not-found message is shown.
        If GridItens.Rows.Count > 0 Then
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            ' The user's previous extract rows are deleted first, so the report, which is filtered
            ' by user and generation code, shows only this run. GravaExtrato returns either a
            ' generation code or the text "Erro".
            objConsulta_Valores.DeletaDados(WkCodUsuario)
            wcodgeracao = objConsulta_Valores.GravaExtrato(TxtVencimento.Text)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            If wcodgeracao <> "Erro" Then
                Dim Stimulsoft As New Stimulsoft.Report.StiReport

                ' Template choice: AC. Exerc. ticked uses the per-year template. Otherwise the
                ' user is asked whether to itemise taxes, with No as the default button. The
                ' itemised template also takes the on-screen totals as text.
                If chexerc.Checked = False Then
                    If MsgBox("Deseja detalhar tributos na impressão?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then
                        Stimulsoft.Load(CadSis.wk_caminho_rel & "\rel_consulta_geral.mrt")
                    Else
                        Stimulsoft.Load(CadSis.wk_caminho_rel & "\rel_consulta_geral_tributos.mrt")
                        Stimulsoft.Dictionary.Variables("total").Value = TxtValor.Text
                        Stimulsoft.Dictionary.Variables("total_pago").Value = TxtValorPago.Text
                    End If
                Else
                    Stimulsoft.Load(CadSis.wk_caminho_rel & "\rel_consulta_geral_exercicio.mrt")
                End If
                ' The template's stored connections are replaced with a single SQL source named
                ' fonte_dados, built from CadSis.rel_caminho.
                Stimulsoft.Dictionary.Databases.Clear()
                Stimulsoft.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                Stimulsoft.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                ' Only one of the three radios is checked, so exactly one of these blocks sets
                ' tipo_consulta. The D.A suffix is added when the active-debt filter is on.
                If RaTodos.Checked Then
                    If chdivida.Checked = False Then
                        Stimulsoft.Dictionary.Variables("tipo_consulta").Value = "Todos"
                    Else
                        Stimulsoft.Dictionary.Variables("tipo_consulta").Value = "Todos - Somente D.A"
                    End If
                End If
                If RaPago.Checked Then
                    If chdivida.Checked = False Then
                        Stimulsoft.Dictionary.Variables("tipo_consulta").Value = "Pago"
                    Else
                        Stimulsoft.Dictionary.Variables("tipo_consulta").Value = "Pago - Somente D.A"
                    End If
                End If
                If RaReceber.Checked Then

                    If ChCorrecao.Checked = True Then
                        correcao = "S"
                    Else
                        correcao = "N"
                    End If
                    If ChMulta.Checked = True Then
                        multa = "S"
                    Else
                        multa = "N"
                    End If
                    If ChJuros.Checked = True Then
                        juros = "S"
                    Else
                        juros = "N"
                    End If
                    If chdivida.Checked = False Then
                        Stimulsoft.Dictionary.Variables("tipo_consulta").Value = "à Receber"
                    Else
                        Stimulsoft.Dictionary.Variables("tipo_consulta").Value = "à Receber - Somente D.A"
                    End If
                    ' Only the open-debts report gets this line. For example, with correction and
                    ' interest ticked and fine unticked it reads "Corre: S Multa: N Juros: S
                    ' Valor Atualizado até: " followed by the picker's text.
                    Stimulsoft.Dictionary.Variables("atualizado").Value = "Corre: " & correcao & " Multa: " & multa & " Juros: " & juros & "   Valor Atualizado até: " & TxtVencimento.Text
                End If
                Stimulsoft("wuser") = WkCodUsuario
                ' CInt needs a numeric code; the "Erro" case has already been routed to the else
                ' branch.
                Stimulsoft("wcodigogeracao") = CInt(wcodgeracao)
                Stimulsoft.Compile()
                Stimulsoft.Show()
            Else
                MsgBox("Erro na geração do relatório!", MsgBoxStyle.OkOnly)
            End If

        Else
            MsgBox("Dívida Não Encontrada!", MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' The module is checked through its displayed text, but the lookup uses SelectedValue. A
    ''' result of 0 leaves the contributor fields untouched.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        If pnParcelamento.Text <> "" And TxtCadastro.Text <> "" Then
            Dim wcod As Integer
            wcod = objConsulta_Valores.BuscaContribuinteCadastro(pnParcelamento.SelectedValue, TxtCadastro.Text)
            If wcod <> 0 Then
                TxtContribuinte.Text = wcod
                CmbContribuinte.SelectedValue = wcod
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' VB converts the text to a number for these comparisons. For example, "13" gives 13 &gt; 12,
    ''' so the field is cleared and the warning shown. Empty or non-numeric text throws on
    ''' conversion, and the empty Catch leaves that text as it is.
    ''' </summary>
    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            If TxtMes.Text < 1 Or TxtMes.Text > 12 Or TxtMes.Text = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Every committed cell change, including ticking the selection column, recalculates the
    ''' totals.
    ''' </summary>
    Private Sub GridItens_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            objConsulta_Valores.SomarValorGrid()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A checkbox cell stays dirty and raises no CellValueChanged until it is committed. Committing
    ''' as soon as it becomes dirty makes each tick update the totals immediately, not only when the
    ''' current cell moves.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty = True Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Click is used rather than CheckedChanged, so MarcarTodos runs only on user clicks and not
    ''' when Checked is set in code.
    ''' </summary>
    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        objConsulta_Valores.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub ch_sel_CheckedChanged(sender As Object, e As EventArgs) Handles ch_sel.CheckedChanged

    End Sub

    Private Sub TxtAno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub TxtAnoFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoFinal.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCadastroFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Typing in the combo text also pushes its current SelectedValue into the code field; the
    ''' empty Catch drops values that cannot convert.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    ''' <summary>
    ''' Moving between rows while the panel is open refreshes its contents; while the panel is
    ''' closed, clicks do nothing.
    ''' </summary>
    Private Sub GridItens_Click(sender As Object, e As EventArgs) Handles GridItens.Click
        If PainelDetalhar.Visible = True Then
            atualizadetalhe()
        End If
    End Sub

    Private Sub TxtContribuinte_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtContribuinte.KeyDown
        Select Case e.KeyCode

            ' Enter on an empty field opens the search dialog. codContrib is read whatever the
            ' dialog result is, so a closed dialog counts the same as an empty choice. Moving
            ' focus to pnParcelamento fires TxtContribuinte's LostFocus, which validates the code
            ' and selects the combo item.
            Case Keys.Enter
                If TxtContribuinte.Text = "" Then
                    Dim dialogo As New FrmPesquisaContribuinte()
                    Dim myDialogResult As DialogResult
                    myDialogResult = dialogo.ShowDialog()
                    ' Se o usuário fechar o diálogo
                    Dim cod = dialogo.codContrib
                    If cod = Nothing Or cod = "" Then

                        TxtContribuinte.Focus()

                    Else
                        TxtContribuinte.Text = cod

                        pnParcelamento.Focus()

                    End If
                Else
                    pnParcelamento.Focus()
                End If


        End Select
    End Sub

    ''' <summary>
    ''' Opens the same search dialog, but selects the combo directly instead of relying on
    ''' LostFocus, because focus does not leave the code field here.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim dialogo As New FrmPesquisaContribuinte()
        Dim myDialogResult As DialogResult
        myDialogResult = dialogo.ShowDialog()
        ' Se o usuário fechar o diálogo
        Dim cod = dialogo.codContrib
        If cod = Nothing Or cod = "" Then

            TxtContribuinte.Focus()

        Else
            TxtContribuinte.Text = cod

            CmbContribuinte.SelectedValue = cod


        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub TxtCadastroFinal_TextChanged(sender As Object, e As EventArgs) Handles TxtCadastroFinal.TextChanged

    End Sub

    ''' <summary>
    ''' Same digit-only filter as the other numeric fields, applied to the final registration of the
    ''' range.
    ''' </summary>
    Private Sub TxtCadastroFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        Tecla = ValidaTextBox.SoNumeros(Tecla)
        If Tecla = 0 Then e.Handled = True

    End Sub
End Class
