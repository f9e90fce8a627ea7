Imports System.IO
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Imports System.Linq
Imports DevExpress.XtraCharts
Imports System.Net.Mail
Imports Newtonsoft.Json.Linq
Imports RestSharp


Partial Public Class FrmEmissaoBoleto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the print button from start to finish. It checks the agreement, clears this user's
    ''' working data, saves the instructions and the agreement to the registry, converts the amount
    ''' boxes, and asks objEmissao_Boleto.GeraImpressao to prepare the slips. GeraImpressao returns
    ''' a string that names the layout family. The rest of the method branches on that string and on
    ''' TxtTipo, in this order: water bills, ISS/fee booklets, IPTU booklets, then one block per
    ''' family for single slips. Each matched block loads a .mrt template, connects it, sets
    ''' parameters, opens the preview and exits. Reaching the last line therefore means no block
    ''' matched.
    ''' </summary>
    Private Sub BtCarne_Click(sender As System.Object, e As System.EventArgs) Handles BtCarne.Click
        ' Holds the layout-family key returned by GeraImpressao. The values tested below are
        ' "Arrecadacao", "cxsemregistro", "cxcomregistro", "237semregistro", "033semregistro",
        ' "033comregistro", "bbsemregistro", "748semregistro" and "748comregistro". An empty
        ' string means nothing was found to print.
        Dim resposta As String = ""
        ' Filled only in the IPTU booklet path of the "bbsemregistro" family. There, the text
        ' returned by buscatipo chooses between two installment templates.
        Dim wtipoimpressao As String = ""
        ' Starts at zero and is replaced only when TxtDescontoUnica holds a number. A blank or
        ' non-numeric box therefore sends a zero discount to GeraImpressao instead of raising a
        ' conversion error. The financial and expediente amounts below follow the same rule.
        Dim valordesconto As Decimal
        valordesconto = 0
        Dim valorexpfinanceiro As Decimal
        valorexpfinanceiro = 0
        Dim wexpediente As Decimal
        wexpediente = 0
        ' Passed to GeraImpressao as an empty string. Nothing in this method reads it afterwards.
        Dim wbarras As String = ""
        ' Print margins for water bills, read from the registry in the water-bill block. A value
        ' of -1 means "not configured", and the template then keeps its own margins.
        Dim wagua_m_topo As Decimal
        Dim wagua_m_fundo As Decimal
        Dim wagua_m_direta As Decimal
        Dim wagua_m_esquerda As Decimal
        ' Read from the registry in the water-bill block. When true, it selects the left-aligned
        ' water layout, but only for firms that none of the explicit firm checks match.
        Dim wagua_bandeja As Boolean = False

        ' This check runs before DeletaDados, so an empty agreement selection stops here without
        ' touching the user's working data.
        If CmbArrecadacao.Text = "" Then
            MsgBox("Favor Selecionar um Tipo de Arrecadação!")
            Exit Sub
        End If

        ' Called before GeraImpressao and keyed by WkCodUsuario. The same id is later passed to
        ' the reports as id_usuario and used as the filter in the IPTU booklet SQL, so the reports
        ' read the rows prepared by this run for this user.
        objEmissao_Boleto.DeletaDados(WkCodUsuario)

        ' Extracts the four characters just before ".EXE" in the running program's path. Example:
        ' "C:\MILELOR\agua.EXE" has ".EXE" at position 11, and Mid from position 7 for 4
        ' characters gives "agua". The search ignores case, so ".exe" matches too; without a
        ' match wapp keeps the whole path, and the program is treated as the non-water one.
        Dim wapp As String = System.Windows.Forms.Application.ExecutablePath
        Dim wlendas As Integer = InStr(wapp, ".EXE", CompareMethod.Text)
        If wlendas > 0 Then
            wapp = Mid(wapp, wlendas - 4, 4)
        End If

        ' The water program ("agua") stores its defaults under its own registry application name.
        ' This keeps its instructions and agreement choice separate from those of the main
        ' program.
        If wapp <> "agua" Then
            SaveSetting("BWarrecadacao", "Padrao", "instrucoes", TxtMensagem.Text)
            ' The agreement id is saved as the default only when TxtTipoArrecadacao is empty. When
            ' that box has a value, the stored default is left unchanged. SaveSetting stores
            ' SelectedValue as text.
            If TxtTipoArrecadacao.Text = "" Then
                SaveSetting("BWarrecadacao", "Padrao", "idbanco", CmbArrecadacao.SelectedValue)
            End If
        Else
            ' Same two settings as above, written under the water program's own registry key.
            SaveSetting("BWarrecadacaoagua", "Padrao", "instrucoes", TxtMensagem.Text)
            If TxtTipoArrecadacao.Text = "" Then
                SaveSetting("BWarrecadacaoagua", "Padrao", "idbanco", CmbArrecadacao.SelectedValue)
            End If
        End If
        ' IsNumeric and the implicit conversion to Decimal both follow the current culture. With a
        ' comma as the decimal separator, "12,50" becomes 12.5, while "12.50" may be read
        ' differently.
        If IsNumeric(TxtDescontoUnica.Text) Then
            valordesconto = TxtDescontoUnica.Text
        End If
        If IsNumeric(txtExpFinanceiro.Text) Then
            valorexpfinanceiro = txtExpFinanceiro.Text
        End If
        If IsNumeric(TxtExpediente.Text) Then
            wexpediente = TxtExpediente.Text
        End If
        ' Refresh paints the loading picture immediately. The rest of the handler runs on the UI
        ' thread, so without it the form would not repaint until the handler returns.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' A single-payment request is sent to GeraImpressao as installment 0. The text box itself
        ' is overwritten, so the form shows 0 afterwards and later clicks also send 0.
        If TxtParcelaUnica.Text = "True" Then
            TxtParcela.Text = 0
        End If

        ' Prepares the data to print and returns the family key. The description argument joins
        ' the two description boxes with " - ", so two empty boxes still send " - ". The pair
        ' TxtSeqSistema/TxtSeqSistemaFinal and the two logradouro boxes carry the range used for
        ' batch runs. TxtModoAlteracao and TxtTipoImpressao are passed through as entered.
        resposta = objEmissao_Boleto.GeraImpressao(CmbArrecadacao.SelectedValue, TxtContribuinte.Text, TxtSistema.Text, TxtSeqSistema.Text, _
                   TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCdDivida.Text, TxtCdSubDivida.Text, TxtMensagem.Text, _
                   TxtDescricao_Debito.Text & " - " & TxtDescricao.Text, TxtTipo.Text, valordesconto, TxtSeqSistemaFinal.Text, _
                   wbarras, valorexpfinanceiro, wexpediente, TxtTipoImpressao.Text, _
                   TxtLogradouroInicial.Text, TxtLogradouroFinal.Text, TxtModoAlteracao.Text)

        ' Retirar Codigo de Barras IPTU
        If wkCodBarInativo = "Sim" Then
            ' Runs whenever the global flag reads "Sim". This happens after generation and
            ' whatever GeraImpressao returned, including an empty result.
            objEmissao_Boleto.InativarCodBar()
        End If

        ' Hidden again before any message box or preview opens, so the picture never stays over a
        ' report window.
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
        ' This only shows a warning; execution continues. Water bills and both booklet types still
        ' leave through their own blocks. Any other TxtTipo with an empty result fails every
        ' family test and also shows the closing error message, so the user sees two messages.
        If resposta = "" Then
            MsgBox("Fatura não encontrada para impressão!")
        End If
        ' Water bills are handled entirely inside this block. They always leave through its Exit
        ' Sub, whatever family was returned.
        If TxtTipo.Text = "fatura_agua" Then
            ' These margins and the tray flag are read from the "BWarrecadacao" key even in the
            ' water program. GetSetting returns text ("-1" or "False" when unset), which VB
            ' converts to Decimal or Boolean on assignment.
            wagua_m_topo = GetSetting("BWarrecadacao", "Padrao", "agua_m_topo", -1)
            wagua_m_fundo = GetSetting("BWarrecadacao", "Padrao", "agua_m_fundo", -1)
            wagua_m_direta = GetSetting("BWarrecadacao", "Padrao", "agua_m_direta", -1)
            wagua_m_esquerda = GetSetting("BWarrecadacao", "Padrao", "agua_m_esquerda", -1)
            wagua_bandeja = GetSetting("BWarrecadacao", "Padrao", "agua_bandeja", False)

            ' Called for every water bill before the family is checked. It therefore runs even
            ' when no layout is printed afterwards.
            objEmissao_Boleto.DeletaBarraDebitoAutomatico()

            ' Only the "Arrecadacao" family has a water-bill layout. Any other result prints
            ' nothing and still exits at the end of the block.
            If resposta = "Arrecadacao" Then
                Dim rel_arrecadacao As New StiReport
                ' Template order of precedence: firm 13 gets the field layout; firms 113, 114 and
                ' 22 get the double layout; firm 16 chooses by TxtOrdem; every other firm falls
                ' back to the registry tray setting.
                If WkCodFirma = 13 Then

                    rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_fatura_agua_campos" & ".mrt")

                Else
                    If WkCodFirma = 113 Or WkCodFirma = 114 Or WkCodFirma = 22 Then
                        rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_fatura_agua_dupla" & ".mrt")

                    Else
                        If WkCodFirma = 16 Then
                            ' For firm 16, TxtOrdem "C" selects the standard water layout. Any
                            ' other value, including an empty box, selects the alternate data
                            ' layout.
                            If TxtOrdem.Text = "C" Then
                                rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_fatura_agua" & ".mrt")
                            Else
                                rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_fatura_agua_dados_veldania" & ".mrt")

                            End If
                        Else
                            ' Reached only by firms outside the explicit list. False, including an
                            ' unset registry value, keeps the standard layout.
                            If wagua_bandeja = False Then
                                rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_fatura_agua" & ".mrt")
                            Else
                                rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_fatura_agua_esquerda" & ".mrt")

                            End If
                        End If
                    End If
                End If

                ' The right margin alone decides whether margins were configured. When it is 0 or
                ' more, all four values are written to the first page together, and the other
                ' three are applied exactly as read from the registry.
                If wagua_m_direta >= 0 Then
                    With rel_arrecadacao.Pages.Item(0)
                        .Margins.Top = wagua_m_topo
                        .Margins.Bottom = wagua_m_fundo
                        .Margins.Right = wagua_m_direta
                        .Margins.Left = wagua_m_esquerda
                    End With
                End If

                ' Removes the template's design-time connections and adds one named "fonte_dados"
                ' pointing at rel_caminho, so the report queries the current database. The name
                ' must match the one the template's data sources use, otherwise they find no
                ' connection.
                rel_arrecadacao.Dictionary.Databases.Clear()

                rel_arrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                ' The water template is selected by codigo_geracao, taken from TxtSeqSistema,
                ' rather than by the user id that the other templates use.
                rel_arrecadacao("codigo_geracao") = TxtSeqSistema.Text

                ' Compile builds the template's code with the parameters set above. Show renders
                ' the report and opens the preview window, from which it is printed.
                rel_arrecadacao.Compile()
                rel_arrecadacao.Show()

            End If
            Exit Sub
        End If


        ' carne do isstx
        If TxtTipo.Text = "carne_isstx_capa" Or TxtTipo.Text = "carne_isstx_parcela" Then
            ' The ISS/fee booklet block tests each family with a separate If. resposta holds a
            ' single value, so at most one of them runs, and the block always exits afterwards.
            If resposta = "Arrecadacao" Then
                Dim rel_arrecadacao As New StiReport
                ' Covers come from their own template and receive the year from TxtAno as
                ' wexercicio. Installments receive only id_usuario.
                If TxtTipo.Text = "carne_isstx_capa" Then
                    rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_carne_isstx_capas" & ".mrt")
                    rel_arrecadacao("wexercicio") = TxtAno.Text
                Else
                    rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_carne_isstx_parcelas" & ".mrt")
                End If

                rel_arrecadacao.Dictionary.Databases.Clear()
                rel_arrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                ' The booklet templates select their rows by this user id. This is why DeletaDados
                ' and GeraImpressao run with the same WkCodUsuario first.
                rel_arrecadacao("id_usuario") = WkCodUsuario
                rel_arrecadacao.Compile()
                rel_arrecadacao.Show()

            End If

            ' Both 104 results share one installment template. Only the vcarteira and vespeciedoc
            ' variables distinguish registered slips from unregistered ones.
            If resposta = "cxsemregistro" Or resposta = "cxcomregistro" Then
                Dim rel_boleto As New StiReport

                ' Every bank family prints covers from the same "boleto_carne_isstx_capas"
                ' template; only the installment template varies by bank.
                If TxtTipo.Text = "carne_isstx_capa" Then

                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_isstx_capas" & ".mrt")
                Else
                    rel_boleto.Load(wk_caminho_rel & "\taxas_parcelas_104_semregistro" & ".mrt")
                    ' Variables are looked up by name in Dictionary.Variables, so the template
                    ' must define vcarteira and vespeciedoc. The registered result gets "RG"/"DM";
                    ' the unregistered one gets "SR"/"RC-CI".
                    If resposta = "cxcomregistro" Then
                        rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "RG"
                        rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "DM"
                    Else
                        rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "SR"
                        rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "RC-CI"
                    End If

                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                rel_boleto.Compile()
                rel_boleto.Show()
            End If

            ' The 237 family has a single unregistered installment template and needs no carteira
            ' variables.
            If resposta = "237semregistro" Then
                Dim rel_boleto As New StiReport

                If TxtTipo.Text = "carne_isstx_capa" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_isstx_capas" & ".mrt")

                Else

                    rel_boleto.Load(wk_caminho_rel & "\taxas_parcelas_237_semregistro" & ".mrt")

                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                rel_boleto.Compile()
                rel_boleto.Show()

            End If

            ' The 033 family chooses its installment template by registration variant. Covers come
            ' from the shared template.
            If resposta = "033semregistro" Or resposta = "033comregistro" Then
                Dim rel_boleto As New StiReport

                If TxtTipo.Text = "carne_isstx_capa" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_isstx_capas" & ".mrt")

                Else

                    If resposta = "033comregistro" Then
                        rel_boleto.Load(wk_caminho_rel & "\taxas_parcelas_033_comregistro" & ".mrt")
                    Else
                        rel_boleto.Load(wk_caminho_rel & "\taxas_parcelas_033_semregistro" & ".mrt")
                    End If

                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                rel_boleto.Compile()
                rel_boleto.Show()

            End If

            ' The 001 family appears here only as unregistered, with a single installment
            ' template.
            If resposta = "bbsemregistro" Then
                Dim rel_boleto As New StiReport

                If TxtTipo.Text = "carne_isstx_capa" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_isstx_capas" & ".mrt")

                Else

                    rel_boleto.Load(wk_caminho_rel & "\taxas_parcelas_001_semregistro" & ".mrt")

                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                rel_boleto.Compile()
                rel_boleto.Show()
            End If

            ' For ISS/fee booklets only the registered 748 result has a block. A "748semregistro"
            ' result prints nothing here but still reaches the Exit Sub below.
            If resposta = "748comregistro" Then
                Dim rel_boleto As New StiReport

                If TxtTipo.Text = "carne_isstx_capa" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_isstx_capas" & ".mrt")

                Else

                    rel_boleto.Load(wk_caminho_rel & "\taxas_parcelas_748_comregistro" & ".mrt")

                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                rel_boleto.Compile()
                rel_boleto.Show()

            End If
            ' This exit keeps booklet requests out of the single-slip branches further down, which
            ' would otherwise test the same family keys again.
            Exit Sub
        End If

        ' carne do iptu_itbi
        If TxtTipo.Text = "carne_iptu_recibo" Or TxtTipo.Text = "carne_iptu_capa" Or TxtTipo.Text = "carne_iptu_parcela" Or TxtTipo.Text = "carne_iptu_todos" Then
            ' Shown again because GerarOrdemIptu runs after the first loading picture was hidden,
            ' and it can take a noticeable time.
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            ' Sort key passed to GerarOrdemIptu. Later assignments override earlier ones, so
            ' TxtOrdem wins over the firm defaults. Example: firm 22 with TxtOrdem "QUADRA" is set
            ' to "RUA" first and ends with "QUADRA". Firm 110 with an empty TxtOrdem ends with
            ' "NOME". A firm not listed, with an empty TxtOrdem, sends an empty string.
            Dim wordenacao As String = ""
            If WkCodFirma = 15 Then
                wordenacao = "QUADRA"
            End If
            If WkCodFirma = 90 Or WkCodFirma = 96 Then
                wordenacao = "RUA"
            End If
            ' When TxtOrdem is "LOGRADOURO", this sets "RUA", but the TxtOrdem test two steps
            ' later replaces it with "LOGRADOURO". Only firm 22 keeps "RUA" from this test.
            If WkCodFirma = 22 Or TxtOrdem.Text = "LOGRADOURO" Then
                wordenacao = "RUA"
            End If
            If WkCodFirma = 110 Then
                wordenacao = "NOME"
            End If
            If TxtOrdem.Text = "LOGRADOURO" Then
                wordenacao = "LOGRADOURO"
            End If
            If TxtOrdem.Text = "QUADRA" Then
                wordenacao = "QUADRA"
            End If

            ' Runs before the family check, for every family and for an empty result alike. It
            ' receives the year, the sort key, and the sequence and street ranges from the form.
            objEmissao_Boleto.GerarOrdemIptu(TxtAno.Text, wordenacao, TxtSeqSistema.Text, TxtSeqSistemaFinal.Text, _
                                             TxtLogradouroInicial.Text, TxtLogradouroFinal.Text)

            PictureCarregando.Visible = False
            PictureCarregando.Refresh()

            ' The "Arrecadacao" family loads all four booklet kinds into one report object. The
            ' four TxtTipo tests are exclusive because the outer condition admits only these four
            ' values.
            If resposta = "Arrecadacao" Then
                Dim rel_carne_iptu_recibo As New StiReport

                If TxtTipo.Text = "carne_iptu_recibo" Then
                    rel_carne_iptu_recibo.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_recibos" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_capa" Then
                    rel_carne_iptu_recibo.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_capas" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_parcela" Then
                    ' Installments in this family reuse the ISS/fee installment template.
                    rel_carne_iptu_recibo.Load(wk_caminho_rel & "\arrecadacao_carne_isstx_parcelas" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_todos" Then
                    ' For the complete booklet, firm 20 gets its own variant of the collection
                    ' template; every other firm gets the standard one.
                    If WkCodFirma = 20 Then
                        rel_carne_iptu_recibo.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca_arr_rec" & ".mrt")
                    Else
                        rel_carne_iptu_recibo.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca_arr" & ".mrt")
                    End If
                End If
                rel_carne_iptu_recibo.Dictionary.Databases.Clear()
                rel_carne_iptu_recibo.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_carne_iptu_recibo("id_usuario") = WkCodUsuario

                ' The page cache lets long booklets render without holding every page in memory.
                ' The two StiOptions values are global engine settings, so once set here they
                ' apply to every report rendered later in the process.
                rel_carne_iptu_recibo.ReportCacheMode = StiReportCacheMode.On
                StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                ' For the complete booklet, the query on DataBand4 is replaced by the one built
                ' here. Editing that band's data source in the template therefore has no effect on
                ' this print.
                If TxtTipo.Text = "carne_iptu_todos" Then

                    Dim wdados As String


                    ' Returns one row per barcode generated for this user, with its financial line
                    ' and tribute description. The RIGHT JOIN keeps every barcode row even when no
                    ' financial row matches; those columns then come back null. The LEFT JOIN
                    ' keeps financial rows that have no tribute for that year and system, leaving
                    ' descricao null. WkCodUsuario is appended to the text as a number.
                    wdados = "SELECT dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.seqsistema, dbo.tb_cadastro_financeiro_seq.ano, dbo.tb_cadastro_financeiro_seq.mes, dbo.tb_cadastro_financeiro_seq.parcela, dbo.tb_cadastro_financeiro_seq.cddivida, dbo.tb_cadastro_financeiro_seq.cdsubdivida, dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_cadastro_financeiro_seq.valor, dbo.tb_tributos.descricao FROM dbo.tb_cadastro_financeiro_seq LEFT JOIN dbo.tb_tributos ON dbo.tb_cadastro_financeiro_seq.ano = dbo.tb_tributos.exercicio AND dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_tributos.sistema AND dbo.tb_cadastro_financeiro_seq.tributo = dbo.tb_tributos.tributo RIGHT JOIN tb_codigo_de_barras ON dbo.tb_cadastro_financeiro_seq.sistema = tb_codigo_de_barras.sistema AND dbo.tb_cadastro_financeiro_seq.seqsistema = tb_codigo_de_barras.seqsistema AND dbo.tb_cadastro_financeiro_seq.ano = tb_codigo_de_barras.ano AND dbo.tb_cadastro_financeiro_seq.mes = tb_codigo_de_barras.mes AND dbo.tb_cadastro_financeiro_seq.parcela = tb_codigo_de_barras.parcela AND dbo.tb_cadastro_financeiro_seq.cddivida = tb_codigo_de_barras.cddivida AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = tb_codigo_de_barras.cdsubdivida WHERE tb_codigo_de_barras.id_usuario = " & WkCodUsuario

                    ' GetComponentByName finds the band by its designer name. The cast requires
                    ' the band's data source to be an SQL source, otherwise the assignment fails
                    ' at run time. CommandTimeout is in seconds, so the query gets four minutes.
                    Dim DataBand As Stimulsoft.Report.Components.StiDataBand = rel_carne_iptu_recibo.GetComponentByName("DataBand4")
                    Dim Data As Stimulsoft.Report.Dictionary.StiSqlSource = DataBand.DataSource
                    Data.SqlCommand = wdados
                    Data.CommandTimeout = 240

                End If


                ' The cover template receives the same user-filtered query, attached to DataBand2
                ' instead of DataBand4.
                If TxtTipo.Text = "carne_iptu_capa" Then

                    Dim wdados As String


                    wdados = "SELECT dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.seqsistema, dbo.tb_cadastro_financeiro_seq.ano, dbo.tb_cadastro_financeiro_seq.mes, dbo.tb_cadastro_financeiro_seq.parcela, dbo.tb_cadastro_financeiro_seq.cddivida, dbo.tb_cadastro_financeiro_seq.cdsubdivida, dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_cadastro_financeiro_seq.valor, dbo.tb_tributos.descricao FROM dbo.tb_cadastro_financeiro_seq LEFT JOIN dbo.tb_tributos ON dbo.tb_cadastro_financeiro_seq.ano = dbo.tb_tributos.exercicio AND dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_tributos.sistema AND dbo.tb_cadastro_financeiro_seq.tributo = dbo.tb_tributos.tributo RIGHT JOIN tb_codigo_de_barras ON dbo.tb_cadastro_financeiro_seq.sistema = tb_codigo_de_barras.sistema AND dbo.tb_cadastro_financeiro_seq.seqsistema = tb_codigo_de_barras.seqsistema AND dbo.tb_cadastro_financeiro_seq.ano = tb_codigo_de_barras.ano AND dbo.tb_cadastro_financeiro_seq.mes = tb_codigo_de_barras.mes AND dbo.tb_cadastro_financeiro_seq.parcela = tb_codigo_de_barras.parcela AND dbo.tb_cadastro_financeiro_seq.cddivida = tb_codigo_de_barras.cddivida AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = tb_codigo_de_barras.cdsubdivida WHERE tb_codigo_de_barras.id_usuario = " & WkCodUsuario

                    Dim DataBand As Stimulsoft.Report.Components.StiDataBand = rel_carne_iptu_recibo.GetComponentByName("DataBand2")
                    Dim Data As Stimulsoft.Report.Dictionary.StiSqlSource = DataBand.DataSource
                    Data.SqlCommand = wdados
                    Data.CommandTimeout = 240

                End If


                rel_carne_iptu_recibo.Compile()
                rel_carne_iptu_recibo.Show()

            End If

            ' The 104 family loads one template per TxtTipo in independent Ifs. The outer booklet
            ' condition guarantees that exactly one of them matches, so rel_boleto is always
            ' loaded before it is connected.
            If resposta = "cxsemregistro" Or resposta = "cxcomregistro" Then
                Dim rel_boleto As New StiReport
                If TxtTipo.Text = "carne_iptu_recibo" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_recibos" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_capa" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_capas" & ".mrt")
                End If
                ' 104 installments share one template. vcarteira and vespeciedoc are set by
                ' registration variant, as in the ISS/fee block.
                If TxtTipo.Text = "carne_iptu_parcela" Then

                    rel_boleto.Load(wk_caminho_rel & "\iptu_parcelas_104_semregistro" & ".mrt")
                    If resposta = "cxcomregistro" Then
                        rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "RG"
                        rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "DM"
                    Else
                        rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "SR"
                        rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "RC-CI"
                    End If

                End If
                ' The complete booklet uses the general collection template for every bank family.
                ' Its year comes from WkExercicio, not from TxtAno.
                If TxtTipo.Text = "carne_iptu_todos" Then

                    rel_boleto.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca" & ".mrt")
                    rel_boleto("wexercicio") = WkExercicio

                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                rel_boleto.Compile()
                rel_boleto.Show()
            End If

            ' Same arrangement as the 104 family, but with the 237 installment template and no
            ' carteira variables.
            If resposta = "237semregistro" Then
                Dim rel_boleto As New StiReport

                If TxtTipo.Text = "carne_iptu_recibo" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_recibos" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_capa" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_capas" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_parcela" Then

                    rel_boleto.Load(wk_caminho_rel & "\iptu_parcelas_237_semregistro" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_todos" Then

                    rel_boleto.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca" & ".mrt")
                    rel_boleto("wexercicio") = WkExercicio

                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                rel_boleto.Compile()
                rel_boleto.Show()

            End If
            ' The 033 family can write the booklet to a PDF file instead of opening a preview,
            ' when TxtPDF reads "True".
            If resposta = "033semregistro" Or resposta = "033comregistro" Then
                Dim rel_boleto As New StiReport
                Dim woutput As String = ""
                Dim wretorn As String = ""
                If TxtPDF.Text = "True" Then
                    ' Answering No exits before any template is loaded. The data already prepared
                    ' by GeraImpressao and GerarOrdemIptu stays as it is.
                    If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    ' Cancelling the dialog exits before any template is loaded. When no name is
                    ' chosen, woutput and wretorn stay empty.
                    Dim dlg As New SaveFileDialog

                    dlg.Filter = "PDF File|*.pdf"
                    dlg.Title = "Salvar Aquivo PDF"
                    If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                    If dlg.FileName <> "" Then
                        woutput = dlg.FileName
                        ' Removes the extension from the chosen name. Example: in
                        ' "C:\saida\carnes.pdf" the last "." is at position 16, so the first 15
                        ' characters give "C:\saida\carnes", and ".pdf" is added back on export.
                        Dim arquivotext As Integer = InStrRev(woutput, ".")
                        arquivotext = arquivotext - 1
                        wretorn = Mid(woutput, 1, arquivotext)
                    End If
                End If

                If TxtTipo.Text = "carne_iptu_recibo" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_recibos" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_capa" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_capas" & ".mrt")
                End If
                ' The registered and unregistered 033 results differ only in the installment
                ' template. Receipts, covers and the complete booklet use the shared templates.
                If resposta = "033comregistro" Then
                    If TxtTipo.Text = "carne_iptu_parcela" Then
                        rel_boleto.Load(wk_caminho_rel & "\iptu_parcelas_033_comregistro" & ".mrt")
                    End If
                    If TxtTipo.Text = "carne_iptu_todos" Then

                        rel_boleto.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca" & ".mrt")
                        rel_boleto("wexercicio") = WkExercicio
                    End If
                Else
                    If TxtTipo.Text = "carne_iptu_parcela" Then

                        rel_boleto.Load(wk_caminho_rel & "\iptu_parcelas_033_semregistro" & ".mrt")
                    End If
                    If TxtTipo.Text = "carne_iptu_todos" Then

                        rel_boleto.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca" & ".mrt")
                        rel_boleto("wexercicio") = WkExercicio
                    End If
                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                Dim wcont As Integer = 0
                Dim wcont1 As Integer = 0

                ' Caching is turned off for this family, unlike the "Arrecadacao" booklet above.
                ' The global StiOptions values set there are not changed here.
                rel_boleto.ReportCacheMode = StiReportCacheMode.Off


                ' The PDF route uses Render instead of Compile and Show. Render builds the pages,
                ' ExportPdf writes them to the base name plus ".pdf", and Reset followed by
                ' clearing both references releases the rendered pages.
                If TxtPDF.Text = "True" Then

                    rel_boleto.Render()
                    Dim pdfExportService As New Stimulsoft.Report.Export.StiPdfExportService
                    pdfExportService.ExportPdf(rel_boleto, wretorn & ".pdf")
                    rel_boleto.Reset()
                    rel_boleto = Nothing
                    pdfExportService = Nothing
                Else
                    rel_boleto.Compile()
                    rel_boleto.Show()
                End If

            End If


            ' The 748 family repeats the 033 arrangement, including the PDF option, and accepts
            ' both registration variants.
            If resposta = "748semregistro" Or resposta = "748comregistro" Then
                Dim rel_boleto As New StiReport
                Dim woutput As String = ""
                Dim wretorn As String = ""
                If TxtPDF.Text = "True" Then
                    If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    Dim dlg As New SaveFileDialog

                    dlg.Filter = "PDF File|*.pdf"
                    dlg.Title = "Salvar Aquivo PDF"
                    If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                    If dlg.FileName <> "" Then
                        woutput = dlg.FileName
                        Dim arquivotext As Integer = InStrRev(woutput, ".")
                        arquivotext = arquivotext - 1
                        wretorn = Mid(woutput, 1, arquivotext)
                    End If
                End If

                If TxtTipo.Text = "carne_iptu_recibo" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_recibos" & ".mrt")
                End If
                ' Firm 96 gets its own cover template; every other firm uses the shared cover
                ' template.
                If WkCodFirma = 96 Then
                    If TxtTipo.Text = "carne_iptu_capa" Then
                        rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_capas_pelvivo" & ".mrt")
                    End If
                Else
                    If TxtTipo.Text = "carne_iptu_capa" Then
                        rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_capas" & ".mrt")
                    End If
                End If
                ' As with 033, only the installment template depends on the registration variant.
                ' The complete booklet always uses the general collection template with
                ' WkExercicio.
                If resposta = "748comregistro" Then
                    If TxtTipo.Text = "carne_iptu_parcela" Then
                        rel_boleto.Load(wk_caminho_rel & "\iptu_parcelas_748_comregistro" & ".mrt")
                    End If
                    If TxtTipo.Text = "carne_iptu_todos" Then

                        rel_boleto.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca" & ".mrt")
                        rel_boleto("wexercicio") = WkExercicio
                    End If
                Else
                    If TxtTipo.Text = "carne_iptu_parcela" Then

                        rel_boleto.Load(wk_caminho_rel & "\iptu_parcelas_748_semregistro" & ".mrt")
                    End If
                    If TxtTipo.Text = "carne_iptu_todos" Then

                        rel_boleto.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca" & ".mrt")
                        rel_boleto("wexercicio") = WkExercicio
                    End If
                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                Dim wcont As Integer = 0
                Dim wcont1 As Integer = 0

                rel_boleto.ReportCacheMode = StiReportCacheMode.Off


                If TxtPDF.Text = "True" Then

                    rel_boleto.Render()
                    Dim pdfExportService As New Stimulsoft.Report.Export.StiPdfExportService
                    pdfExportService.ExportPdf(rel_boleto, wretorn & ".pdf")
                    rel_boleto.Reset()
                    rel_boleto = Nothing
                    pdfExportService = Nothing
                Else
                    rel_boleto.Compile()
                    rel_boleto.Show()
                End If


            End If


            ' The 001 family has no registered result key. Its installment template is chosen
            ' instead from the printing type configured for the selected agreement.
            If resposta = "bbsemregistro" Then

                ' Looked up from the selected agreement. Only the exact text "Cob. Simples Com
                ' Registro 17/19" selects the carteira 17 installment template; any other text,
                ' including empty, selects the unregistered one.
                wtipoimpressao = objEmissao_Boleto.buscatipo(CmbArrecadacao.SelectedValue)

                Dim rel_boleto As New StiReport
                If TxtTipo.Text = "carne_iptu_recibo" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_recibos" & ".mrt")
                End If
                If TxtTipo.Text = "carne_iptu_capa" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_carne_iptu_capas" & ".mrt")
                End If
                If wtipoimpressao = "Cob. Simples Com Registro 17/19" Then
                    If TxtTipo.Text = "carne_iptu_parcela" Then

                        rel_boleto.Load(wk_caminho_rel & "\iptu_parcelas_001_carteira17" & ".mrt")
                    End If

                Else

                    If TxtTipo.Text = "carne_iptu_parcela" Then

                        rel_boleto.Load(wk_caminho_rel & "\iptu_parcelas_001_semregistro" & ".mrt")
                    End If
                End If
                ' The complete booklet does not depend on the printing type.
                If TxtTipo.Text = "carne_iptu_todos" Then

                    rel_boleto.Load(wk_caminho_rel & "\arrecadacao_carne_iptu_cobranca" & ".mrt")
                    rel_boleto("wexercicio") = WkExercicio
                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                rel_boleto("id_usuario") = WkCodUsuario
                rel_boleto.Compile()
                rel_boleto.Show()
            End If

            ' This exit keeps IPTU booklet requests out of the single-slip branches that follow.
            Exit Sub
        End If

        ' Single slips for the 001 family. As in every family below, TxtTipo is tested in a fixed
        ' order: DAM, ITBI, diversos, NOTIFICACAO, escrituracao. Any other value falls through to
        ' the family's general template.
        If resposta = "bbsemregistro" Then

            Dim rel_bb_semregistro As New StiReport
            ' DAM templates use a connection named "fonte de dados", with spaces, unlike the
            ' "fonte_dados" used everywhere else. The name added must match the one these
            ' templates expect.
            If TxtTipo.Text = "DAM" Then

                rel_bb_semregistro.Load(wk_caminho_rel & "\boleto_bb_semregistro_dam" & ".mrt")

                rel_bb_semregistro.Dictionary.Databases.Clear()
                rel_bb_semregistro.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                ' The same TxtSeqSistema value goes into both id_dam and id_dam1, so every query
                ' in the DAM template that filters on either parameter selects the same document.
                rel_bb_semregistro("id_dam") = TxtSeqSistema.Text
                rel_bb_semregistro("id_dam1") = TxtSeqSistema.Text

            Else
                ' ITBI guides are selected by user id and by the guide number held in
                ' TxtSeqSistema.
                If TxtTipo.Text = "ITBI" Then

                    rel_bb_semregistro.Load(wk_caminho_rel & "\guia_itbi_boleto_bb_semregistro" & ".mrt")

                    rel_bb_semregistro.Dictionary.Databases.Clear()
                    rel_bb_semregistro.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    rel_bb_semregistro("id_usuario") = WkCodUsuario
                    rel_bb_semregistro("guia") = TxtSeqSistema.Text

                Else

                    ' Miscellaneous slips also receive the session year WkExercicio as exercicio,
                    ' together with the guide number.
                    If TxtTipo.Text = "diversos" Then

                        rel_bb_semregistro.Load(wk_caminho_rel & "\boleto_bb_semregistro_diver" & ".mrt")

                        rel_bb_semregistro.Dictionary.Databases.Clear()
                        rel_bb_semregistro.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        rel_bb_semregistro("id_usuario") = WkCodUsuario
                        rel_bb_semregistro("exercicio") = WkExercicio
                        rel_bb_semregistro("guia") = TxtSeqSistema.Text

                    Else

                        If TxtTipo.Text = "NOTIFICACAO" Then
                            ' Called with the notification in TxtSeqSistema and the selected
                            ' agreement before the template is loaded. It therefore runs even if
                            ' the user closes the preview without printing.
                            objEmissao_Boleto.AtualizaNotificacaoBoleto(TxtSeqSistema.Text, CmbArrecadacao.SelectedValue)
                            ' In this branch TxtCdSubDivida carries the detail flag: "S" selects
                            ' the full notification template; anything else selects the summary
                            ' one.
                            If TxtCdSubDivida.Text = "S" Then
                                rel_bb_semregistro.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro" & ".mrt")
                            Else
                                rel_bb_semregistro.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro_resumido" & ".mrt")
                            End If
                            rel_bb_semregistro.Dictionary.Databases.Clear()
                            rel_bb_semregistro.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                            ' Bands and texts are looked up by designer name. If a template lacks
                            ' one of these names, GetComponentByName returns Nothing and the first
                            ' property assignment below throws. Both notification templates must
                            ' therefore contain all of them.
                            Dim textoFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_bb_semregistro.GetComponentByName("textoFooter")
                            Dim textoHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_bb_semregistro.GetComponentByName("textoHeader")

                            Dim headerFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_bb_semregistro.GetComponentByName("groupProtocol")
                            Dim headerHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_bb_semregistro.GetComponentByName("headerProtocol")

                            Dim groupMailFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_bb_semregistro.GetComponentByName("groupMail")
                            Dim groupMailHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_bb_semregistro.GetComponentByName("headerMail")

                            Dim groupBankFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_bb_semregistro.GetComponentByName("groupBank")
                            Dim groupBankHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_bb_semregistro.GetComponentByName("headerBank")

                            Dim groupCadastroFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_bb_semregistro.GetComponentByName("footerCadastro")
                            Dim groupCadastroHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_bb_semregistro.GetComponentByName("headerCadastro")

                            Dim GroupHeaderBand1 As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_bb_semregistro.GetComponentByName("GroupHeaderBand1")

                            Dim HorizontalLinePrimitivecadastro As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = rel_bb_semregistro.GetComponentByName("HorizontalLinePrimitive10")

                            Dim text164 As Stimulsoft.Report.Components.StiText = rel_bb_semregistro.GetComponentByName("Text164")
                            Dim text165 As Stimulsoft.Report.Components.StiText = rel_bb_semregistro.GetComponentByName("Text165")
                            Dim text166 As Stimulsoft.Report.Components.StiText = rel_bb_semregistro.GetComponentByName("Text166")
                            Dim text163 As Stimulsoft.Report.Components.StiText = rel_bb_semregistro.GetComponentByName("Text163")

                            Dim text72 As Stimulsoft.Report.Components.StiText = rel_bb_semregistro.GetComponentByName("Text72")

                            ' Top and Height are numeric properties assigned from strings. VB
                            ' converts these with the current culture, so "1,33" means 1.33 only
                            ' where the comma is the decimal separator.
                            text72.Top = "1,33"

                            Dim xNotifica As String
                            ' Reads the default instance of FrmConsultaNotificacao, which must
                            ' have a selected grid row. Its tipo_notificacao cell decides the
                            ' layout, and its ID cell supplies wid further down.
                            xNotifica = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("tipo_notificacao").Value
                            ' A "por cadastro" notification shows the cadastro group, hides
                            ' Text163–Text166, shrinks the header to 0,61 and moves the line to
                            ' 0,55. Every other kind shows those texts, with a 1,36 header and the
                            ' line at 1,37.
                            If xNotifica = "por cadastro" Then
                                groupCadastroFooter.Enabled = True
                                groupCadastroHeader.Enabled = True

                                text164.Enabled = False
                                text165.Enabled = False
                                text166.Enabled = False
                                text163.Enabled = False

                                GroupHeaderBand1.Height = "0,61"

                                HorizontalLinePrimitivecadastro.Top = "0,55"

                            Else
                                groupCadastroFooter.Enabled = False
                                groupCadastroHeader.Enabled = False

                                text164.Enabled = True
                                text165.Enabled = True
                                text166.Enabled = True
                                text163.Enabled = True


                                GroupHeaderBand1.Height = "1,36"

                                HorizontalLinePrimitivecadastro.Top = "1,37"

                            End If

                            ' Delivery options are checked in priority order: payment guide, then
                            ' mail, then protocol. When none is checked, the plain text bands are
                            ' used. Within this chain exactly one of the four band pairs ends up
                            ' enabled.
                            If FrmConsultaNotificacao.ChGuiaPagamento.Checked = True Then
                                groupBankFooter.Enabled = True
                                groupBankHeader.Enabled = True
                                headerFooter.Enabled = False
                                headerHeader.Enabled = False
                                groupMailFooter.Enabled = False
                                groupMailHeader.Enabled = False
                                textoFooter.Enabled = False
                                textoHeader.Enabled = False
                            Else
                                groupBankFooter.Enabled = False
                                groupBankHeader.Enabled = False
                                If FrmConsultaNotificacao.ChCorreios.Checked = True Then
                                    headerFooter.Enabled = False
                                    headerHeader.Enabled = False
                                    groupMailFooter.Enabled = True
                                    groupMailHeader.Enabled = True
                                    textoFooter.Enabled = False
                                    textoHeader.Enabled = False
                                Else
                                    If FrmConsultaNotificacao.ChProtocolo.Checked = True Then
                                        headerFooter.Enabled = True
                                        headerHeader.Enabled = True
                                        groupMailFooter.Enabled = False
                                        groupMailHeader.Enabled = False
                                        textoFooter.Enabled = False
                                        textoHeader.Enabled = False
                                    Else
                                        headerFooter.Enabled = False
                                        headerHeader.Enabled = False
                                        groupMailFooter.Enabled = False
                                        groupMailHeader.Enabled = False
                                        textoFooter.Enabled = True
                                        textoHeader.Enabled = True
                                    End If
                                End If
                            End If

                            groupBankFooter.Enabled = True
                            groupBankHeader.Enabled = True

                            ' The usuario variable prints the user code and name joined by "-".
                            ' For example, code 15 and name ADMIN give "15-ADMIN".
                            rel_bb_semregistro.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
                            ' wid is the selected notification's ID. In this family both
                            ' id_usuario and widuser receive the logged-in user's code.
                            rel_bb_semregistro("wid") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("ID").Value
                            rel_bb_semregistro("wexercicio") = WkExercicio
                            rel_bb_semregistro("id_usuario") = WkCodUsuario
                            rel_bb_semregistro("widuser") = WkCodUsuario

                            ' Same cache settings as for the IPTU booklet. The StiOptions values
                            ' are global, so they also apply to reports rendered later in the
                            ' process.
                            rel_bb_semregistro.ReportCacheMode = StiReportCacheMode.On
                            StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                            StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5


                        Else

                            ' Bookkeeping slips receive the session year as exercicio and the
                            ' code-name label as usuario.
                            If TxtTipo.Text = "escrituracao" Then

                                rel_bb_semregistro.Load(wk_caminho_rel & "\boleto_bb_semregistro_escrituracao" & ".mrt")

                                rel_bb_semregistro.Dictionary.Databases.Clear()
                                rel_bb_semregistro.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                rel_bb_semregistro.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
                                rel_bb_semregistro("exercicio") = WkExercicio
                                rel_bb_semregistro("id_usuario") = WkCodUsuario

                            Else

                                ' Any other TxtTipo prints the family's general slip template,
                                ' selected only by user id.
                                rel_bb_semregistro.Load(wk_caminho_rel & "\boleto_bb_semregistro" & ".mrt")

                                rel_bb_semregistro.Dictionary.Databases.Clear()
                                rel_bb_semregistro.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                rel_bb_semregistro("id_usuario") = WkCodUsuario

                            End If

                        End If
                    End If
                End If

            End If
            ' All 001 branches end in this shared Compile and Show, so every branch must leave the
            ' report loaded and connected before reaching it.
            rel_bb_semregistro.Compile()
            rel_bb_semregistro.Show()

            Exit Sub

        End If

        ' 104 family. Every template in this block except the notification ones receives vcarteira
        ' and vespeciedoc according to the registration variant.
        If resposta = "cxsemregistro" Or resposta = "cxcomregistro" Then

            Dim rel_boleto As New StiReport
            ' The 104 DAM template also uses the "fonte de dados" connection name and the doubled
            ' id_dam/id_dam1 parameters.
            If TxtTipo.Text = "DAM" Then

                rel_boleto.Load(wk_caminho_rel & "\boleto_104_semregistro_dam" & ".mrt")
                If resposta = "cxcomregistro" Then
                    rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "RG"
                    rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "DM"
                Else
                    rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "SR"
                    rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "RC-CI"
                End If

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                rel_boleto("id_dam") = TxtSeqSistema.Text
                rel_boleto("id_dam1") = TxtSeqSistema.Text

            Else
                ' ITBI for 104 combines the carteira variables with the user id and guide number.
                If TxtTipo.Text = "ITBI" Then

                    rel_boleto.Load(wk_caminho_rel & "\guia_itbi_boleto_104_semregistro" & ".mrt")
                    If resposta = "cxcomregistro" Then
                        rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "RG"
                        rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "DM"
                    Else
                        rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "SR"
                        rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "RC-CI"
                    End If

                    rel_boleto.Dictionary.Databases.Clear()
                    rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    rel_boleto("id_usuario") = WkCodUsuario
                    rel_boleto("guia") = TxtSeqSistema.Text

                Else

                    ' Miscellaneous 104 slips also receive the document date.
                    If TxtTipo.Text = "diversos" Then

                        rel_boleto.Load(wk_caminho_rel & "\boleto_104_semregistro_diver" & ".mrt")
                        If resposta = "cxcomregistro" Then
                            rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "RG"
                            rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "DM"
                        Else
                            rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "SR"
                            rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "RC-CI"
                        End If
                        ' TxtDataDocumento is passed as the text typed in, without validation or
                        ' date conversion.
                        rel_boleto.Dictionary.Variables.Item("vDataEmissao").Value = TxtDataDocumento.Text


                        rel_boleto.Dictionary.Databases.Clear()
                        rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        rel_boleto("id_usuario") = WkCodUsuario
                        rel_boleto("exercicio") = WkExercicio
                        rel_boleto("guia") = TxtSeqSistema.Text

                    Else

                        ' Bookkeeping for 104 adds the carteira variables to the year and user
                        ' label used by the other families.
                        If TxtTipo.Text = "escrituracao" Then

                            rel_boleto.Load(wk_caminho_rel & "\boleto_104_semregistro_escrituracao" & ".mrt")
                            If resposta = "cxcomregistro" Then
                                rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "RG"
                                rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "DM"
                            Else
                                rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "SR"
                                rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "RC-CI"
                            End If

                            rel_boleto.Dictionary.Databases.Clear()
                            rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                            rel_boleto("id_usuario") = WkCodUsuario
                            rel_boleto("exercicio") = WkExercicio
                            rel_boleto.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

                        Else

                            ' The 104 notification adds the legal-matter, requesting-user and
                            ' signature options to the layout rules shared with the other
                            ' families.
                            If TxtTipo.Text = "NOTIFICACAO" Then
                                objEmissao_Boleto.AtualizaNotificacaoBoleto(TxtSeqSistema.Text, CmbArrecadacao.SelectedValue)
                                If TxtCdSubDivida.Text = "S" Then
                                    rel_boleto.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro" & ".mrt")
                                Else
                                    rel_boleto.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro_resumido" & ".mrt")
                                End If
                                rel_boleto.Dictionary.Databases.Clear()
                                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                ' The cache options only take effect when the report is rendered
                                ' at Show, so setting them before the component lookups has the
                                ' same effect as setting them afterwards.
                                rel_boleto.ReportCacheMode = StiReportCacheMode.On
                                StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                Dim textoFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("textoFooter")
                                Dim textoHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("textoHeader")

                                Dim headerFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupProtocol")
                                Dim headerHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerProtocol")

                                Dim groupMailFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupMail")
                                Dim groupMailHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerMail")

                                Dim groupBankFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupBank")
                                Dim groupBankHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerBank")

                                Dim groupCadastroFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("footerCadastro")
                                Dim groupCadastroHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerCadastro")

                                Dim GroupHeaderBand1 As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("GroupHeaderBand1")

                                Dim HorizontalLinePrimitivecadastro As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = rel_boleto.GetComponentByName("HorizontalLinePrimitive10")

                                Dim text164 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text164")
                                Dim text165 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text165")
                                Dim text166 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text166")
                                Dim text163 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text163")

                                Dim text72 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text72")
                                Dim img4 As Stimulsoft.Report.Components.StiImage = rel_boleto.GetComponentByName("Image4")
                                Dim img5 As Stimulsoft.Report.Components.StiImage = rel_boleto.GetComponentByName("Image5")
                                Dim img6 As Stimulsoft.Report.Components.StiImage = rel_boleto.GetComponentByName("Image6")

                                ' The role names given to Text61, Text214, Text177, Text213,
                                ' Text189 and Text202–Text208 exist only in these variable names.
                                ' The template must contain components with these designer names.
                                Dim Assunto1 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text61")
                                Dim Assunto2 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text214")
                                Dim Responsavel1 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text177")
                                Dim Responsavel2 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text213")
                                Dim txtdadosbanco As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text189")

                                Dim text_cpf As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text202")
                                Dim text_cnpj As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text203")
                                Dim text_nome As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text204")
                                Dim text_endereco As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text205")

                                Dim text_bairro As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text206")
                                Dim text_cidade As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text207")
                                Dim text_cep As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text208")


                                ' RaAssJuridico shows or hides the subject, responsible, bank-data
                                ' and CPF texts. Whichever way it is set, this step disables
                                ' Image4–Image6 and clears their images.
                                If FrmConsultaNotificacao.RaAssJuridico.Checked = False Then

                                    Assunto1.Enabled = False
                                    Assunto2.Enabled = False
                                    Responsavel1.Enabled = False
                                    Responsavel2.Enabled = False
                                    txtdadosbanco.Enabled = False
                                    text_cpf.Enabled = False
                                    img4.Enabled = False
                                    img5.Enabled = False
                                    img6.Enabled = False
                                    img4.image = Nothing
                                    img5.image = Nothing
                                    img6.image = Nothing
                                Else

                                    Assunto1.Enabled = True
                                    Assunto2.Enabled = True
                                    Responsavel1.Enabled = True
                                    Responsavel2.Enabled = True
                                    txtdadosbanco.Enabled = True
                                    text_cpf.Enabled = True
                                    img4.Enabled = False
                                    img5.Enabled = False
                                    img6.Enabled = False
                                    img4.image = Nothing
                                    img5.image = Nothing
                                    img6.image = Nothing

                                End If
                                ' RaAssUsuario controls the CNPJ, name and address texts.
                                ' Image4–Image6 end enabled only when both RaAssUsuario and
                                ' ChAssinatura are checked; in every other combination they end
                                ' disabled with no image.
                                If FrmConsultaNotificacao.RaAssUsuario.Checked = False Then
                                    text_cnpj.Enabled = False
                                    text_nome.Enabled = False
                                    text_endereco.Enabled = False
                                    text_bairro.Enabled = False
                                    text_cidade.Enabled = False
                                    text_cep.Enabled = False
                                    img4.Enabled = False
                                    img5.Enabled = False
                                    img6.Enabled = False
                                    img4.image = Nothing
                                    img5.image = Nothing
                                    img6.image = Nothing
                                Else

                                    text_cnpj.Enabled = True
                                    text_nome.Enabled = True
                                    text_endereco.Enabled = True
                                    text_bairro.Enabled = True
                                    text_cidade.Enabled = True
                                    text_cep.Enabled = True

                                    If FrmConsultaNotificacao.ChAssinatura.Checked = True Then
                                        img4.Enabled = True
                                        img5.Enabled = True
                                        img6.Enabled = True
                                    Else
                                        img4.Enabled = False
                                        img5.Enabled = False
                                        img6.Enabled = False
                                        img4.image = Nothing
                                        img5.image = Nothing
                                        img6.image = Nothing
                                    End If
                                End If


                                ' The same fixed Text72 position as in the other notification
                                ' blocks, subject to the same culture-dependent conversion.
                                text72.Top = "1,33"

                                Dim xNotifica As String
                                xNotifica = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("tipo_notificacao").Value
                                ' Same "por cadastro" sizing as the other families: 0,61 header
                                ' with the line at 0,55, otherwise 1,36 with the line at 1,37.
                                If xNotifica = "por cadastro" Then
                                    groupCadastroFooter.Enabled = True
                                    groupCadastroHeader.Enabled = True

                                    text164.Enabled = False
                                    text165.Enabled = False
                                    text166.Enabled = False
                                    text163.Enabled = False

                                    GroupHeaderBand1.Height = "0,61"

                                    HorizontalLinePrimitivecadastro.Top = "0,55"

                                Else
                                    groupCadastroFooter.Enabled = False
                                    groupCadastroHeader.Enabled = False

                                    text164.Enabled = True
                                    text165.Enabled = True
                                    text166.Enabled = True
                                    text163.Enabled = True


                                    GroupHeaderBand1.Height = "1,36"

                                    HorizontalLinePrimitivecadastro.Top = "1,37"

                                End If

                                ' Same delivery priority as the other families: guide, then mail,
                                ' then protocol, then text.
                                If FrmConsultaNotificacao.ChGuiaPagamento.Checked = True Then
                                    groupBankFooter.Enabled = True
                                    groupBankHeader.Enabled = True
                                    headerFooter.Enabled = False
                                    headerHeader.Enabled = False
                                    groupMailFooter.Enabled = False
                                    groupMailHeader.Enabled = False
                                    textoFooter.Enabled = False
                                    textoHeader.Enabled = False
                                Else
                                    groupBankFooter.Enabled = False
                                    groupBankHeader.Enabled = False
                                    If FrmConsultaNotificacao.ChCorreios.Checked = True Then
                                        headerFooter.Enabled = False
                                        headerHeader.Enabled = False
                                        groupMailFooter.Enabled = True
                                        groupMailHeader.Enabled = True
                                        textoFooter.Enabled = False
                                        textoHeader.Enabled = False
                                    Else
                                        If FrmConsultaNotificacao.ChProtocolo.Checked = True Then
                                            headerFooter.Enabled = True
                                            headerHeader.Enabled = True
                                            groupMailFooter.Enabled = False
                                            groupMailHeader.Enabled = False
                                            textoFooter.Enabled = False
                                            textoHeader.Enabled = False
                                        Else
                                            headerFooter.Enabled = False
                                            headerHeader.Enabled = False
                                            groupMailFooter.Enabled = False
                                            groupMailHeader.Enabled = False
                                            textoFooter.Enabled = True
                                            textoHeader.Enabled = True
                                        End If
                                    End If
                                End If

                                groupBankFooter.Enabled = True
                                groupBankHeader.Enabled = True

                                ' Printed label combining the logged-in user's code and name.
                                rel_boleto.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
                                rel_boleto("wid") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("ID").Value
                                rel_boleto("wexercicio") = WkExercicio
                                ' Here id_usuario and widuser come from the selected row's usuario
                                ' cell, not from the logged-in user. The report therefore reads
                                ' the data tagged with the user that the notification row names.
                                rel_boleto("id_usuario") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("usuario").Value
                                rel_boleto("widuser") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("usuario").Value

                            Else

                                ' Default 104 slip, with the registration-dependent carteira
                                ' variables, selected by the logged-in user's id.
                                rel_boleto.Load(wk_caminho_rel & "\boleto_104_semregistro" & ".mrt")
                                If resposta = "cxcomregistro" Then
                                    rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "RG"
                                    rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "DM"
                                Else
                                    rel_boleto.Dictionary.Variables.Item("vcarteira").Value = "SR"
                                    rel_boleto.Dictionary.Variables.Item("vespeciedoc").Value = "RC-CI"
                                End If
                                rel_boleto.Dictionary.Databases.Clear()
                                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                rel_boleto("id_usuario") = WkCodUsuario

                            End If
                        End If


                    End If
                End If

            End If
            ' Shared Compile and Show for every 104 branch.
            rel_boleto.Compile()
            rel_boleto.Show()

            Exit Sub

        End If


        ' 033 family. DAM, ITBI and miscellaneous slips have a separate template for each
        ' registration variant.
        If resposta = "033semregistro" Or resposta = "033comregistro" Then

            Dim rel_boleto As New StiReport
            If TxtTipo.Text = "DAM" Then
                If resposta = "033comregistro" Then
                    rel_boleto.Load(wk_caminho_rel & "\boleto_santander_comregistro_dam" & ".mrt")
                Else
                    rel_boleto.Load(wk_caminho_rel & "\boleto_santander_semregistro_dam" & ".mrt")
                End If
                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                rel_boleto("id_dam") = TxtSeqSistema.Text
                rel_boleto("id_dam1") = TxtSeqSistema.Text


            Else
                If TxtTipo.Text = "ITBI" Then
                    If resposta = "033comregistro" Then
                        rel_boleto.Load(wk_caminho_rel & "\guia_itbi_boleto_santander_comregistro" & ".mrt")
                    Else
                        rel_boleto.Load(wk_caminho_rel & "\guia_itbi_boleto_santander_semregistro" & ".mrt")
                    End If
                    rel_boleto.Dictionary.Databases.Clear()
                    rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    rel_boleto("id_usuario") = WkCodUsuario
                    rel_boleto("guia") = TxtSeqSistema.Text

                Else

                    If TxtTipo.Text = "diversos" Then
                        If resposta = "033comregistro" Then
                            rel_boleto.Load(wk_caminho_rel & "\boleto_santander_comregistro_diver" & ".mrt")
                        Else
                            rel_boleto.Load(wk_caminho_rel & "\boleto_santander_semregistro_diver" & ".mrt")
                        End If
                        rel_boleto.Dictionary.Databases.Clear()
                        rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        rel_boleto("id_usuario") = WkCodUsuario
                        rel_boleto("exercicio") = WkExercicio
                        rel_boleto("guia") = TxtSeqSistema.Text
                    Else

                        ' Bookkeeping slips use the unregistered 033 template for both variants.
                        If TxtTipo.Text = "escrituracao" Then

                            rel_boleto.Load(wk_caminho_rel & "\boleto_santander_semregistro_escrituracao" & ".mrt")

                            rel_boleto.Dictionary.Databases.Clear()
                            rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                            rel_boleto("id_usuario") = WkCodUsuario
                            rel_boleto("exercicio") = WkExercicio
                            rel_boleto.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

                        Else

                            ' The 033 notification uses the shared layout rules without the
                            ' signature options, and takes the user id from the logged-in user.
                            If TxtTipo.Text = "NOTIFICACAO" Then
                                objEmissao_Boleto.AtualizaNotificacaoBoleto(TxtSeqSistema.Text, CmbArrecadacao.SelectedValue)
                                If TxtCdSubDivida.Text = "S" Then
                                    rel_boleto.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro" & ".mrt")
                                Else
                                    rel_boleto.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro_resumido" & ".mrt")
                                End If
                                rel_boleto.Dictionary.Databases.Clear()
                                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                rel_boleto.ReportCacheMode = StiReportCacheMode.On
                                StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                Dim textoFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("textoFooter")
                                Dim textoHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("textoHeader")

                                Dim headerFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupProtocol")
                                Dim headerHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerProtocol")

                                Dim groupMailFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupMail")
                                Dim groupMailHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerMail")

                                Dim groupBankFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupBank")
                                Dim groupBankHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerBank")

                                Dim groupCadastroFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("footerCadastro")
                                Dim groupCadastroHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerCadastro")

                                Dim GroupHeaderBand1 As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("GroupHeaderBand1")

                                Dim HorizontalLinePrimitivecadastro As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = rel_boleto.GetComponentByName("HorizontalLinePrimitive10")

                                Dim text164 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text164")
                                Dim text165 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text165")
                                Dim text166 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text166")
                                Dim text163 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text163")

                                Dim text72 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text72")

                                text72.Top = "1,33"

                                Dim xNotifica As String
                                xNotifica = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("tipo_notificacao").Value
                                ' Same "por cadastro" sizing rules as the other families.
                                If xNotifica = "por cadastro" Then
                                    groupCadastroFooter.Enabled = True
                                    groupCadastroHeader.Enabled = True

                                    text164.Enabled = False
                                    text165.Enabled = False
                                    text166.Enabled = False
                                    text163.Enabled = False

                                    GroupHeaderBand1.Height = "0,61"

                                    HorizontalLinePrimitivecadastro.Top = "0,55"

                                Else
                                    groupCadastroFooter.Enabled = False
                                    groupCadastroHeader.Enabled = False

                                    text164.Enabled = True
                                    text165.Enabled = True
                                    text166.Enabled = True
                                    text163.Enabled = True


                                    GroupHeaderBand1.Height = "1,36"

                                    HorizontalLinePrimitivecadastro.Top = "1,37"

                                End If

                                ' Same guide–mail–protocol–text priority as the other families.
                                If FrmConsultaNotificacao.ChGuiaPagamento.Checked = True Then
                                    groupBankFooter.Enabled = True
                                    groupBankHeader.Enabled = True
                                    headerFooter.Enabled = False
                                    headerHeader.Enabled = False
                                    groupMailFooter.Enabled = False
                                    groupMailHeader.Enabled = False
                                    textoFooter.Enabled = False
                                    textoHeader.Enabled = False
                                Else
                                    groupBankFooter.Enabled = False
                                    groupBankHeader.Enabled = False
                                    If FrmConsultaNotificacao.ChCorreios.Checked = True Then
                                        headerFooter.Enabled = False
                                        headerHeader.Enabled = False
                                        groupMailFooter.Enabled = True
                                        groupMailHeader.Enabled = True
                                        textoFooter.Enabled = False
                                        textoHeader.Enabled = False
                                    Else
                                        If FrmConsultaNotificacao.ChProtocolo.Checked = True Then
                                            headerFooter.Enabled = True
                                            headerHeader.Enabled = True
                                            groupMailFooter.Enabled = False
                                            groupMailHeader.Enabled = False
                                            textoFooter.Enabled = False
                                            textoHeader.Enabled = False
                                        Else
                                            headerFooter.Enabled = False
                                            headerHeader.Enabled = False
                                            groupMailFooter.Enabled = False
                                            groupMailHeader.Enabled = False
                                            textoFooter.Enabled = True
                                            textoHeader.Enabled = True
                                        End If
                                    End If
                                End If

                                groupBankFooter.Enabled = True
                                groupBankHeader.Enabled = True

                                ' In this family id_usuario and widuser take the logged-in user's
                                ' code, as in the 001 and 748 blocks.
                                rel_boleto.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
                                rel_boleto("wid") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("ID").Value
                                rel_boleto("wexercicio") = WkExercicio
                                rel_boleto("id_usuario") = WkCodUsuario
                                rel_boleto("widuser") = WkCodUsuario

                            Else

                                ' The general 033 slip uses the unregistered template for both
                                ' variants.
                                rel_boleto.Load(wk_caminho_rel & "\boleto_santander_semregistro" & ".mrt")

                                rel_boleto.Dictionary.Databases.Clear()
                                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                rel_boleto("id_usuario") = WkCodUsuario

                            End If
                        End If
                    End If

                End If

            End If
            ' Shared Compile and Show for every 033 branch.
            rel_boleto.Compile()
            rel_boleto.Show()
            Exit Sub
        End If
        ' "Arrecadacao" family. Its DAM template also receives WkExercicio as wexercicio, which
        ' the bank DAM templates do not.
        If resposta = "Arrecadacao" Then
            Dim rel_arrecadacao As New StiReport
            If TxtTipo.Text = "DAM" Then

                rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_semregistro_dam" & ".mrt")

                rel_arrecadacao.Dictionary.Databases.Clear()
                rel_arrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                rel_arrecadacao("id_dam") = TxtSeqSistema.Text
                rel_arrecadacao("id_dam1") = TxtSeqSistema.Text
                rel_arrecadacao("wexercicio") = WkExercicio

            Else
                ' ITBI guide for this family, selected by user id and guide number.
                If TxtTipo.Text = "ITBI" Then

                    rel_arrecadacao.Load(wk_caminho_rel & "\guia_itbi_arrecadacao_semregistro" & ".mrt")

                    rel_arrecadacao.Dictionary.Databases.Clear()
                    rel_arrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    rel_arrecadacao("id_usuario") = WkCodUsuario
                    rel_arrecadacao("guia") = TxtSeqSistema.Text

                Else
                    ' Miscellaneous slips receive the year as exercicio and the guide number, as
                    ' in the bank families.
                    If TxtTipo.Text = "diversos" Then

                        rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_semregistro_diver" & ".mrt")

                        rel_arrecadacao.Dictionary.Databases.Clear()
                        rel_arrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        rel_arrecadacao("id_usuario") = WkCodUsuario
                        rel_arrecadacao("exercicio") = WkExercicio
                        rel_arrecadacao("guia") = TxtSeqSistema.Text

                    Else
                        ' Notifications in this family use the "ARR"-suffixed templates, for both
                        ' the full and the summary variant.
                        If TxtTipo.Text = "NOTIFICACAO" Then
                            objEmissao_Boleto.AtualizaNotificacaoBoleto(TxtSeqSistema.Text, CmbArrecadacao.SelectedValue)
                            If TxtCdSubDivida.Text = "S" Then
                                rel_arrecadacao.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastroARR" & ".mrt")
                            Else
                                rel_arrecadacao.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro_resumidoARR" & ".mrt")
                            End If
                            rel_arrecadacao.Dictionary.Databases.Clear()
                            rel_arrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                            Dim textoFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_arrecadacao.GetComponentByName("textoFooter")
                            Dim textoHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_arrecadacao.GetComponentByName("textoHeader")

                            Dim headerFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_arrecadacao.GetComponentByName("groupProtocol")
                            Dim headerHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_arrecadacao.GetComponentByName("headerProtocol")

                            Dim groupMailFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_arrecadacao.GetComponentByName("groupMail")
                            Dim groupMailHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_arrecadacao.GetComponentByName("headerMail")

                            Dim groupBankFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_arrecadacao.GetComponentByName("groupBank")
                            Dim groupBankHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_arrecadacao.GetComponentByName("headerBank")

                            Dim groupCadastroFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_arrecadacao.GetComponentByName("footerCadastro")
                            Dim groupCadastroHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_arrecadacao.GetComponentByName("headerCadastro")

                            Dim GroupHeaderBand1 As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_arrecadacao.GetComponentByName("GroupHeaderBand1")

                            Dim HorizontalLinePrimitivecadastro As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = rel_arrecadacao.GetComponentByName("HorizontalLinePrimitive10")

                            Dim text164 As Stimulsoft.Report.Components.StiText = rel_arrecadacao.GetComponentByName("Text164")
                            Dim text165 As Stimulsoft.Report.Components.StiText = rel_arrecadacao.GetComponentByName("Text165")
                            Dim text166 As Stimulsoft.Report.Components.StiText = rel_arrecadacao.GetComponentByName("Text166")
                            Dim text163 As Stimulsoft.Report.Components.StiText = rel_arrecadacao.GetComponentByName("Text163")

                            Dim text72 As Stimulsoft.Report.Components.StiText = rel_arrecadacao.GetComponentByName("Text72")

                            ' Same fixed Text72 position, converted with the current culture.
                            text72.Top = "1,33"

                            Dim xNotifica As String
                            xNotifica = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("tipo_notificacao").Value
                            ' Same "por cadastro" header sizing rules as the other families.
                            If xNotifica = "por cadastro" Then
                                groupCadastroFooter.Enabled = True
                                groupCadastroHeader.Enabled = True

                                text164.Enabled = False
                                text165.Enabled = False
                                text166.Enabled = False
                                text163.Enabled = False

                                GroupHeaderBand1.Height = "0,61"

                                HorizontalLinePrimitivecadastro.Top = "0,55"

                            Else
                                groupCadastroFooter.Enabled = False
                                groupCadastroHeader.Enabled = False

                                text164.Enabled = True
                                text165.Enabled = True
                                text166.Enabled = True
                                text163.Enabled = True


                                GroupHeaderBand1.Height = "1,36"

                                HorizontalLinePrimitivecadastro.Top = "1,37"

                            End If

                            ' Same delivery priority: guide, then mail, then protocol, then text.
                            If FrmConsultaNotificacao.ChGuiaPagamento.Checked = True Then
                                groupBankFooter.Enabled = True
                                groupBankHeader.Enabled = True
                                headerFooter.Enabled = False
                                headerHeader.Enabled = False
                                groupMailFooter.Enabled = False
                                groupMailHeader.Enabled = False
                                textoFooter.Enabled = False
                                textoHeader.Enabled = False
                            Else
                                groupBankFooter.Enabled = False
                                groupBankHeader.Enabled = False
                                If FrmConsultaNotificacao.ChCorreios.Checked = True Then
                                    headerFooter.Enabled = False
                                    headerHeader.Enabled = False
                                    groupMailFooter.Enabled = True
                                    groupMailHeader.Enabled = True
                                    textoFooter.Enabled = False
                                    textoHeader.Enabled = False
                                Else
                                    If FrmConsultaNotificacao.ChProtocolo.Checked = True Then
                                        headerFooter.Enabled = True
                                        headerHeader.Enabled = True
                                        groupMailFooter.Enabled = False
                                        groupMailHeader.Enabled = False
                                        textoFooter.Enabled = False
                                        textoHeader.Enabled = False
                                    Else
                                        headerFooter.Enabled = False
                                        headerHeader.Enabled = False
                                        groupMailFooter.Enabled = False
                                        groupMailHeader.Enabled = False
                                        textoFooter.Enabled = True
                                        textoHeader.Enabled = True
                                    End If
                                End If
                            End If

                            groupBankFooter.Enabled = True
                            groupBankHeader.Enabled = True

                            ' The logged-in user's code supplies both id_usuario and widuser in
                            ' this family.
                            rel_arrecadacao.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
                            rel_arrecadacao("wid") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("ID").Value
                            rel_arrecadacao("wexercicio") = WkExercicio
                            rel_arrecadacao("id_usuario") = WkCodUsuario
                            rel_arrecadacao("widuser") = WkCodUsuario

                        Else

                            ' Bookkeeping slips for this family receive the year and the user
                            ' label.
                            If TxtTipo.Text = "escrituracao" Then

                                rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_semregistro_escrituracao" & ".mrt")

                                rel_arrecadacao.Dictionary.Databases.Clear()
                                rel_arrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                rel_arrecadacao("id_usuario") = WkCodUsuario
                                rel_arrecadacao("exercicio") = WkExercicio
                                rel_arrecadacao.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

                            Else

                                ' Any other TxtTipo in this family prints the parcelamento
                                ' template with the year as wexercicio, not a general slip
                                ' template.
                                rel_arrecadacao.Load(wk_caminho_rel & "\arrecadacao_semregistro_parcelamento" & ".mrt")

                                rel_arrecadacao.Dictionary.Databases.Clear()
                                rel_arrecadacao.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                rel_arrecadacao("id_usuario") = WkCodUsuario
                                rel_arrecadacao("wexercicio") = WkExercicio

                            End If

                        End If
                    End If
                End If

            End If
            ' Shared Compile and Show for every "Arrecadacao" branch.
            rel_arrecadacao.Compile()
            rel_arrecadacao.Show()

            Exit Sub

        End If


        ' 237 family. It has only the unregistered variant, so no carteira variables are set.
        If resposta = "237semregistro" Then

            Dim rel_boleto As New StiReport
            If TxtTipo.Text = "DAM" Then

                rel_boleto.Load(wk_caminho_rel & "\boleto_237_semregistro_dam" & ".mrt")

                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                rel_boleto("id_dam") = TxtSeqSistema.Text
                rel_boleto("id_dam1") = TxtSeqSistema.Text

            Else
                If TxtTipo.Text = "ITBI" Then

                    rel_boleto.Load(wk_caminho_rel & "\guia_itbi_boleto_237_semregistro" & ".mrt")
                    rel_boleto.Dictionary.Databases.Clear()
                    rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    rel_boleto("id_usuario") = WkCodUsuario
                    rel_boleto("guia") = TxtSeqSistema.Text

                Else
                    ' Miscellaneous 237 slips receive the year and guide number.
                    If TxtTipo.Text = "diversos" Then

                        rel_boleto.Load(wk_caminho_rel & "\boleto_237_semregistro_diver" & ".mrt")

                        rel_boleto.Dictionary.Databases.Clear()
                        rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        rel_boleto("id_usuario") = WkCodUsuario
                        rel_boleto("exercicio") = WkExercicio
                        rel_boleto("guia") = TxtSeqSistema.Text
                    Else

                        ' Bookkeeping 237 slips receive the year and user label.
                        If TxtTipo.Text = "escrituracao" Then

                            rel_boleto.Load(wk_caminho_rel & "\boleto_237_semregistro_escrituracao" & ".mrt")

                            rel_boleto.Dictionary.Databases.Clear()
                            rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                            rel_boleto("id_usuario") = WkCodUsuario
                            rel_boleto("exercicio") = WkExercicio
                            rel_boleto.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

                        Else

                            ' The 237 notification follows the 104 arrangement, including the
                            ' legal-matter, requesting-user and signature options.
                            If TxtTipo.Text = "NOTIFICACAO" Then
                                objEmissao_Boleto.AtualizaNotificacaoBoleto(TxtSeqSistema.Text, CmbArrecadacao.SelectedValue)
                                If TxtCdSubDivida.Text = "S" Then
                                    rel_boleto.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro" & ".mrt")
                                Else
                                    rel_boleto.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro_resumido" & ".mrt")
                                End If
                                rel_boleto.Dictionary.Databases.Clear()
                                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                rel_boleto.ReportCacheMode = StiReportCacheMode.On
                                StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                Dim textoFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("textoFooter")
                                Dim textoHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("textoHeader")
                                Dim headerFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupProtocol")
                                Dim headerHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerProtocol")

                                Dim groupMailFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupMail")
                                Dim groupMailHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerMail")

                                Dim groupBankFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupBank")
                                Dim groupBankHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerBank")

                                Dim groupCadastroFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("footerCadastro")
                                Dim groupCadastroHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerCadastro")

                                Dim GroupHeaderBand1 As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("GroupHeaderBand1")

                                Dim HorizontalLinePrimitivecadastro As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = rel_boleto.GetComponentByName("HorizontalLinePrimitive10")

                                Dim text164 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text164")
                                Dim text165 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text165")
                                Dim text166 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text166")
                                Dim text163 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text163")

                                Dim text72 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text72")
                                Dim img4 As Stimulsoft.Report.Components.StiImage = rel_boleto.GetComponentByName("Image4")
                                Dim img5 As Stimulsoft.Report.Components.StiImage = rel_boleto.GetComponentByName("Image5")
                                Dim img6 As Stimulsoft.Report.Components.StiImage = rel_boleto.GetComponentByName("Image6")

                                Dim Assunto1 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text61")
                                Dim Assunto2 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text214")
                                Dim Responsavel1 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text177")
                                Dim Responsavel2 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text213")
                                Dim txtdadosbanco As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text189")

                                Dim text_cpf As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text202")
                                Dim text_cnpj As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text203")
                                Dim text_nome As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text204")
                                Dim text_endereco As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text205")

                                Dim text_bairro As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text206")
                                Dim text_cidade As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text207")
                                Dim text_cep As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text208")


                                ' Same RaAssJuridico rule as the 104 notification: the texts
                                ' follow the option, and the three images are disabled and cleared
                                ' either way.
                                If FrmConsultaNotificacao.RaAssJuridico.Checked = False Then

                                    Assunto1.Enabled = False
                                    Assunto2.Enabled = False
                                    Responsavel1.Enabled = False
                                    Responsavel2.Enabled = False
                                    txtdadosbanco.Enabled = False
                                    text_cpf.Enabled = False
                                    img4.Enabled = False
                                    img5.Enabled = False
                                    img6.Enabled = False
                                    img4.image = Nothing
                                    img5.image = Nothing
                                    img6.image = Nothing
                                Else

                                    Assunto1.Enabled = True
                                    Assunto2.Enabled = True
                                    Responsavel1.Enabled = True
                                    Responsavel2.Enabled = True
                                    txtdadosbanco.Enabled = True
                                    text_cpf.Enabled = True
                                    img4.Enabled = False
                                    img5.Enabled = False
                                    img6.Enabled = False
                                    img4.image = Nothing
                                    img5.image = Nothing
                                    img6.image = Nothing

                                End If
                                ' Same RaAssUsuario/ChAssinatura rule: the images end enabled only
                                ' when both are checked.
                                If FrmConsultaNotificacao.RaAssUsuario.Checked = False Then
                                    text_cnpj.Enabled = False
                                    text_nome.Enabled = False
                                    text_endereco.Enabled = False
                                    text_bairro.Enabled = False
                                    text_cidade.Enabled = False
                                    text_cep.Enabled = False
                                    img4.Enabled = False
                                    img5.Enabled = False
                                    img6.Enabled = False
                                    img4.image = Nothing
                                    img5.image = Nothing
                                    img6.image = Nothing
                                Else

                                    text_cnpj.Enabled = True
                                    text_nome.Enabled = True
                                    text_endereco.Enabled = True
                                    text_bairro.Enabled = True
                                    text_cidade.Enabled = True
                                    text_cep.Enabled = True

                                    If FrmConsultaNotificacao.ChAssinatura.Checked = True Then
                                        img4.Enabled = True
                                        img5.Enabled = True
                                        img6.Enabled = True
                                    Else
                                        img4.Enabled = False
                                        img5.Enabled = False
                                        img6.Enabled = False
                                        img4.image = Nothing
                                        img5.image = Nothing
                                        img6.image = Nothing
                                    End If
                                End If

                                text72.Top = "1,33"

                                Dim xNotifica As String
                                xNotifica = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("tipo_notificacao").Value
                                ' Same "por cadastro" header sizing as elsewhere.
                                If xNotifica = "por cadastro" Then
                                    groupCadastroFooter.Enabled = True
                                    groupCadastroHeader.Enabled = True

                                    text164.Enabled = False
                                    text165.Enabled = False
                                    text166.Enabled = False
                                    text163.Enabled = False

                                    GroupHeaderBand1.Height = "0,61"

                                    HorizontalLinePrimitivecadastro.Top = "0,55"

                                Else
                                    groupCadastroFooter.Enabled = False
                                    groupCadastroHeader.Enabled = False

                                    text164.Enabled = True
                                    text165.Enabled = True
                                    text166.Enabled = True
                                    text163.Enabled = True


                                    GroupHeaderBand1.Height = "1,36"

                                    HorizontalLinePrimitivecadastro.Top = "1,37"

                                End If

                                ' Same delivery priority chain as the other families.
                                If FrmConsultaNotificacao.ChGuiaPagamento.Checked = True Then
                                    groupBankFooter.Enabled = True
                                    groupBankHeader.Enabled = True
                                    headerFooter.Enabled = False
                                    headerHeader.Enabled = False
                                    groupMailFooter.Enabled = False
                                    groupMailHeader.Enabled = False
                                    textoFooter.Enabled = False
                                    textoHeader.Enabled = False
                                Else
                                    groupBankFooter.Enabled = False
                                    groupBankHeader.Enabled = False
                                    If FrmConsultaNotificacao.ChCorreios.Checked = True Then
                                        headerFooter.Enabled = False
                                        headerHeader.Enabled = False
                                        groupMailFooter.Enabled = True
                                        groupMailHeader.Enabled = True
                                        textoFooter.Enabled = False
                                        textoHeader.Enabled = False
                                    Else
                                        If FrmConsultaNotificacao.ChProtocolo.Checked = True Then
                                            headerFooter.Enabled = True
                                            headerHeader.Enabled = True
                                            groupMailFooter.Enabled = False
                                            groupMailHeader.Enabled = False
                                            textoFooter.Enabled = False
                                            textoHeader.Enabled = False
                                        Else
                                            headerFooter.Enabled = False
                                            headerHeader.Enabled = False
                                            groupMailFooter.Enabled = False
                                            groupMailHeader.Enabled = False
                                            textoFooter.Enabled = True
                                            textoHeader.Enabled = True
                                        End If
                                    End If
                                End If

                                groupBankFooter.Enabled = True
                                groupBankHeader.Enabled = True

                                rel_boleto.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
                                rel_boleto("wid") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("ID").Value
                                rel_boleto("wexercicio") = WkExercicio
                                ' As in the 104 notification, id_usuario and widuser come from the
                                ' selected row's usuario cell.
                                rel_boleto("id_usuario") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("usuario").Value
                                rel_boleto("widuser") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("usuario").Value

                            Else
                                ' General 237 slip, selected by the logged-in user's id.
                                rel_boleto.Load(wk_caminho_rel & "\boleto_237_semregistro" & ".mrt")

                                rel_boleto.Dictionary.Databases.Clear()
                                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                rel_boleto("id_usuario") = WkCodUsuario

                            End If
                        End If
                    End If
                End If

            End If
            ' Shared Compile and Show for every 237 branch.
            rel_boleto.Compile()
            rel_boleto.Show()
            Exit Sub
        End If

        ' 748 family. Only the registered result has a single-slip block here, so a
        ' "748semregistro" result for a single slip ends at the error message below.
        If resposta = "748comregistro" Then

            Dim rel_boleto As New StiReport
            If TxtTipo.Text = "DAM" Then
                rel_boleto.Load(wk_caminho_rel & "\boleto_748_comregistro_dam" & ".mrt")
                rel_boleto.Dictionary.Databases.Clear()
                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                rel_boleto("id_dam") = TxtSeqSistema.Text
                rel_boleto("id_dam1") = TxtSeqSistema.Text

            Else
                ' ITBI guide for 748, selected by user id and guide number.
                If TxtTipo.Text = "ITBI" Then
                    rel_boleto.Load(wk_caminho_rel & "\guia_itbi_boleto_748_comregistro" & ".mrt")

                    rel_boleto.Dictionary.Databases.Clear()
                    rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    rel_boleto("id_usuario") = WkCodUsuario
                    rel_boleto("guia") = TxtSeqSistema.Text
                Else
                    If TxtTipo.Text = "diversos" Then
                        ' Miscellaneous 748 slips use a separate receipts template, with the year
                        ' and guide number.
                        rel_boleto.Load(wk_caminho_rel & "\boleto_748_comregistro_rec_diversas" & ".mrt")

                        rel_boleto.Dictionary.Databases.Clear()
                        rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        rel_boleto("id_usuario") = WkCodUsuario
                        rel_boleto("exercicio") = WkExercicio
                        rel_boleto("guia") = TxtSeqSistema.Text
                    Else

                        If TxtTipo.Text = "escrituracao" Then

                            rel_boleto.Load(wk_caminho_rel & "\boleto_santander_semregistro_escrituracao" & ".mrt")

                            rel_boleto.Dictionary.Databases.Clear()
                            rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                            rel_boleto("id_usuario") = WkCodUsuario
                            rel_boleto("exercicio") = WkExercicio
                            rel_boleto.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario

                        Else

                            ' The 748 notification uses the shared layout rules without signature
                            ' options, and takes the user id from the logged-in user.
                            If TxtTipo.Text = "NOTIFICACAO" Then
                                objEmissao_Boleto.AtualizaNotificacaoBoleto(TxtSeqSistema.Text, CmbArrecadacao.SelectedValue)
                                If TxtCdSubDivida.Text = "S" Then
                                    rel_boleto.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro" & ".mrt")
                                Else
                                    rel_boleto.Load(wk_caminho_rel & "\rel_notificacao_debito_cadastro_resumido" & ".mrt")
                                End If
                                rel_boleto.Dictionary.Databases.Clear()
                                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                rel_boleto.ReportCacheMode = StiReportCacheMode.On
                                StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                Dim textoFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("textoFooter")
                                Dim textoHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("textoHeader")

                                Dim headerFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupProtocol")
                                Dim headerHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerProtocol")

                                Dim groupMailFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupMail")
                                Dim groupMailHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerMail")

                                Dim groupBankFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("groupBank")
                                Dim groupBankHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerBank")

                                Dim groupCadastroFooter As Stimulsoft.Report.Components.StiGroupFooterBand = rel_boleto.GetComponentByName("footerCadastro")
                                Dim groupCadastroHeader As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("headerCadastro")

                                Dim GroupHeaderBand1 As Stimulsoft.Report.Components.StiGroupHeaderBand = rel_boleto.GetComponentByName("GroupHeaderBand1")

                                Dim HorizontalLinePrimitivecadastro As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = rel_boleto.GetComponentByName("HorizontalLinePrimitive10")

                                Dim text164 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text164")
                                Dim text165 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text165")
                                Dim text166 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text166")
                                Dim text163 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text163")

                                Dim text72 As Stimulsoft.Report.Components.StiText = rel_boleto.GetComponentByName("Text72")

                                text72.Top = "1,33"

                                Dim xNotifica As String
                                xNotifica = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("tipo_notificacao").Value
                                ' Same "por cadastro" sizing rules as the other families.
                                If xNotifica = "por cadastro" Then
                                    groupCadastroFooter.Enabled = True
                                    groupCadastroHeader.Enabled = True

                                    text164.Enabled = False
                                    text165.Enabled = False
                                    text166.Enabled = False
                                    text163.Enabled = False

                                    GroupHeaderBand1.Height = "0,61"

                                    HorizontalLinePrimitivecadastro.Top = "0,55"

                                Else
                                    groupCadastroFooter.Enabled = False
                                    groupCadastroHeader.Enabled = False

                                    text164.Enabled = True
                                    text165.Enabled = True
                                    text166.Enabled = True
                                    text163.Enabled = True


                                    GroupHeaderBand1.Height = "1,36"

                                    HorizontalLinePrimitivecadastro.Top = "1,37"

                                End If

                                ' Same guide–mail–protocol–text priority.
                                If FrmConsultaNotificacao.ChGuiaPagamento.Checked = True Then
                                    groupBankFooter.Enabled = True
                                    groupBankHeader.Enabled = True
                                    headerFooter.Enabled = False
                                    headerHeader.Enabled = False
                                    groupMailFooter.Enabled = False
                                    groupMailHeader.Enabled = False
                                    textoFooter.Enabled = False
                                    textoHeader.Enabled = False
                                Else
                                    groupBankFooter.Enabled = False
                                    groupBankHeader.Enabled = False
                                    If FrmConsultaNotificacao.ChCorreios.Checked = True Then
                                        headerFooter.Enabled = False
                                        headerHeader.Enabled = False
                                        groupMailFooter.Enabled = True
                                        groupMailHeader.Enabled = True
                                        textoFooter.Enabled = False
                                        textoHeader.Enabled = False
                                    Else
                                        If FrmConsultaNotificacao.ChProtocolo.Checked = True Then
                                            headerFooter.Enabled = True
                                            headerHeader.Enabled = True
                                            groupMailFooter.Enabled = False
                                            groupMailHeader.Enabled = False
                                            textoFooter.Enabled = False
                                            textoHeader.Enabled = False
                                        Else
                                            headerFooter.Enabled = False
                                            headerHeader.Enabled = False
                                            groupMailFooter.Enabled = False
                                            groupMailHeader.Enabled = False
                                            textoFooter.Enabled = True
                                            textoHeader.Enabled = True
                                        End If
                                    End If
                                End If

                                groupBankFooter.Enabled = True
                                groupBankHeader.Enabled = True
                                ' Label from the user's code and name; wid comes from the selected
                                ' grid row.
                                rel_boleto.Dictionary.Variables.Item("usuario").Value = WkCodUsuario & "-" & WkUsuario
                                rel_boleto("wid") = FrmConsultaNotificacao.DtGrid.CurrentRow.Cells("ID").Value
                                rel_boleto("wexercicio") = WkExercicio
                                rel_boleto("id_usuario") = WkCodUsuario
                                rel_boleto("widuser") = WkCodUsuario

                            Else
                                ' General registered 748 slip, selected by the logged-in user's
                                ' id.
                                rel_boleto.Load(wk_caminho_rel & "\boleto_748_comregistro" & ".mrt")

                                rel_boleto.Dictionary.Databases.Clear()
                                rel_boleto.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                rel_boleto("id_usuario") = WkCodUsuario


                            End If
                        End If
                    End If
                End If
            End If
            ' Shared Compile and Show for every 748 branch.
            rel_boleto.Compile()
            rel_boleto.Show()
            Exit Sub
        End If

        ' Reached only when no block matched: an empty result for a single slip, "748semregistro"
        ' for a single slip, or any other value GeraImpressao returns.
        MsgBox("Erro na geração do relatório, entre em contato com suporte técnico!")

    End Sub


End Class
