' Saves edits to an existing service invoice. The save handler reads every form field, works out a
' due date, overwrites the stored invoice, logs the invoice's previous state, and then updates and
' logs each service line. The invoice row and its services are read from dbNfse before anything is
' written. That snapshot feeds both the log and the restore path. The steps run in a fixed order:
' snapshot, invoice update, log, services. A failed log writes the snapshot back, and services are
' touched only after the log succeeds. A DevExpress wait form shows progress and is closed on
' every exit from the Try.
Imports System.ServiceModel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraSplashScreen
Imports Newtonsoft.Json
Imports RestSharp

Partial Public Class FrmNfseAlteracao
    Inherits Form

    ''' <summary>
    ''' Runs the whole save as one pass on the UI thread. Every step waits on dbNfse, so the
    ''' DoEvents calls keep the wait form painting between steps. Whatever the outcome inside the
    ''' Try, the form is cleared and reset at the end.
    ''' </summary>
    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        ' This zero check runs before ValidarPost and before the wait form is shown. A zero total
        ' stops here with no reset of the form, so the user can correct the value.
        If CDbl(txtValorServicos.Text) = 0 Then
            MsgBox("Valor total dos serviços inválido!", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' When ValidarPost returns False, nothing below runs: no wait form, no database access,
        ' and no form reset.
        If ValidarPost() = True Then
            ' The wait form is opened here, and each branch inside the Try closes it with
            ' SplashScreenManager.CloseForm before its message box. Any new exit path must close
            ' it too.
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Try
            Application.DoEvents()

            SplashScreenManager.Default.SetWaitFormDescription("Lendo os valores do formulário")
            Application.DoEvents()
            ' nota is the key used for both lookups, for the update and for the service log. Any
            ' CInt or Parse failure from here down lands in the Catch before anything is written.
            Dim nota = CInt(txtNfseID.Text) 'nota transmitida para atualizar
            Dim idNfse = CInt(txtNfseNum.Text)
            Dim idNfseSubstituida = CInt(txtNfseNumSubstituida.Text)
            Dim codVerificacao = txtNfseCodigoVerificacao.Text
            Dim competencia = dtpCompetencia.Value
            Dim emissao = dtpEmissao.Value

            Dim prestCnpj = txtPrestadorDoc.Text
            Dim prestNomeFantasia = txtPrestadorNomeFantasia.Text
            Dim prestRazaoSocial = txtPrestadorRazaoSocial.Text
            Dim prestInscricaoMunicipal = txtPrestadorInscricaoMunicipal.Text
            Dim prestInscricaoEstadual = txtPrestadorInscricaoEstadual.Text
            Dim prestLogr = txtPrestadorLogradouro.Text
            Dim prestNumero = txtPrestadorNumero.Text
            Dim prestComplemento = txtPrestadorComplemento.Text
            Dim prestBairro = txtPrestadorBairro.Text
            Dim prestCidadeCod = CInt(txtPrestadorCidadeCod.Text)
            ' The city text is split on hyphens and only the second piece is kept. For example
            ' "A-B" gives "B", and "A-B-C" also gives "B". Text with no hyphen throws, which is
            ' handled by the Catch.
            Dim prestCidade = txtPrestadorCidade.Text.Split("-")(1)
            ' The postal code is stored as digits only. For example "12345-678" becomes
            ' "12345678".
            Dim prestCep = Replace(txtPrestadorCep.Text, "-", "")
            Dim prestTel = txtPrestadorTelefone.Text
            Dim prestMail = txtPrestadorEmail.Text

            Dim tomadDocumento = txtTomadorCpfCnpj.Text
            Dim tomadNomeRazao = txtTomadorRazaoSocial.Text
            Dim tomadInscricaoMunic = txtTomadorInscricaoMunicipal.Text
            Dim tomadInscricaoEstadual = txtTomadorInscricaoEstadual.Text
            Dim tomadEndLogr = txtTomadorLogradouro.Text
            Dim tomadEndNumero = txtTomadorNumero.Text
            Dim tomadEndComplemento = txtTomadorComplemento.Text
            Dim tomadEndBairro = txtTomadorBairro.Text
            Dim tomadEndCidadeCod = CInt(txtTomadorCidadeCod.Text)
            Dim tomadEndCidadeIbge = CInt(txtTomadorCidadeIbge.Text)
            ' The tomador city follows the same split rule as the prestador city above: second
            ' hyphen piece only.
            Dim tomadEndCidade = txtTomadorCidade.Text.Split("-")(1)
            Dim tomadEndCep = Replace(txtTomadorCep.Text, "-", "")
            Dim tomadTel = txtTomadorTelefone.Text
            Dim tomadMail = txtTomadorEmail.Text

            Dim issExigibilidade = CInt(cboExigibilidade.SelectedValue)
            Dim issNumProc = txtNumeroProcesso.Text
            Dim regimeTrib = CInt(cboRegime.SelectedValue)
            Dim incentivoFiscal = CInt(cboIncentivoFiscal.SelectedValue)
            Dim simples = CInt(cboOptanteSimples.SelectedValue)
            Dim issIncUf = CStr(cboIncidenciaUF.SelectedValue)
            ' The incidence city pair stays Nothing when txtIncidencia is empty, so the update
            ' receives nulls. Both values are set together, never just one.
            Dim issIncCidadeBR As Integer? = Nothing
            Dim issIncCidadeCod As Integer? = Nothing
            If txtIncidencia.Text <> "" Then
                issIncCidadeBR = CInt(txtIncidencia.Text)
                ' CType to Integer? turns a SelectedValue of Nothing into Nothing instead of zero.
                issIncCidadeCod = CType(cboIncidenciaCidade.SelectedValue, Integer?)
            End If
            Dim servMunPrestUf = CStr(cboPrestacaoUF.SelectedValue)
            Dim servMunPrestCidadeBR = CInt(txtPrestacao.Text)
            Dim servMunPrestCidadeCod = CInt(cboPrestacaoCidade.SelectedValue)
            Dim servCodCnae = CInt(cboCNAE.SelectedValue)
            Dim servCodServComb = CInt(cboServico.SelectedValue)

            ' Decimal.Parse uses the current culture's decimal separator. Empty text throws and
            ' goes to the Catch, so every value box must hold a number.
            Dim valoresBasePis = Decimal.Parse(txtBasePIS.Text)
            Dim valoresAliquotaPis = Decimal.Parse(txtAliquotaPIS.Text)
            Dim valoresValorPis = CDec(txtValorPIS.Text)

            Dim valoresBaseCofins = Decimal.Parse(txtBaseCOFINS.Text)
            Dim valoresAliquotaCofins = Decimal.Parse(txtAliquotaCOFINS.Text)
            Dim valoresValorCofins = Decimal.Parse(txtValorCOFINS.Text)

            Dim valoresBaseInss = Decimal.Parse(txtBaseINSS.Text)
            Dim valoresAliquotaInss = Decimal.Parse(txtAliquotaINSS.Text)
            Dim valoresValorInss = Decimal.Parse(txtValorINSS.Text)

            Dim valoresBaseIrrf = Decimal.Parse(txtBaseIR.Text)
            Dim valoresAliquotaIrrf = Decimal.Parse(txtAliquotaIR.Text)
            Dim valoresValorIrrf = Decimal.Parse(txtValorIR.Text)

            Dim valoresBaseCsll = Decimal.Parse(txtBaseCSLL.Text)
            Dim valoresAliquotaCsll = Decimal.Parse(txtAliquotaCSLL.Text)
            Dim valoresValorCsll = Decimal.Parse(txtValorCSLL.Text)

            Dim valoresDescontoIncond = Decimal.Parse(txtDescontoCondicionado.Text)
            Dim valoresDescontoCond = Decimal.Parse(txtDescontoIncondicionado.Text)
            Dim valoresOutrasRetencoes = Decimal.Parse(txtOutrasRetencoes.Text)

            Dim servVlrDeducao = Decimal.Parse(txtValorDeducoes.Text)
            Dim servValor = Decimal.Parse(txtValorServicos.Text)
            Dim servBaseCalc = Decimal.Parse(txtBaseCalculo.Text)
            Dim servAliquota = Decimal.Parse(txtAliquota.Text)  'iss base e valor
            Dim servValorIss = Decimal.Parse(txtValorISS.Text)

            ' The retention flag is taken from the combo as an integer code. The retained amount
            ' is parsed separately from its own box below.
            Dim servIssRetido = CInt(cboRetido.SelectedValue)     'iss retido
            Dim valoresIssRetido = Decimal.Parse(txtValorISSRetido.Text)
            Dim valoresValorRecolher = Decimal.Parse(txtValorRecolher.Text)

            Dim servValorTributos = Decimal.Parse(txtValorTributos.Text)
            Dim valorLiq = Decimal.Parse(txtValorLiquido.Text)

            Dim infomAdicObra = txtCodigoObra.Text
            Dim infomAdicArt = txtArt.Text
            Dim infomAdicInfo = txtInformacoesAdicionais.Text

            '--------------------vencimento----------------------
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Calculando vencimento")
            ' The day is looked up for the current calendar year, not the competence year. As a
            ' string, it is converted implicitly when compared with diasNoMes and when used as the
            ' day of the date.
            Dim diaDeRecolhimento As String = dbNfse.BuscarDiaRecolhimentoImposto("DiaRecolhimentoImposto", Date.Now.Year)
            Dim diasNoMes = Date.DaysInMonth(competencia.Year, competencia.Month) 'retorna quantidade de dias no mês

            Dim vencimento As Date
            ' Example: day "31" with competence February 2024 gives diasNoMes 29, so the date is
            ' 29 Feb 2024, and adding a month gives 29 Mar 2024.
            If diaDeRecolhimento > diasNoMes Then  'se o vencimento for maior que o número de dias no mês considera o último dia
                Dim newDateF = New Date(competencia.Year, competencia.Month, diasNoMes)
                newDateF = newDateF.Date
                vencimento = newDateF.AddMonths(1) 'pra acrescentar o mês em que foi gerado

            Else
                ' Example: day "10" with competence March 2024 gives 10 Mar 2024, then 10 Apr
                ' 2024. AddMonths clamps the day, so 31 Jan 2024 plus one month becomes 29 Feb
                ' 2024.
                Dim newDate = CDate(New Date(competencia.Year, competencia.Month, diaDeRecolhimento))
                newDate = newDate.Date
                vencimento = newDate.AddMonths(1) 'pra acrescentar o mês em que foi gerado
            End If

            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Buscando nota no banco de dados")

            ' Both snapshots must be read before AtualizarNfse. The log and the restore need the
            ' values as they were, and reading after the update would return the new ones. Rows(0)
            ' below expects at least one row.
            Dim notas As DataTable = dbNfse.BuscarNotas(nota)
            ' The old service rows are kept so that each updated line can be logged with its
            ' values from before the update.
            Dim notasServicos As DataTable = dbNfse.BuscarNfseServicos(nota)

                Application.DoEvents()
                SplashScreenManager.Default.SetWaitFormDescription("Atualizando nota")

                ' Only form values go into the update. The snapshot is not used here. The argument
                ' order must match the restore call in the Else branch, which uses the same
                ' method.
                Dim atualizarNfse As Integer = dbNfse.AtualizarNfse(nota, competencia, emissao, prestCnpj, prestRazaoSocial, prestNomeFantasia, prestLogr, prestNumero, prestComplemento, prestBairro, prestCidadeCod, prestCidade, prestCep, prestMail, prestTel, prestInscricaoEstadual, prestInscricaoMunicipal, tomadDocumento, tomadNomeRazao, tomadInscricaoMunic, tomadInscricaoEstadual,
                                tomadEndLogr, tomadEndNumero, tomadEndComplemento, tomadEndBairro, tomadEndCidadeIbge, tomadEndCidadeCod, tomadEndCidade, tomadEndCep, tomadMail, tomadTel, issExigibilidade, issNumProc, regimeTrib, incentivoFiscal, simples, issIncCidadeBR, issIncCidadeCod, servMunPrestCidadeBR, servMunPrestCidadeCod, servCodCnae, servCodServComb,
                                valoresBasePis, valoresAliquotaPis, valoresValorPis, valoresBaseCofins, valoresAliquotaCofins, valoresValorCofins, valoresBaseInss, valoresAliquotaInss, valoresValorInss, valoresBaseIrrf, valoresAliquotaIrrf, valoresValorIrrf, valoresBaseCsll, valoresAliquotaCsll, valoresValorCsll, valoresDescontoCond, valoresDescontoIncond, valoresOutrasRetencoes, servVlrDeducao, servValor, servAliquota, servValorIss, servIssRetido, valoresIssRetido, valoresValorRecolher, infomAdicObra,
                                infomAdicArt, infomAdicInfo, vencimento)

                ' A positive return is treated as success. Zero or less skips the log and services
                ' and shows the update error instead.
                If atualizarNfse > 0 Then
                    Application.DoEvents()
                    SplashScreenManager.Default.SetWaitFormDescription("Gravando log no banco de dados")

                    ' These nullable holders start as Nothing. They receive a value only when the
                    ' snapshot column is not DBNull, and the same variables are reused by the
                    ' restore call.
                    Dim tomadMunicPrestBR As Integer? = Nothing
                    Dim tomadMunicPrestCod As Integer? = Nothing
                    Dim valoresBaseCalcPis As Decimal? = Nothing
                    Dim valoresBaseCalcCofins As Decimal? = Nothing
                    Dim valoresBaseCalcInss As Decimal? = Nothing
                    Dim valoresBaseCalcIrrf As Decimal? = Nothing
                    Dim valoresBaseCalcCsll As Decimal? = Nothing

                    ' These columns may be DBNull in the stored invoice, so they are passed on as
                    ' Nothing. The number, dates and provider document, which may be null too, go
                    ' as read; BuscarNotas gives every other column a value.
                    If IsDBNull(notas.Rows(0)!MunicipioIncidencia) = False Then
                        tomadMunicPrestBR = CType(notas.Rows(0)!MunicipioIncidencia, Integer?)
                    End If
                    If IsDBNull(notas.Rows(0)!MunicipioIncidenciaCod) = False Then
                        tomadMunicPrestCod = CType(notas.Rows(0)!MunicipioIncidenciaCod, Integer?)
                    End If

                    If IsDBNull(notas.Rows(0)!BaseCalculoPis) = False Then
                        valoresBaseCalcPis = CType(notas.Rows(0)!BaseCalculoPis, Decimal?)
                    End If
                    If IsDBNull(notas.Rows(0)!BaseCalculoCofins) = False Then
                        valoresBaseCalcCofins = CType(notas.Rows(0)!BaseCalculoCofins, Decimal?)
                    End If
                    If IsDBNull(notas.Rows(0)!BaseCalculoInss) = False Then
                        valoresBaseCalcInss = CType(notas.Rows(0)!BaseCalculoInss, Decimal?)
                    End If
                    If IsDBNull(notas.Rows(0)!BaseCalculoIr) = False Then
                        valoresBaseCalcIrrf = CType(notas.Rows(0)!BaseCalculoIr, Decimal?)
                    End If
                    If IsDBNull(notas.Rows(0)!BaseCalculoCsll) = False Then
                        valoresBaseCalcCsll = CType(notas.Rows(0)!BaseCalculoCsll, Decimal?)
                    End If

                    ' The log records the snapshot, meaning the state before this edit, along with
                    ' WkCodUsuario. Its return value is used as the log key for each service log
                    ' below, so it must be positive for the services to be processed.
                    Dim gravarLogNfse = dbNfse.GravarLogNfse(CInt(notas.Rows(0)!ID), notas.Rows(0)!NumeroNfs, CStr(notas.Rows(0)!CodigoVerificacao), notas.Rows(0)!Competencia, CInt(notas.Rows(0)!NumeroNfsSubstituida), notas.Rows(0)!DataEmissaoNfs, notas.Rows(0)!PrestadorCpfCnpj, CStr(notas.Rows(0)!PrestadorRazaoSocial), CStr(notas.Rows(0)!PrestadorNomeFantasia), CStr(notas.Rows(0)!PrestadorEndereco), CStr(notas.Rows(0)!PrestadorEnderecoNumero), CStr(notas.Rows(0)!PrestadorEnderecoComplemento), CStr(notas.Rows(0)!PrestadorEnderecoBairro), CInt(notas.Rows(0)!PrestadorEnderecoCidade), CStr(notas.Rows(0)!PrestadorEnderecoUF), CStr(notas.Rows(0)!PrestadorEnderecoCep), CStr(notas.Rows(0)!PrestadorEmail), CStr(notas.Rows(0)!PrestadorTelefone), CStr(notas.Rows(0)!PrestadorInscricaoEstadual), CStr(notas.Rows(0)!PrestadorInscricaoMunicipal), CStr(notas.Rows(0)!TomadorCpfCnpj),
                                CStr(notas.Rows(0)!TomadorRazaoSocial), CStr(notas.Rows(0)!TomadorInscricaoMunicipal), CStr(notas.Rows(0)!TomadorInscricaoEstadual), CStr(notas.Rows(0)!TomadorEndereco), CStr(notas.Rows(0)!TomadorEnderecoNumero), CStr(notas.Rows(0)!TomadorEnderecoComplemento), CStr(notas.Rows(0)!TomadorEnderecoBairro), CInt(notas.Rows(0)!TomadorEnderecoCidade), CInt(notas.Rows(0)!TomadorEnderecoCidadeCod), CStr(notas.Rows(0)!TomadorEnderecoUF), CStr(notas.Rows(0)!TomadorEnderecoCep), CStr(notas.Rows(0)!TomadorEmail), CStr(notas.Rows(0)!TomadorTelefone), CInt(notas.Rows(0)!ExigibilidadeISS), CStr(notas.Rows(0)!NumeroProcesso), CInt(notas.Rows(0)!RegimeEspecialTributacao), CInt(notas.Rows(0)!IncentivoFiscal), CInt(notas.Rows(0)!OptanteSimplesNacional), tomadMunicPrestBR, tomadMunicPrestCod, CInt(notas.Rows(0)!MunicipioPrestacaoServico), CInt(notas.Rows(0)!MunicipioPrestacaoServicoCod), CInt(notas.Rows(0)!CodigoCnae), CStr(notas.Rows(0)!ItemListaServico),
                                valoresBaseCalcPis, CDec(notas.Rows(0)!AliquotaPis), CDec(notas.Rows(0)!ValorPis), valoresBaseCalcCofins, CDec(notas.Rows(0)!AliquotaCofins), CDec(notas.Rows(0)!ValorCofins), valoresBaseCalcInss, CDec(notas.Rows(0)!AliquotaInss), CDec(notas.Rows(0)!ValorInss), valoresBaseCalcIrrf, CDec(notas.Rows(0)!AliquotaIr), CDec(notas.Rows(0)!ValorIr), valoresBaseCalcCsll, CDec(notas.Rows(0)!AliquotaCsll), CDec(notas.Rows(0)!ValorCsll), CDec(notas.Rows(0)!DescontoIncondicionado), CDec(notas.Rows(0)!DescontoCondicionado), CDec(notas.Rows(0)!OutrasRetencoes), CDec(notas.Rows(0)!ValorDeducoes),
                                CDec(notas.Rows(0)!ValorServicos), CDec(notas.Rows(0)!AliquotaServicos), CDec(notas.Rows(0)!ValorIss), CInt(notas.Rows(0)!IssRetido), CDec(notas.Rows(0)!ValorIssRetido), CDec(notas.Rows(0)!ValorRecolher), CStr(notas.Rows(0)!CodigoObra), CStr(notas.Rows(0)!Art), CStr(notas.Rows(0)!OutrasInformacoes), notas.Rows(0)!DataVencimento, CDec(notas.Rows(0)!BaseCalculo), CDec(notas.Rows(0)!ValorLiquidoNfs), 0, CDec(notas.Rows(0)!ValorTotalTributos), WkCodUsuario)

                    ' Services are updated only after the invoice log exists. When the log fails,
                    ' the Else branch writes the snapshot back and leaves the service rows
                    ' untouched.
                    If gravarLogNfse > 0 Then
                        Application.DoEvents()
                        SplashScreenManager.Default.SetWaitFormDescription("Atualizando serviços")

                        ' The grid source is enumerated as DataRowView. Columns are read by
                        ' position (0 key, 1 text, 2 decimal, 3 integer), so the source's column
                        ' order must match AtualizarNfseServico's parameters.
                        For Each dr As DataRowView In grdViewServicos.DataSource
                            ' Each line is written on its own. A line whose update returns zero or
                            ' less is skipped silently: there is no log, no message, and the loop
                            ' continues.
                            Dim atualizarNfseServico As Integer = dbNfse.AtualizarNfseServico(CInt(dr.Row(0)), CStr(dr.Row(1)), CDec(dr.Row(2)), CInt(dr.Row(3)))
                            If atualizarNfseServico > 0 Then
                                ' The updated line is matched by ID against the snapshot taken
                                ' before the invoice update. The log therefore stores that line's
                                ' previous description, unit value, quantity and total.
                                Dim result = notasServicos.AsEnumerable.Where(Function(x) CInt(x("ID")) = CInt(dr.Row(0)))
                                ' Each service log is tied both to the invoice key and to the
                                ' invoice log key returned above.
                                dbNfse.GravarLogNfseServico(nota, gravarLogNfse, CInt(result(0)!ID), CStr(result(0)!Discriminacao), CDec(result(0)!ValorUnitario), CInt(result(0)!Quantidade), CDec(result(0)!ValorTotal), WkCodUsuario)
                            End If
                        Next

                        Application.DoEvents()
                        ' This is reached after every grid row has been processed, whether or not
                        ' each row's update succeeded.
                        SplashScreenManager.CloseForm()

                        MsgBox("Nota atualizada com sucesso", MsgBoxStyle.Information)
                    Else
                        ' Rollback writes the snapshot back with the same argument order as the
                        ' update above. Columns that may be null go as for the log.
                        dbNfse.AtualizarNfse(CInt(notas.Rows(0)!ID), notas.Rows(0)!Competencia, notas.Rows(0)!DataEmissaoNfs, notas.Rows(0)!PrestadorCpfCnpj, CStr(notas.Rows(0)!PrestadorRazaoSocial), CStr(notas.Rows(0)!PrestadorNomeFantasia), CStr(notas.Rows(0)!PrestadorEndereco), CStr(notas.Rows(0)!PrestadorEnderecoNumero), CStr(notas.Rows(0)!PrestadorEnderecoComplemento), CStr(notas.Rows(0)!PrestadorEnderecoBairro), CInt(notas.Rows(0)!PrestadorEnderecoCidade), CStr(notas.Rows(0)!PrestadorEnderecoUF), CStr(notas.Rows(0)!PrestadorEnderecoCep), CStr(notas.Rows(0)!PrestadorEmail), CStr(notas.Rows(0)!PrestadorTelefone), CStr(notas.Rows(0)!PrestadorInscricaoEstadual), CStr(notas.Rows(0)!PrestadorInscricaoMunicipal), CStr(notas.Rows(0)!TomadorCpfCnpj),
                                CStr(notas.Rows(0)!TomadorRazaoSocial), CStr(notas.Rows(0)!TomadorInscricaoMunicipal), CStr(notas.Rows(0)!TomadorInscricaoEstadual), CStr(notas.Rows(0)!TomadorEndereco), CStr(notas.Rows(0)!TomadorEnderecoNumero), CStr(notas.Rows(0)!TomadorEnderecoComplemento), CStr(notas.Rows(0)!TomadorEnderecoBairro), CInt(notas.Rows(0)!TomadorEnderecoCidade), CInt(notas.Rows(0)!TomadorEnderecoCidadeCod), CStr(notas.Rows(0)!TomadorEnderecoUF), CStr(notas.Rows(0)!TomadorEnderecoCep), CStr(notas.Rows(0)!TomadorEmail), CStr(notas.Rows(0)!TomadorTelefone), CInt(notas.Rows(0)!ExigibilidadeISS), CStr(notas.Rows(0)!NumeroProcesso), CInt(notas.Rows(0)!RegimeEspecialTributacao), CInt(notas.Rows(0)!IncentivoFiscal), CInt(notas.Rows(0)!OptanteSimplesNacional), tomadMunicPrestBR, tomadMunicPrestCod, CInt(notas.Rows(0)!MunicipioPrestacaoServico), CInt(notas.Rows(0)!MunicipioPrestacaoServicoCod), CInt(notas.Rows(0)!CodigoCnae), CStr(notas.Rows(0)!ItemListaServico),
                                 valoresBaseCalcPis, CDec(notas.Rows(0)!AliquotaPis), CDec(notas.Rows(0)!ValorPis), valoresBaseCalcCofins, CDec(notas.Rows(0)!AliquotaCofins), CDec(notas.Rows(0)!ValorCofins), valoresBaseCalcInss, CDec(notas.Rows(0)!AliquotaInss), CDec(notas.Rows(0)!ValorInss), valoresBaseCalcIrrf, CDec(notas.Rows(0)!AliquotaIr), CDec(notas.Rows(0)!ValorIr), valoresBaseCalcCsll, CDec(notas.Rows(0)!AliquotaCsll), CDec(notas.Rows(0)!ValorCsll), CDec(notas.Rows(0)!DescontoIncondicionado), CDec(notas.Rows(0)!DescontoCondicionado), CDec(notas.Rows(0)!OutrasRetencoes), CDec(notas.Rows(0)!ValorDeducoes),
                                 CDec(notas.Rows(0)!ValorServicos), CDec(notas.Rows(0)!AliquotaServicos), CDec(notas.Rows(0)!ValorIss), CInt(notas.Rows(0)!IssRetido), CDec(notas.Rows(0)!ValorIssRetido), CDec(notas.Rows(0)!ValorRecolher), CStr(notas.Rows(0)!CodigoObra), CStr(notas.Rows(0)!Art), CStr(notas.Rows(0)!OutrasInformacoes), notas.Rows(0)!DataVencimento)

                        ' By this point the invoice has been written back from the snapshot. The
                        ' wait form is closed before the error is shown, as in the other branches.
                        Application.DoEvents()
                        SplashScreenManager.CloseForm()

                        MsgBox("Não foi possível atualizar a nota. Erro ao gravar o log no banco de dados", MsgBoxStyle.OkOnly)
                    End If
                Else
                    Application.DoEvents()
                    SplashScreenManager.CloseForm()

                    ' Nothing was logged and no service was touched in this path. The stored
                    ' invoice keeps whatever state AtualizarNfse left.
                    MsgBox("Não foi possível atualizar a nota. Erro ao atualizar a nota no banco de dados", MsgBoxStyle.OkOnly)
                End If
            Catch ex As Exception
                ' This catches any conversion, parsing, lookup or database error raised anywhere
                ' from reading the fields through the service loop. Writes already done before the
                ' error stay as they are.
                Application.DoEvents()
                SplashScreenManager.CloseForm()

                ' The exception text is appended so the user sees the actual cause after the fixed
                ' prefix.
                MsgBox("Não foi possível atualizar a nota. " & ex.Message, MsgBoxStyle.Critical)
            End Try

            ' This runs after success and after every failure handled above. The user's edits are
            ' cleared either way, and the panels and toolbar return to their initial state.
            LimparForm()
            AtivarDesativarPaineis()
            BotaoInicio(ToolBotoes, Frame)
        End If
    End Sub
End Class
