' Saves edits to an existing service invoice (nota) and keeps an audit log of the values it held
' before. BtSalvar_Click first checks the service total and ValidarPost. It then reads every form
' field into locals and derives a due date from the competence month and a day read through
' dbNfse. It loads the stored nota and its service lines before overwriting anything, so that copy
' can feed the log or be written back. GravarLogNfse runs only after AtualizarNfse reports
' success, and a failed log triggers a second AtualizarNfse with the old values. Service lines
' from the grid are then updated one at a time, each logged under the same log id, while a
' DevExpress wait form shows progress.
Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The whole save runs on the UI thread, and the DoEvents calls between steps are the only
    ''' thing that keeps the wait form repainting while the database work runs.
    ''' </summary>
    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        ' Runs before validation and before the wait form appears. Only a total of exactly 0 stops
        ' here with a message. CDbl follows the current culture when it reads the text.
        Dim dblValorServicos As Double = CDbl(txtValorServicos.Text)
        If dblValorServicos = 0 Then
            MsgBox("Valor total dos serviços inválido!")
            Exit Sub
        End If

        ' ValidarPost's result is held as Object and compared late-bound with True. Any other
        ' result skips the whole save, including the form reset at the end of the handler.
        Dim Validador As Object
        Validador = ValidarPost()
        If Validador = True Then

            '----------Carrega form aguarde
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Try
            System.Windows.Forms.Application.DoEvents()
            ' Each DoEvents before SetWaitFormDescription lets pending window messages run, so the
            ' new step text is drawn even though this handler keeps the thread busy.
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Lendo os valores do formulário")
            System.Windows.Forms.Application.DoEvents()

            Dim NfseID, NumeroNfs, NumeroNfsSubstituida As Integer
            Dim NfseCodigoVerificacao As String

            ' Assigning Text to an Integer converts it implicitly, so an empty or non-numeric box
            ' raises a conversion exception that ends in the Catch.
            NfseID = txtNfseID.Text
            NumeroNfs = txtNfseNum.Text
            NumeroNfsSubstituida = txtNfseNumSubstituida.Text
            NfseCodigoVerificacao = txtNfseCodigoVerificacao.Text


            '-----------Prestador
            Dim Competencia, PrestadorDataEmissao As Date
            Dim PrestadorCpfCnpj, PrestadorNomeFantasia, PrestadorRazaoSocial,
                PrestadorInscricaoMunicipal, PrestadorInscricaoEstadual As String
            Dim PrestadorEndereco, PrestadorEnderecoNumero,
                PrestadorEnderecoComplemento, PrestadorEnderecoBairro As String

            Dim PrestadorEnderecoCidadeIbge
            Dim PrestadorEnderecoCidade, PrestadorEnderecoUF As String
            Dim PrestadorEnderecoCidadeCod As Integer
            Dim PrestadorEnderecoCep, PrestadorTelefone, PrestadorEmail As String
            Dim PrestadorCnae As Integer

            Competencia = dtpCompetencia.Value
            PrestadorDataEmissao = dtpEmissao.Value
            PrestadorCpfCnpj = txtPrestadorDoc.Text
            PrestadorNomeFantasia = txtPrestadorNomeFantasia.Text
            PrestadorRazaoSocial = txtPrestadorRazaoSocial.Text
            PrestadorInscricaoMunicipal = txtPrestadorInscricaoMunicipal.Text
            PrestadorInscricaoEstadual = txtPrestadorInscricaoEstadual.Text
            PrestadorEndereco = txtPrestadorLogradouro.Text
            PrestadorEnderecoNumero = txtPrestadorNumero.Text
            PrestadorEnderecoComplemento = txtPrestadorComplemento.Text
            PrestadorEnderecoBairro = txtPrestadorBairro.Text
            PrestadorEnderecoCidadeCod = txtPrestadorCidadeCod.Text
            ' The UF is the second piece of the city text split on hyphens, so "Cidade-SP" gives
            ' "SP". Text with no hyphen makes index 1 out of range, which is handled by the Catch.
            PrestadorEnderecoUF = txtPrestadorCidade.Text.Split("-")(1)
            ' Only hyphens are removed, so "12345-678" becomes "12345678", while dots or spaces in
            ' the CEP stay as typed.
            PrestadorEnderecoCep = Replace(txtPrestadorCep.Text, "-", "")
            PrestadorTelefone = txtPrestadorTelefone.Text
            PrestadorEmail = txtPrestadorEmail.Text

            '----------Tomador
            Dim TomadorCpfCnpj, TomadorRazaoSocial, TomadorInscricaoMunicipal,
                TomadorInscricaoEstadual As String
            Dim TomadorEndereco, TomadorEnderecoNumero,
                TomadorEnderecoComplemento, TomadorEnderecoBairro As String

            Dim TomadorEnderecoCidade,
                TomadorEnderecoUF, TomadorEnderecoCep, TomadorTelefone, TomadorEmail As String
            Dim TomadorEnderecoCidadeCod, TomadorEnderecoCidadeIbge As Integer

            Dim ExigibilidadeIss, RegimeEspecialTributacao,
                IncentivoFiscal, OptanteSimplesNacional As Integer

            Dim NumeroProcesso As String

            Dim ItemListaServico As Integer
            Dim MunicipioIncidencia
            Dim IncidenciaUF As String
            Dim PrestacaoUF As String

            Dim MunicipioIncidenciaCod As Integer

            TomadorCpfCnpj = txtTomadorCpfCnpj.Text
            TomadorRazaoSocial = txtTomadorRazaoSocial.Text
            TomadorInscricaoMunicipal = txtTomadorInscricaoMunicipal.Text
            TomadorInscricaoEstadual = txtTomadorInscricaoEstadual.Text
            TomadorEndereco = txtTomadorLogradouro.Text
            TomadorEnderecoNumero = txtTomadorNumero.Text
            TomadorEnderecoComplemento = txtTomadorComplemento.Text
            TomadorEnderecoBairro = txtTomadorBairro.Text
            TomadorEnderecoCidadeCod = txtTomadorCidadeCod.Text
            ' The tomador's IBGE code and its local city code come from two separate boxes, and
            ' both must hold integers.
            TomadorEnderecoCidadeIbge = txtTomadorCidadeIbge.Text
            TomadorEnderecoUF = txtTomadorCidade.Text.Split("-")(1)
            TomadorEnderecoCep = Replace(txtTomadorCep.Text, "-", "")
            TomadorTelefone = txtTomadorTelefone.Text
            TomadorEmail = txtTomadorEmail.Text
            ' SelectedValue is Object and converts implicitly to Integer. A combo with no
            ' selection yields Nothing, which converts to 0 rather than failing.
            ExigibilidadeIss = cboExigibilidade.SelectedValue
            NumeroProcesso = txtNumeroProcesso.Text
            RegimeEspecialTributacao = cboRegime.SelectedValue
            IncentivoFiscal = cboIncentivoFiscal.SelectedValue
            OptanteSimplesNacional = cboOptanteSimples.SelectedValue

            IncidenciaUF = cboIncidenciaUF.SelectedValue

            'Atribuir null a municipio caso tenha index
            Dim MunicipioIncidenciaIndex As Integer? = Nothing
            Dim MunicipioIncidenciaCodIndex As Integer? = Nothing

            ' When the incidence text is empty, both values stay Nothing and AtualizarNfse
            ' receives nulls for the incidence municipality and its code. Any text sets both, with
            ' the code taken from cboIncidenciaCidade.
            If txtIncidencia.Text <> "" Then
                MunicipioIncidenciaIndex = txtIncidencia.Text
                MunicipioIncidenciaCodIndex = cboIncidenciaCidade.SelectedValue
            End If

            PrestacaoUF = cboPrestacaoUF.SelectedValue

            ' Unlike incidence, the service-location municipality has no null path. Empty text
            ' fails the Integer conversion and goes to the Catch.
            Dim MunicipioPrestacaoServco As Integer = txtPrestacao.Text
            Dim MunicipioPrestacaoServicoCod As Integer = cboPrestacaoCidade.SelectedValue

            PrestadorCnae = cboCNAE.SelectedValue
            ItemListaServico = cboServico.SelectedValue

            '-----------Valores
            Dim BasePisSalvar, AliquotaPisSalvar, ValorPisSalvar, BaseCofinsSalvar,
                AliquotaCofinsSalvar, ValorCofinsSalvar, BaseInssSalvar,
                AliquotaInssSalvar, ValorInssSalvar, BaseIrSalvar, AliquotaIrSalvar,
                ValorIrSalvar, BaseCsllSalvar, AliquotaCsllSalvar, ValorCsllSalvar As Decimal

            ' Decimal.Parse uses the current culture and throws FormatException on empty text.
            ' Every value box must therefore hold a number, such as zero, for the save to go on.
            BasePisSalvar = Decimal.Parse(txtBasePIS.Text)
            AliquotaPisSalvar = Decimal.Parse(txtAliquotaPIS.Text)
            ValorPisSalvar = txtValorPIS.Text
            BaseCofinsSalvar = Decimal.Parse(txtBaseCOFINS.Text)
            AliquotaCofinsSalvar = Decimal.Parse(txtAliquotaCOFINS.Text)
            ValorCofinsSalvar = Decimal.Parse(txtValorCOFINS.Text)
            BaseInssSalvar = Decimal.Parse(txtBaseINSS.Text)
            AliquotaInssSalvar = Decimal.Parse(txtAliquotaINSS.Text)
            ValorInssSalvar = Decimal.Parse(txtValorINSS.Text)
            BaseIrSalvar = Decimal.Parse(txtBaseIR.Text)
            AliquotaIrSalvar = Decimal.Parse(txtAliquotaIR.Text)
            ValorIrSalvar = Decimal.Parse(txtValorIR.Text)
            BaseCsllSalvar = Decimal.Parse(txtBaseCSLL.Text)
            AliquotaCsllSalvar = Decimal.Parse(txtAliquotaCSLL.Text)
            ValorCsllSalvar = Decimal.Parse(txtValorCSLL.Text)

            Dim DescontoCondicionado, DescontoIncondicionado, OutrasRetencoes As Decimal
            DescontoCondicionado = Decimal.Parse(txtDescontoCondicionado.Text)
            DescontoIncondicionado = Decimal.Parse(txtDescontoIncondicionado.Text)
            OutrasRetencoes = Decimal.Parse(txtOutrasRetencoes.Text)

            Dim ValorDeducoes, ValorServico, BaseCalculoSalvar, ValorAliquotaSalvar,
                ValorIssSalvar, ValorIssRetidoSalvar, ValorRecolherSalvar,
                ValorTributosSalvar, ValorLiquidoSalvar As Decimal

            Dim IssRetido As Integer

            ValorDeducoes = Decimal.Parse(txtValorDeducoes.Text)
            ValorServico = Decimal.Parse(txtValorServicos.Text)
            BaseCalculoSalvar = Decimal.Parse(txtBaseCalculo.Text)
            ValorAliquotaSalvar = Decimal.Parse(txtAliquota.Text)
            ValorIssSalvar = Decimal.Parse(txtValorISS.Text)
            ' IssRetido is an Integer flag from the combo, while the retained ISS amount is parsed
            ' from its own box. The two are read independently, with no cross-check between them
            ' here.
            IssRetido = cboRetido.SelectedValue
            ValorIssRetidoSalvar = Decimal.Parse(txtValorISSRetido.Text)
            ValorRecolherSalvar = Decimal.Parse(txtValorRecolher.Text)
            ValorTributosSalvar = Decimal.Parse(txtValorTributos.Text)
            ValorLiquidoSalvar = Decimal.Parse(txtValorLiquido.Text)

            '------------Informações Adicionais
            Dim CodigoObra, Art, OutrasInformacoes As String
            CodigoObra = txtCodigoObra.Text
            Art = txtArt.Text
            OutrasInformacoes = txtInformacoesAdicionais.Text

            '----------Calcular vencimento

            Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Calculando vencimento")

            Dim DiaVencimento As String
            Dim DataVencimento As Date
            Dim DiasMes As Integer
            Dim DataAux As Date

            ' The day comes back as a String and is compared with the Integer month length by
            ' implicit conversion. The lookup is keyed by the year of the current clock, not the
            ' competence year.
            DiaVencimento = dbNfse.BuscarDiaRecolhimentoImposto("DiaRecolhimentoImposto", Date.Now.Year)
            ' DaysInMonth gives the competence month's length, for example 28 for February 2023 or
            ' 29 for February 2024.
            DiasMes = DateTime.DaysInMonth(Competencia.Year, Competencia.Month)

            ' The due date is the payment day in the month after competence, clamped first to fit
            ' the competence month. For February 2023 with day 30, the first date is 28/02/2023
            ' and the due date is 28/03/2023.
            If DiaVencimento > DiasMes Then
                DataAux = New Date(Competencia.Year, Competencia.Month, DiasMes)
                DataAux = DataAux.Date
                DataVencimento = DataAux.AddMonths(1)
            Else
                DataAux = New Date(Competencia.Year, Competencia.Month, DiaVencimento)
                DataAux = DataAux.Date
                ' With day 10 and February 2023 competence, the first date is 10/02/2023 and the
                ' due date is 10/03/2023. AddMonths also clamps: January competence with day 31
                ' gives 31/01, then 28/02 in a non-leap year.
                DataVencimento = DataAux.AddMonths(1)
            End If


            '---------Busca nota
            Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Buscando nota no banco de dados")

            Dim dtNota, dtNotaServico As DataTable

            ' Both reads happen before the update, so these tables still hold the stored values
            ' used by the log and by the write-back. Reading them after AtualizarNfse would log
            ' the new values instead of the old ones.
            dtNota = dbNfse.BuscarNotas(NfseID)
            dtNotaServico = dbNfse.BuscarNfseServicos(NfseID)

                'Atualizar nota

                Application.DoEvents()
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Atualizando nota")

                ' Arguments are matched to AtualizarNfse by position, so their order must follow
                ' its parameter list. The prestador city slot receives the code from
                ' txtPrestadorCidadeCod, and the tomador pair is passed with the IBGE code first.
                Dim RetornoSalvar As Integer = dbNfse.AtualizarNfse(
                        NfseID,
                        Competencia,
                        PrestadorDataEmissao,
                        PrestadorCpfCnpj,
                        PrestadorRazaoSocial,
                        PrestadorNomeFantasia,
                        PrestadorEndereco,
                        PrestadorEnderecoNumero,
                        PrestadorEnderecoComplemento,
                        PrestadorEnderecoBairro,
                        PrestadorEnderecoCidadeCod,
                        PrestadorEnderecoUF,
                        PrestadorEnderecoCep,
                        PrestadorEmail,
                        PrestadorTelefone,
                        PrestadorInscricaoEstadual,
                        PrestadorInscricaoMunicipal,
                        TomadorCpfCnpj,
                        TomadorRazaoSocial,
                        TomadorInscricaoMunicipal,
                        TomadorInscricaoEstadual,
                        TomadorEndereco,
                        TomadorEnderecoNumero,
                        TomadorEnderecoComplemento,
                        TomadorEnderecoBairro,
                        TomadorEnderecoCidadeIbge,
                        TomadorEnderecoCidadeCod,
                        TomadorEnderecoUF,
                        TomadorEnderecoCep,
                        TomadorEmail,
                        TomadorTelefone,
                        ExigibilidadeIss,
                        NumeroProcesso,
                        RegimeEspecialTributacao,
                        IncentivoFiscal,
                        OptanteSimplesNacional,
                        MunicipioIncidenciaIndex,
                        MunicipioIncidenciaCodIndex,
                        MunicipioPrestacaoServco,
                        MunicipioPrestacaoServicoCod,
                        PrestadorCnae,
                        ItemListaServico,
                        BasePisSalvar,
                        AliquotaPisSalvar,
                        ValorPisSalvar,
                        BaseCofinsSalvar,
                        AliquotaCofinsSalvar,
                        ValorCofinsSalvar,
                        BaseInssSalvar,
                        AliquotaInssSalvar,
                        ValorInssSalvar,
                        BaseIrSalvar,
                        AliquotaIrSalvar,
                        ValorIrSalvar,
                        BaseCsllSalvar,
                        AliquotaCsllSalvar,
                        ValorCsllSalvar,
                        DescontoIncondicionado,
                        DescontoCondicionado,
                        OutrasRetencoes,
                        ValorDeducoes,
                        ValorServico,
                        ValorAliquotaSalvar,
                        ValorIssSalvar,
                        IssRetido,
                        ValorIssRetidoSalvar,
                        ValorRecolherSalvar,
                        CodigoObra,
                        Art,
                        OutrasInformacoes,
                        DataVencimento)

                ' Only a positive return moves on to logging. Zero or negative ends with the
                ' update-failure message, and nothing is written back or logged.
                If RetornoSalvar > 0 Then

                    'GRAVAR LOG -----------------
                    Application.DoEvents()
                    DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Gravando log no banco de dados")

                    'Buscar se null
                    Dim MunicipioIncidencia0 As Integer? = Nothing
                    Dim MunicipioIncidenciaCod0 As Integer? = Nothing
                    Dim BaseCalculoPis0 As Decimal? = Nothing
                    Dim BaseCalculoCofins0 As Decimal? = Nothing
                    Dim BaseCalculoInss0 As Decimal? = Nothing
                    Dim BaseCalculoIr0 As Decimal? = Nothing
                    Dim BaseCalculoCsll0 As Decimal? = Nothing

                    ' DBNull cannot be assigned to Integer? or Decimal?, so these nullable columns
                    ' are copied only when they hold a value and otherwise stay Nothing. The other
                    ' columns are passed as stored, DBNull included.
                    If Not IsDBNull(dtNota.Rows(0).Item("MunicipioIncidencia")) Then
                        MunicipioIncidencia0 = dtNota.Rows(0).Item("MunicipioIncidencia")
                    End If
                    If Not IsDBNull(dtNota.Rows(0).Item("MunicipioIncidenciaCod")) Then
                        MunicipioIncidenciaCod0 = dtNota.Rows(0).Item("MunicipioIncidenciaCod")
                    End If
                    If Not IsDBNull(dtNota.Rows(0).Item("BaseCalculoPis")) Then
                        BaseCalculoPis0 = dtNota.Rows(0).Item("BaseCalculoPis")
                    End If
                    If Not IsDBNull(dtNota.Rows(0).Item("BaseCalculoCofins")) Then
                        BaseCalculoCofins0 = dtNota.Rows(0).Item("BaseCalculoCofins")
                    End If
                    If Not IsDBNull(dtNota.Rows(0).Item("BaseCalculoInss")) Then
                        BaseCalculoInss0 = dtNota.Rows(0).Item("BaseCalculoInss")
                    End If
                    If Not IsDBNull(dtNota.Rows(0).Item("BaseCalculoIr")) Then
                        BaseCalculoIr0 = dtNota.Rows(0).Item("BaseCalculoIr")
                    End If
                    If Not IsDBNull(dtNota.Rows(0).Item("BaseCalculoCsll")) Then
                        BaseCalculoCsll0 = dtNota.Rows(0).Item("BaseCalculoCsll")
                    End If

                    ' Logs the stored row from before the update, not the form values, so the log
                    ' keeps what the nota was before this edit. The returned id links the
                    ' service-line logs written below. The literal 0 and CadSis.WkCodUsuario fill
                    ' the last slots in GravarLogNfse's parameter order.
                    Dim LogId = dbNfse.GravarLogNfse(dtNota.Rows(0).Item("ID"),
                                                     dtNota.Rows(0).Item("NumeroNfs"),
                                                     dtNota.Rows(0).Item("CodigoVerificacao"),
                                                     dtNota.Rows(0).Item("Competencia"),
                                                     dtNota.Rows(0).Item("NumeroNfsSubstituida"),
                                                     dtNota.Rows(0).Item("DataEmissaoNfs"),
                                                     dtNota.Rows(0).Item("PrestadorCpfCnpj"),
                                                     dtNota.Rows(0).Item("PrestadorRazaoSocial"),
                                                     dtNota.Rows(0).Item("PrestadorNomeFantasia"),
                                                     dtNota.Rows(0).Item("PrestadorEndereco"),
                                                     dtNota.Rows(0).Item("PrestadorEnderecoNumero"),
                                                     dtNota.Rows(0).Item("PrestadorEnderecoComplemento"),
                                                     dtNota.Rows(0).Item("PrestadorEnderecoBairro"),
                                                     dtNota.Rows(0).Item("PrestadorEnderecoCidade"),
                                                     dtNota.Rows(0).Item("PrestadorEnderecoUF"),
                                                     dtNota.Rows(0).Item("PrestadorEnderecoCep"),
                                                     dtNota.Rows(0).Item("PrestadorEmail"),
                                                     dtNota.Rows(0).Item("PrestadorTelefone"),
                                                     dtNota.Rows(0).Item("PrestadorInscricaoEstadual"),
                                                     dtNota.Rows(0).Item("PrestadorInscricaoMunicipal"),
                                                     dtNota.Rows(0).Item("TomadorCpfCnpj"),
                                                     dtNota.Rows(0).Item("TomadorRazaoSocial"),
                                                     dtNota.Rows(0).Item("TomadorInscricaoMunicipal"),
                                                     dtNota.Rows(0).Item("TomadorInscricaoEstadual"),
                                                     dtNota.Rows(0).Item("TomadorEndereco"),
                                                     dtNota.Rows(0).Item("TomadorEnderecoNumero"),
                                                     dtNota.Rows(0).Item("TomadorEnderecoComplemento"),
                                                     dtNota.Rows(0).Item("TomadorEnderecoBairro"),
                                                     dtNota.Rows(0).Item("TomadorEnderecoCidade"),
                                                     dtNota.Rows(0).Item("TomadorEnderecoCidadeCod"),
                                                     dtNota.Rows(0).Item("TomadorEnderecoUF"),
                                                     dtNota.Rows(0).Item("TomadorEnderecoCep"),
                                                     dtNota.Rows(0).Item("TomadorEmail"),
                                                     dtNota.Rows(0).Item("TomadorTelefone"),
                                                     dtNota.Rows(0).Item("ExigibilidadeISS"),
                                                     dtNota.Rows(0).Item("NumeroProcesso"),
                                                     dtNota.Rows(0).Item("RegimeEspecialTributacao"),
                                                     dtNota.Rows(0).Item("IncentivoFiscal"),
                                                     dtNota.Rows(0).Item("OptanteSimplesNacional"),
                                                     MunicipioIncidencia0,
                                                     MunicipioIncidenciaCod0,
                                                     dtNota.Rows(0).Item("MunicipioPrestacaoServico"),
                                                     dtNota.Rows(0).Item("MunicipioPrestacaoServicoCod"),
                                                     dtNota.Rows(0).Item("CodigoCnae"),
                                                     dtNota.Rows(0).Item("ItemListaServico"),
                                                     BaseCalculoPis0,
                                                     dtNota.Rows(0).Item("AliquotaPis"),
                                                     dtNota.Rows(0).Item("ValorPis"),
                                                     BaseCalculoCofins0,
                                                     dtNota.Rows(0).Item("AliquotaCofins"),
                                                     dtNota.Rows(0).Item("ValorCofins"),
                                                     BaseCalculoInss0,
                                                     dtNota.Rows(0).Item("AliquotaInss"),
                                                     dtNota.Rows(0).Item("ValorInss"),
                                                     BaseCalculoIr0,
                                                     dtNota.Rows(0).Item("AliquotaIr"),
                                                     dtNota.Rows(0).Item("ValorIr"),
                                                     BaseCalculoCsll0,
                                                     dtNota.Rows(0).Item("AliquotaCsll"),
                                                     dtNota.Rows(0).Item("ValorCsll"),
                                                     dtNota.Rows(0).Item("DescontoIncondicionado"),
                                                     dtNota.Rows(0).Item("DescontoCondicionado"),
                                                     dtNota.Rows(0).Item("OutrasRetencoes"),
                                                     dtNota.Rows(0).Item("ValorDeducoes"),
                                                     dtNota.Rows(0).Item("ValorServicos"),
                                                     dtNota.Rows(0).Item("AliquotaServicos"),
                                                     dtNota.Rows(0).Item("ValorIss"),
                                                     dtNota.Rows(0).Item("IssRetido"),
                                                     dtNota.Rows(0).Item("ValorIssRetido"),
                                                     dtNota.Rows(0).Item("ValorRecolher"),
                                                     dtNota.Rows(0).Item("CodigoObra"),
                                                     dtNota.Rows(0).Item("Art"),
                                                     dtNota.Rows(0).Item("OutrasInformacoes"),
                                                     dtNota.Rows(0).Item("DataVencimento"),
                                                     dtNota.Rows(0).Item("BaseCalculo"),
                                                     dtNota.Rows(0).Item("ValorLiquidoNfs"),
                                                     0,
                                                     dtNota.Rows(0).Item("ValorTotalTributos"),
                                                     CadSis.WkCodUsuario)

                    ' Service lines are touched only after a log id above 0 exists, so every
                    ' service log written in the loop can point at it.
                    If LogId > 0 Then

                        Application.DoEvents()
                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Atualizando serviços")

                        ' The DataSource must enumerate DataRowView items, as a DataView does. The
                        ' first four columns of each row are passed by position, so the column
                        ' order of the bound table matters.
                        For Each Row As DataRowView In grdViewServicos.DataSource
                            ' RetornoSalvar is reused for each line. A line whose update returns 0
                            ' or less gets no log and no message, and the loop continues with the
                            ' next line.
                            RetornoSalvar = dbNfse.AtualizarNfseServico(Row.Row(0), Row.Row(1), Row.Row(2), Row.Row(3))
                            If RetornoSalvar > 0 Then
                                ' Finds the stored copy of the line by matching its ID against
                                ' column 0 of the grid row, so the log records the values from
                                ' before this update. An ID with no stored match makes
                                ' linhaServico(0) raise an exception, which the Catch handles.
                                Dim linhaServico = From lin As DataRow In dtNotaServico
                                Where lin("ID") = Row(0)
                                ' Each service log carries both NfseID and LogId, which ties it to
                                ' the nota log written above.
                                dbNfse.GravarLogNfseServico(NfseID, LogId, linhaServico(0).Item("ID"), linhaServico(0).Item("Discriminacao"), linhaServico(0).Item("ValorUnitario"), linhaServico(0).Item("Quantidade"), linhaServico(0).Item("ValorTotal"), CadSis.WkCodUsuario)
                            End If
                        Next

                        Application.DoEvents()
                        ' Closing the wait form before the MsgBox means it is gone while the modal
                        ' message blocks the thread.
                        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

                        ' Shown once all lines have been processed, including when some service
                        ' updates returned 0 or less.
                        MsgBox("Nota atualizada com sucesso", vbInformation)


                    Else
                        ' The nota is already overwritten but has no log, so the stored values
                        ' read earlier are written back through the same AtualizarNfse. Service
                        ' lines are not touched on this path, and the return of this call is not
                        ' checked. The incidence pair reuses the nullable copies built above.
                        dbNfse.AtualizarNfse(dtNota.Rows(0).Item("ID"),
                                   dtNota.Rows(0).Item("Competencia"),
                                   dtNota.Rows(0).Item("DataEmissaoNfs"),
                                   dtNota.Rows(0).Item("PrestadorCpfCnpj"),
                                   dtNota.Rows(0).Item("PrestadorRazaoSocial"),
                                   dtNota.Rows(0).Item("PrestadorNomeFantasia"),
                                   dtNota.Rows(0).Item("PrestadorEndereco"),
                                   dtNota.Rows(0).Item("PrestadorEnderecoNumero"),
                                   dtNota.Rows(0).Item("PrestadorEnderecoComplemento"),
                                   dtNota.Rows(0).Item("PrestadorEnderecoBairro"),
                                   dtNota.Rows(0).Item("PrestadorEnderecoCidade"),
                                   dtNota.Rows(0).Item("PrestadorEnderecoUF"),
                                   dtNota.Rows(0).Item("PrestadorEnderecoCep"),
                                   dtNota.Rows(0).Item("PrestadorEmail"),
                                   dtNota.Rows(0).Item("PrestadorTelefone"),
                                   dtNota.Rows(0).Item("PrestadorInscricaoEstadual"),
                                   dtNota.Rows(0).Item("PrestadorInscricaoMunicipal"),
                                   dtNota.Rows(0).Item("TomadorCpfCnpj"),
                                   dtNota.Rows(0).Item("TomadorRazaoSocial"),
                                   dtNota.Rows(0).Item("TomadorInscricaoMunicipal"),
                                   dtNota.Rows(0).Item("TomadorInscricaoEstadual"),
                                   dtNota.Rows(0).Item("TomadorEndereco"),
                                   dtNota.Rows(0).Item("TomadorEnderecoNumero"),
                                   dtNota.Rows(0).Item("TomadorEnderecoComplemento"),
                                   dtNota.Rows(0).Item("TomadorEnderecoBairro"),
                                   dtNota.Rows(0).Item("TomadorEnderecoCidade"),
                                   dtNota.Rows(0).Item("TomadorEnderecoCidadeCod"),
                                   dtNota.Rows(0).Item("TomadorEnderecoUF"),
                                   dtNota.Rows(0).Item("TomadorEnderecoCep"),
                                   dtNota.Rows(0).Item("TomadorEmail"),
                                   dtNota.Rows(0).Item("TomadorTelefone"),
                                   dtNota.Rows(0).Item("ExigibilidadeISS"),
                                   dtNota.Rows(0).Item("NumeroProcesso"),
                                   dtNota.Rows(0).Item("RegimeEspecialTributacao"),
                                   dtNota.Rows(0).Item("IncentivoFiscal"),
                                   dtNota.Rows(0).Item("OptanteSimplesNacional"),
                                   MunicipioIncidencia0,
                                   MunicipioIncidenciaCod0,
                                   dtNota.Rows(0).Item("MunicipioPrestacaoServico"),
                                   dtNota.Rows(0).Item("MunicipioPrestacaoServicoCod"),
                                   dtNota.Rows(0).Item("CodigoCnae"),
                                   dtNota.Rows(0).Item("ItemListaServico"),
                                   dtNota.Rows(0).Item("BaseCalculoPis"),
                                   dtNota.Rows(0).Item("AliquotaPis"),
                                   dtNota.Rows(0).Item("ValorPis"),
                                   dtNota.Rows(0).Item("BaseCalculoCofins"),
                                   dtNota.Rows(0).Item("AliquotaCofins"),
                                   dtNota.Rows(0).Item("ValorCofins"),
                                   dtNota.Rows(0).Item("BaseCalculoInss"),
                                   dtNota.Rows(0).Item("AliquotaInss"),
                                   dtNota.Rows(0).Item("ValorInss"),
                                   dtNota.Rows(0).Item("BaseCalculoIr"),
                                   dtNota.Rows(0).Item("AliquotaIr"),
                                   dtNota.Rows(0).Item("ValorIr"),
                                   dtNota.Rows(0).Item("BaseCalculoCsll"),
                                   dtNota.Rows(0).Item("AliquotaCsll"),
                                   dtNota.Rows(0).Item("ValorCsll"),
                                   dtNota.Rows(0).Item("DescontoIncondicionado"),
                                   dtNota.Rows(0).Item("DescontoCondicionado"),
                                   dtNota.Rows(0).Item("OutrasRetencoes"),
                                   dtNota.Rows(0).Item("ValorDeducoes"),
                                   dtNota.Rows(0).Item("ValorServicos"),
                                   dtNota.Rows(0).Item("AliquotaServicos"),
                                   dtNota.Rows(0).Item("ValorIss"),
                                   dtNota.Rows(0).Item("IssRetido"),
                                   dtNota.Rows(0).Item("ValorIssRetido"),
                                   dtNota.Rows(0).Item("ValorRecolher"),
                                   dtNota.Rows(0).Item("CodigoObra"),
                                   dtNota.Rows(0).Item("Art"),
                                   dtNota.Rows(0).Item("OutrasInformacoes"),
                                   dtNota.Rows(0).Item("DataVencimento"))

                        Application.DoEvents()
                        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

                        MsgBox("Não foi possível atualizar a nota. Erro ao gravar o log no banco de dados")
                    End If

                Else
                    Application.DoEvents()
                    DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

                    ' Reached when AtualizarNfse returned 0 or less. The stored nota was only
                    ' read, so no write-back is needed.
                    MsgBox("Não foi possível atualizar a nota. Erro ao atualizar a nota no banco de dados")

                End If


            Catch ex As Exception

                ' Catches errors from reading the form, the lookups, the save, the log and the
                ' service loop. It reports ex.Message after closing the wait form.
                Application.DoEvents()
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

                MsgBox("Não foi possível atualizar a nota. " & ex.Message, MsgBoxStyle.Critical)

            End Try

            ' Runs after every outcome of the Try, failures included, so the form is cleared and
            ' the toolbar reset even when nothing was saved. It is skipped only when ValidarPost
            ' fails.
            LimparForm()
            AtivarDesativarPaineis()
            CadSis.BotaoInicio(ToolBotoes, Frame)
        End If

    End Sub


End Class
