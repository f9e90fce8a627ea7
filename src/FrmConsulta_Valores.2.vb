' Lets the user pick a contributor, filter that contributor's debts, list them in GridItens,
' inspect one row in a detail panel and print the result as a Stimulsoft report. The contributor
' can be chosen three ways (typed code, combo box or the FrmPesquisaContribuinte dialog), and the
' handlers keep TxtContribuinte and CmbContribuinte mirroring each other. All data work goes
' through the single objConsulta_Valores instance. The form also reads shared globals such as
' WkCodFirma, WkCodUsuario and the report paths. Load fills the lists before any value is
' selected, and the detail and print actions require rows already in GridItens.
Imports System.Windows

Public Class FrmConsulta_Valores

    ''' <summary>
    ''' One instance serves every handler, so lookups, the debt query, detail loading, grid totals
    ''' and the report extract all run through the same object and whatever state it keeps between
    ''' calls.
    ''' </summary>
    Protected objConsulta_Valores As New dbConsulta_Valores

    ' Classes a serem instanciadas
    Protected objCor As New dbConfigCores


    Public Sub New()

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().

    End Sub

    ''' <summary>
    ''' A zero result from ValidaTextBox.SoNumeros marks the key as rejected, and setting Handled
    ''' keeps that character out of the box; the other KeyPress handlers below use the same pattern.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the code box, including when the Enter handling in
    ''' TxtContribuinte_KeyDown moves focus to pnParcelamento. A blank box is skipped, so clearing
    ''' the field never raises the message.
    ''' </summary>
    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        If TxtContribuinte.Text <> "" Then
            Dim wk_contrib As String
            ' The returned string decides the branch: an empty result is treated as a match and
            ' selects the contributor in the combo, and any other text shows the not-registered
            ' message.
            wk_contrib = objConsulta_Valores.BuscaContribuinte(TxtContribuinte.Text)
            If wk_contrib = "" Then
                ' CInt needs the text to be numeric, which the KeyPress filter above is there to
                ' ensure for typed input.
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emptying the code box also clears the combo selection, so the two controls never show
    ''' different contributors after a clear.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete clears both controls; clearing the text also triggers TxtContribuinte_TextChanged,
    ''' which resets the combo again harmlessly.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies the combo's value into the code box. Any exception from the assignment is ignored, so
    ''' during list binding or with no selection the text box simply keeps its previous text.
    ''' </summary>
    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Order matters here: colours are applied first, then AlimentaContribuinte and AlimentaSistema
    ''' run before any SelectedValue is assigned. If the lists were empty, the selections below
    ''' would have nothing to match.
    ''' </summary>
    Private Sub FrmConsulta_Valores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtCor As DataTable
        Dim contrib_divida As Color = Color.White
        Dim contrib_exerc As Color = Color.White
        Dim contrib_parc As Color = Color.White
        Dim contrib_cda As Color = Color.White
        Dim contrib_ajuiz As Color = Color.White

        ' Each returned row pairs a "chave" key with a "valor" colour name; keys outside the five
        ' listed are ignored.
        dtCor = objCor.BuscarCores()
        ' ChLancamento only becomes visible for this firm code, and Button1_Click only sends the
        ' launch flag when that box is checked.
        If WkCodFirma = 113 Then
            ChLancamento.Visible = True
        End If

        If WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If

        If dtCor.Rows.Count > 0 Then

            For Each dr As DataRow In dtCor.Rows

                Select Case (dr("chave"))
                    Case "DividaAtiva"
                        ' A value that is empty or a single space keeps the default white, so an
                        ' unset entry never reaches Color.FromName.
                        If dr("valor") <> " " And dr("valor") <> "" Then
                            contrib_divida = Color.FromName(dr("valor"))
                        End If

                    Case "DividaExercicio"
                        If dr("valor") <> " " And dr("valor") <> "" Then
                            contrib_exerc = Color.FromName(dr("valor"))
                        End If

                    Case "Parcelamento"
                        If dr("valor") <> " " And dr("valor") <> "" Then
                            contrib_parc = Color.FromName(dr("valor"))
                        End If

                    Case "CDA"
                        If dr("valor") <> " " And dr("valor") <> "" Then
                            contrib_cda = Color.FromName(dr("valor"))
                        End If

                    Case "Ajuizamento"
                        If dr("valor") <> " " And dr("valor") <> "" Then
                            contrib_ajuiz = Color.FromName(dr("valor"))
                        End If

                End Select
            Next
        End If

        pnDividaAtiva.BackColor = contrib_divida
        pnDividaExercicio.BackColor = contrib_exerc
        pnParc.BackColor = contrib_parc
        pnCDA.BackColor = contrib_cda
        pnAjuizamento.BackColor = contrib_ajuiz

        objConsulta_Valores.AlimentaContribuinte()
        objConsulta_Valores.AlimentaSistema()
        ' An empty TxtConsulta means a plain start with Limpar. Otherwise the form is opened with
        ' a preset: the text picks the pnParcelamento entry, the filters default to receivables
        ' with correction, fine and interest, and the contributor is looked up.
        If TxtConsulta.Text = "" Then
            objConsulta_Valores.Limpar()
        Else
            ' Val reads the leading number and yields 0 for non-numeric text, so "12abc" selects
            ' value 12 instead of raising an error.
            pnParcelamento.SelectedValue = CInt(Val(TxtConsulta.Text))
            objConsulta_Valores.Limpar1()
            RaReceber.Checked = True
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True
            Dim wk_contrib As Integer
            wk_contrib = objConsulta_Valores.BuscaContribuinteCadastro(pnParcelamento.SelectedValue, TxtCadastro.Text)
            ' A zero from BuscaContribuinteCadastro means no contributor was found for that system
            ' and registration. In that case any code already in the text box is used to select
            ' the combo.
            If wk_contrib <> 0 Then
                TxtContribuinte.Text = wk_contrib
                CmbContribuinte.SelectedValue = wk_contrib
            Else
                If TxtContribuinte.Text <> "" Then
                    CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
                End If
            End If
            ' Clearing the field consumes the preset, so later logic sees a plain form.
            TxtConsulta.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The frame is disabled and the loading picture shown before the query; Refresh forces the
    ''' repaint because ConsultaDivida runs on the UI thread and the form would not redraw until it
    ''' returns.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fLancamento As String = ""

        Frame.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        ' The launch flag is "S" only when both ChLancamento and RaTodos are checked; in every
        ' other case an empty string is passed.
        If ChLancamento.Checked = True And RaTodos.Checked = True Then
            fLancamento = "S"
        End If
        ' Passes every filter as raw text or check state, including empty strings for blank boxes.
        ' How blanks and ranges (initial/final registration and year) are interpreted is left to
        ' ConsultaDivida.
        objConsulta_Valores.ConsultaDivida(TxtContribuinte.Text, pnParcelamento.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtAnoFinal.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, RaTodos.Checked, RaPago.Checked, RaReceber.Checked, TxtVencimento.Text, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, chdivida.Checked, ChParcelamento.Checked, TxtAnoCertidao.Text, TxtNumeroCertidao.Text, ChCDA.Checked, fLancamento)

        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        Frame.Enabled = True
    End Sub

    ''' <summary>
    ''' Despite the handler's name, it is wired to pnParcelamento: Delete clears its selection,
    ''' which also matters because TxtCadastro_LostFocus needs that selection to look up a
    ''' contributor.
    ''' </summary>
    Private Sub CmbSistema_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles pnParcelamento.KeyUp
        If e.KeyCode = Keys.Delete Then
            pnParcelamento.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' The GroupAtualiza box is enabled only for open debts, matching Button3_Click, which only
    ''' builds the correction/fine/interest line for RaReceber.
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

    ''' <summary>
    ''' Resets through Limpar, hides the detail panel so a stale row is not shown, and returns focus
    ''' to the contributor code.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        objConsulta_Valores.Limpar()
        PainelDetalhar.Visible = False
        TxtContribuinte.Focus()
    End Sub

    ''' <summary>
    ''' Reloads the detail panel for the current row. Modules 6 and 88 add extra rows here, as in
    ''' Button4_Click.
    ''' </summary>
    Private Sub atualizadetalhe()
        ' Reads the key fields of GridItens.CurrentRow by column name, so renaming a grid column
        ' breaks this method. The cell values are converted implicitly into the typed locals.
        Dim wksistema As Integer
        Dim wkcadastro As Double
        Dim wkano As Integer
        Dim wkmes As Integer
        Dim wkparcela As Integer
        Dim wkcod_divida As Integer
        Dim wkcod_subdivida As Integer
        Dim wk_data_inclusao As String = ""

        ' With no rows there is no current row, so the whole load is skipped and the panel state
        ' stays unchanged.
        If GridItens.Rows.Count > 0 Then
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            TxtDescricao.Text = ""
            wksistema = Me.GridItens.CurrentRow.Cells("sistema").Value
            wkcadastro = Me.GridItens.CurrentRow.Cells("cadastro").Value
            wkano = Me.GridItens.CurrentRow.Cells("ano").Value
            wkmes = Me.GridItens.CurrentRow.Cells("mes").Value
            wkparcela = Me.GridItens.CurrentRow.Cells("parcela").Value
            wkcod_divida = Me.GridItens.CurrentRow.Cells("cddivida").Value
            wkcod_subdivida = Me.GridItens.CurrentRow.Cells("cdsubdivida").Value
            wk_data_inclusao = Me.GridItens.CurrentRow.Cells("data_inclusao").Value

            ' The base details always load. The extra loads for system codes 6 and 88 take only
            ' the registration, and the inclusion details load only when the row has a non-empty
            ' data_inclusao.
            objConsulta_Valores.AlimentaDetalhes(wksistema, wkcadastro, wkano, _
                                                  wkmes, wkparcela, wkcod_divida, wkcod_subdivida)

            If wksistema = 6 Then
                objConsulta_Valores.AlimentaDetalhesDiversas(wkcadastro)
            End If

            If wksistema = 88 Then
                objConsulta_Valores.AlimentaDetalhesEscrituracao(wkcadastro)
            End If


            If wk_data_inclusao <> "" Then
                objConsulta_Valores.AlimentaDetalhesInclusao(wksistema, wkcadastro, wkano, wkmes, wkparcela, wkcod_divida, wkcod_subdivida)
            End If

            PainelDetalhar.Visible = True
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the detail panel: hidden means load the current row's details and show it, visible
    ''' means just hide it. The loading steps repeat atualizadetalhe, so a change to one usually
    ''' needs the same change in the other.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim wksistema As Integer
        Dim wkcadastro As Double
        Dim wkano As Integer
        Dim wkmes As Integer
        Dim wkparcela As Integer
        Dim wkcod_divida As Integer
        Dim wkcod_subdivida As Integer
        Dim wk_data_inclusao As String = ""

        If PainelDetalhar.Visible = False Then

            If GridItens.Rows.Count > 0 Then
                PictureCarregando.Visible = True
                PictureCarregando.Refresh()
                TxtDescricao.Text = ""
                wksistema = Me.GridItens.CurrentRow.Cells("sistema").Value
                wkcadastro = Me.GridItens.CurrentRow.Cells("cadastro").Value
                wkano = Me.GridItens.CurrentRow.Cells("ano").Value
                wkmes = Me.GridItens.CurrentRow.Cells("mes").Value
                wkparcela = Me.GridItens.CurrentRow.Cells("parcela").Value
                wkcod_divida = Me.GridItens.CurrentRow.Cells("cddivida").Value
                wkcod_subdivida = Me.GridItens.CurrentRow.Cells("cdsubdivida").Value
                wk_data_inclusao = Me.GridItens.CurrentRow.Cells("data_inclusao").Value

                objConsulta_Valores.AlimentaDetalhes(wksistema, wkcadastro, wkano, _
                                                      wkmes, wkparcela, wkcod_divida, wkcod_subdivida)

                If wksistema = 6 Then
                    objConsulta_Valores.AlimentaDetalhesDiversas(wkcadastro)
                End If

                If wksistema = 88 Then
                    objConsulta_Valores.AlimentaDetalhesEscrituracao(wkcadastro)
                End If


                If wk_data_inclusao <> "" Then
                    objConsulta_Valores.AlimentaDetalhesInclusao(wksistema, wkcadastro, wkano, wkmes, wkparcela, wkcod_divida, wkcod_subdivida)
                End If


                PainelDetalhar.Visible = True
                PictureCarregando.Visible = False
                PictureCarregando.Refresh()
            End If

        Else
            PainelDetalhar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The print only runs with rows in the grid. DeletaDados clears this user's previous extract
    ''' before GravaExtrato writes a new one, and GravaExtrato returns either a generation code or
    ''' the literal "Erro".
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim wk_cod As String = ""
        Dim corrige As String = ""
        Dim multa As String = ""
        Dim juros As String = ""
        If GridItens.Rows.Count > 0 Then
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            objConsulta_Valores.DeletaDados(WkCodUsuario)
            wk_cod = objConsulta_Valores.GravaExtrato(TxtVencimento.Text)
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
            If wk_cod <> "Erro" Then
                Dim rel As New Stimulsoft.Report.StiReport

                ' The report template is chosen this way: with chexerc checked, the exercise
                ' layout is used without a question. Otherwise the user is asked whether to detail
                ' taxes, with No as the default button, and only the tax layout receives the total
                ' and paid-total variables.
                If chexerc.Checked = False Then
                    If MsgBox("Deseja detalhar tributos na impressão?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                        rel.Load(wk_caminho_rel + "\rel_consulta_geral.mrt")
                    Else
                        rel.Load(wk_caminho_rel + "\rel_consulta_geral_tributos.mrt")
                        rel.Dictionary.Variables.Item("total").Value = TxtValor.Text
                        rel.Dictionary.Variables.Item("total_pago").Value = TxtValorPago.Text
                    End If
                Else
                    rel.Load(wk_caminho_rel + "\rel_consulta_geral_exercicio.mrt")
                End If


                ' The template's own connections are dropped and replaced with one SQL source
                ' named "fonte_dados" built from rel_caminho, so the report reads from the
                ' database the program is configured for.
                rel.Dictionary.Databases.Clear()
                rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                rel.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

                ' The three radio buttons are exclusive, so exactly one of these blocks sets
                ' tipo_consulta. chdivida adds the "Somente D.A" suffix in each case.
                If RaTodos.Checked = True Then
                    If chdivida.Checked = False Then
                        rel.Dictionary.Variables.Item("tipo_consulta").Value = "Todos"
                    Else
                        rel.Dictionary.Variables.Item("tipo_consulta").Value = "Todos - Somente D.A"
                    End If
                End If

                If RaPago.Checked = True Then
                    If chdivida.Checked = False Then
                        rel.Dictionary.Variables.Item("tipo_consulta").Value = "Pago"
                    Else
                        rel.Dictionary.Variables.Item("tipo_consulta").Value = "Pago - Somente D.A"
                    End If

                End If

                ' Each check box becomes "S" or "N". For example, with correction and interest
                ' checked and fine unchecked, the line reads "Corre: S Multa: N Juros: S   Valor
                ' Atualizado até: " followed by TxtVencimento.
                If RaReceber.Checked = True Then
                    If ChCorrecao.Checked = True Then
                        corrige = "S"
                    Else
                        corrige = "N"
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
                        rel.Dictionary.Variables.Item("tipo_consulta").Value = "à Receber"
                    Else
                        rel.Dictionary.Variables.Item("tipo_consulta").Value = "à Receber - Somente D.A"
                    End If
                    rel.Dictionary.Variables.Item("atualizado").Value = "Corre: " & corrige & " Multa: " & multa & " Juros: " & juros & "   Valor Atualizado até: " & TxtVencimento.Text
                End If
                ' These parameters tie the report to this run: the user whose rows were cleared
                ' and rewritten, and the code GravaExtrato returned. CInt requires that code to be
                ' numeric, which holds whenever it is not "Erro".
                rel("wuser") = WkCodUsuario
                rel("wcodigogeracao") = CInt(wk_cod)
                rel.Compile()
                rel.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        Else
            MsgBox("Dívida Não Encontrada!")
        End If
    End Sub

    ''' <summary>
    ''' Both the system selection text and the registration must be filled. A zero result leaves the
    ''' contributor fields untouched rather than clearing them.
    ''' </summary>
    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        If pnParcelamento.Text <> "" And TxtCadastro.Text <> "" Then
            Dim wk_contrib As Integer
            wk_contrib = objConsulta_Valores.BuscaContribuinteCadastro(pnParcelamento.SelectedValue, TxtCadastro.Text)
            If wk_contrib <> 0 Then
                TxtContribuinte.Text = wk_contrib
                CmbContribuinte.SelectedValue = wk_contrib
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Under late binding the text is compared as a number. For example, "13" fails the upper bound
    ''' and is cleared with a message. Empty or non-numeric text raises a conversion error that is
    ''' silently caught, so a blank month is accepted.
    ''' </summary>
    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            If Not (TxtMes.Text >= 1 AndAlso TxtMes.Text <= 12) OrElse (TxtMes.Text = 0) Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each committed cell change recomputes the totals through SomarValorGrid; any error there is
    ''' ignored, so a failed sum leaves the previous totals shown.
    ''' </summary>
    Private Sub GridItens_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            objConsulta_Valores.SomarValorGrid()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Committing the edit right away makes a check-box cell raise CellValueChanged on the click
    ''' itself, instead of only after the cell loses focus, so the totals follow each tick
    ''' immediately.
    ''' </summary>
    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If Me.GridItens.IsCurrentCellDirty Then
            Me.GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Click fires after the box has toggled, so MarcarTodos receives the new state, selecting or
    ''' clearing every row at once.
    ''' </summary>
    Private Sub ch_sel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ch_sel.Click
        objConsulta_Valores.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub ch_sel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_sel.CheckedChanged
    End Sub

    Private Sub TxtAno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAno.TextChanged

    End Sub

    Private Sub TxtAnoFinal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnoFinal.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCadastroFin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Mirrors the combo into the code box on typing as well as on selection, again ignoring
    ''' conversion failures.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridItens_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    ''' <summary>
    ''' Clicking the grid only refreshes the details when the panel is already open, so the panel
    ''' follows the selected row without opening on its own.
    ''' </summary>
    Private Sub GridItens_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridItens.Click
        If PainelDetalhar.Visible = True Then
            atualizadetalhe()
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty box opens the search dialog; codContrib is read whatever the dialog
    ''' result. When a code comes back, or the box was already filled, focus moves to
    ''' pnParcelamento, which fires TxtContribuinte_LostFocus and validates the code there.
    ''' </summary>
    Private Sub TxtContribuinte_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtContribuinte.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter

                If TxtContribuinte.Text = "" Then
                    Dim pesquisa = New FrmPesquisaContribuinte()
                    Dim dr As DialogResult

                    dr = pesquisa.ShowDialog
                    Dim Pecodigo As String = pesquisa.codContrib


                    ' In Visual Basic a string equal to Nothing also equals "", so both tests
                    ' cover a cancelled search; focus simply returns to the code box.
                    If (Pecodigo = Nothing Or Pecodigo = "") Then
                        TxtContribuinte.Focus()
                    Else
                        TxtContribuinte.Text = Pecodigo
                        pnParcelamento.Focus()
                    End If
                Else
                    pnParcelamento.Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Despite its name, this button opens the contributor search. It sets the text and the combo
    ''' directly instead of relying on a focus change, and CInt requires the returned code to be
    ''' numeric.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim pesquisa = New FrmPesquisaContribuinte()
        Dim dr As DialogResult

        dr = pesquisa.ShowDialog
        Dim Pecodigo As String = pesquisa.codContrib


        If (Pecodigo = Nothing Or Pecodigo = "") Then
            TxtContribuinte.Focus()
        Else
            TxtContribuinte.Text = Pecodigo
            CmbContribuinte.SelectedValue = CInt(Pecodigo)
        End If
    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub TxtCadastroFinal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroFinal.TextChanged

    End Sub

    ''' <summary>
    ''' Same digit filter as the other boxes, keeping the final registration numeric like the
    ''' initial one.
    ''' </summary>
    Private Sub TxtCadastroFinal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroFinal.KeyPress
        Dim wkcode As Short
        Dim wkvalida As Short
        wkcode = Asc(e.KeyChar)
        wkvalida = ValidaTextBox.SoNumeros(wkcode)
        If wkvalida = 0 Then e.Handled = True
    End Sub
End Class
