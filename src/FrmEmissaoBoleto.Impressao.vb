' Turns the fields of the bill-issuing form into printed or PDF documents, all inside one click
' handler. The handler clears the rows kept for the current user code and then calls GeraImpressao
' with the form's values. GeraImpressao returns a key naming the layout family, and nested
' branches pick a template first by the document type in TxtTipo and then by that key. Each report
' that gets built loads a Stimulsoft file from wk_caminho_rel, is rebound to the rel_caminho
' connection and receives its parameters from the session, the form or the notice grid. Firm code,
' user code and exercise come from CadSis or from unqualified session values.
Imports System.IO
Imports System.Math
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports Stimulsoft
Imports Stimulsoft.Report

Partial Public Class FrmEmissaoBoleto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the document chosen on this form. First it checks the agreement and runs DeletaDados
    ''' for the user. It then stores the user's defaults and reads the discount and fee amounts.
    ''' GeraImpressao builds the print data and returns a key. The template is picked from TxtTipo
    ''' and that key, bound to the runtime connection, and shown or exported to PDF. Key and type
    ''' tests are exact string comparisons. Each key has its own independent If, and the keys are
    ''' distinct strings, so at most one report comes out per click.
    ''' </summary>
    Private Sub BtCarne_Click(sender As Object, e As EventArgs) Handles BtCarne.Click
        '*** cd subdivida ***
        'N = não
        'S = sim
        Dim wctabco As String = ""
        ' Receives the account-type text from buscatipo, but only inside the bbsemregistro IPTU
        ' block, and stays empty everywhere else. wctabco, just above, holds the key GeraImpressao
        ' returns, and every template choice below compares against it.
        Dim wctabco1 As String = ""

        ' Decimal keeps an amount such as 12.50 exact, so the discount reaches GeraImpressao
        ' without binary rounding. It is the 13th of that call's 21 arguments, between TxtTipo and
        ' TxtSeqSistemaFinal.
        Dim wvalordescontounica As Decimal = 0
        ' Sent 16th of the 21 arguments, right after wlocal_pagto. Example: txtExpFinanceiro
        ' holding "3,00" under a comma culture gives 3.00 here, while TxtExpediente may hold a
        ' different figure for the total.
        Dim wvalorexpediente As Decimal = 0
        ' Sent 17th, right after wvalorexpediente. Both variables are Decimal, so exchanging them
        ' in the call would still compile and would only swap the two amounts on the printed
        ' document.
        Dim wvalortotal As Decimal = 0

        'Alterado novo layout HSBC novo
        Dim wlocal_pagto As String = ""

        ' Only an empty combo text stops the print here. The value actually passed on to the
        ' generation and to the saved defaults is SelectedValue, not the text.
        If CmbArrecadacao.Text = "" Then
            ' Nothing has been deleted, saved or generated at this point. Leaving here keeps the
            ' per-user rows and the stored defaults exactly as they were before the click.
            MsgBox("Favor Selecionar um Tipo de Arrecadação!")
            Exit Sub
        End If

        ' Runs for the user code before GeraImpressao builds this print. The templates below read
        ' their rows by that same user code, so this step has to stay ahead of generation.
        objEmissao_Boleto.DeletaDados(WkCodUsuario)

        ' PathAPP first holds the full executable path, such as "C:\Sistema\agua.exe". It is then
        ' cut down to a four-character short name, which is used only to choose the settings area
        ' below.
        Dim PathAPP As String
        ' Pos is the 1-based position of ".EXE" in the upper-cased path, or 0 when the path does
        ' not contain it.
        Dim Pos As Integer
        PathAPP = Application.ExecutablePath
        ' Takes the four characters just before ".EXE" as the program's short name. Example:
        ' "C:\Sistema\agua.EXE" has ".EXE" at position 16, so Mid starts at 12 and returns "agua".
        ' The search ignores case, as FrmEmissaoBoleto_Load's does, so ".exe" matches too. Without
        ' a match Pos is 0, PathAPP keeps the whole path and the run is treated as not "agua".
        Pos = InStr(UCase(PathAPP), ".EXE")
        ' A second example: "C:\Sistema\arrecada.exe" has its dot at position 20, so Mid starts at
        ' 16 and returns "cada". That run then goes to the "BWarrecadacao" branch.
        If Pos > 0 Then PathAPP = Mid(PathAPP, Pos - 4, 4)

        ' The "agua" executable keeps its defaults under its own application name. As a result,
        ' the two programs on one machine keep separate instructions and agreements.
        If PathAPP <> "agua" Then
            ' SaveSetting writes under the current user's VB and VBA Program Settings area of the
            ' registry. The message is stored on every click, even when the print later finds no
            ' bill.
            SaveSetting("BWarrecadacao", "Padrao", "instrucoes", TxtMensagem.Text)
            ' Only the emptiness of TxtTipoArrecadacao is tested, and its text is never written to
            ' the settings. What gets saved is the combo's SelectedValue, which can differ from
            ' the text the combo displays.
            If TxtTipoArrecadacao.Text = "" Then
                ' The agreement becomes the saved default only when TxtTipoArrecadacao is empty.
                ' When it holds text, the saved default keeps its previous value.
                SaveSetting("BWarrecadacao", "Padrao", "idbanco", CmbArrecadacao.SelectedValue)
            End If
        Else
            ' Same two settings as the branch above, stored under the "agua" application name.
            ' Code that reads these defaults back has to use this same application name, or
            ' GetSetting finds nothing and returns the caller's default.
            SaveSetting("BWarrecadacaoagua", "Padrao", "instrucoes", TxtMensagem.Text)
            ' As in the other branch, the agreement is stored only while TxtTipoArrecadacao is
            ' empty.
            If TxtTipoArrecadacao.Text = "" Then
                SaveSetting("BWarrecadacaoagua", "Padrao", "idbanco", CmbArrecadacao.SelectedValue)
            End If
        End If

        'verifica valor de desconto
        If IsNumeric(TxtDescontoUnica.Text) Then
            ' CDec converts with the current culture, so with a comma decimal separator "12,50"
            ' becomes 12.50. Blank or non-numeric text leaves the amount at 0, and 0 is what
            ' GeraImpressao receives.
            wvalordescontounica = CDec(TxtDescontoUnica.Text)
        End If


        'verifica valor expediente
        If IsNumeric(txtExpFinanceiro.Text) Then
            ' The value sent to GeraImpressao as the expediente amount comes from
            ' txtExpFinanceiro. The value sent as the total comes from TxtExpediente. They are
            ' positional arguments, so their order in the call must be kept.
            wvalorexpediente = CDec(txtExpFinanceiro.Text)
        End If

        ' The total follows the same rule as the two amounts above. Example: under a culture with
        ' comma decimals and dot grouping, "1.234,56" passes IsNumeric and CDec turns it into
        ' 1234.56.
        If IsNumeric(TxtExpediente.Text) Then
            wvalortotal = CDec(TxtExpediente.Text)
        End If

        ' The picture stays up through the single-payment adjustment, the generation and the
        ' optional barcode step. It is hidden once all three have returned.
        PictureCarregando.Visible = True
        ' Refresh makes the loading picture paint now. GeraImpressao runs on the UI thread, and
        ' the form does not repaint until it returns.
        PictureCarregando.Refresh()

        'verifica se e' parcela unica ou parcelado
        If TxtParcelaUnica.Text = "True" Then
            ' A single payment is requested as installment 0. The text box keeps the 0 afterwards,
            ' so it stays in the field until something else changes it.
            TxtParcela.Text = 0
        End If

        'gera todos os dados para impressao
        wctabco = objEmissao_Boleto.GeraImpressao(CmbArrecadacao.SelectedValue, TxtContribuinte.Text, TxtSistema.Text, TxtSeqSistema.Text, _
                                                   TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCdDivida.Text, TxtCdSubDivida.Text, TxtMensagem.Text, _
                                                    TxtDescricao_Debito.Text + " - " + TxtDescricao.Text, TxtTipo.Text, wvalordescontounica, TxtSeqSistemaFinal.Text,
                                                    wlocal_pagto, wvalorexpediente, wvalortotal, TxtTipoImpressao.Text, TxtLogradouroInicial.Text, TxtLogradouroFinal.Text, TxtModoAlteracao.Text)
        ' Runs only when the system flag wkCodBarInativo is exactly "Sim", and only after
        ' GeraImpressao has returned.
        If CadSis.wkCodBarInativo = "Sim" Then
            ' InativarCodBar receives nothing from the form. It runs whatever key GeraImpressao
            ' returned, an empty one included.
            objEmissao_Boleto.InativarCodBar()
        End If


        ' The loading picture is hidden before the template is chosen. Compiling and rendering
        ' below run without it, except for the IPTU ordering step, which shows it again.
        PictureCarregando.Visible = False
        ' Refreshing again takes the picture off the screen before a message box or a report
        ' viewer opens over the form.
        PictureCarregando.Refresh()

        ' The handler does not stop here. For IPTU booklets GerarOrdemIptu still runs. In the last
        ' branch, an empty key matches none of the known keys, so the generic report error message
        ' is shown as well.
        If wctabco = "" Then
            ' MsgBox is modal, so template selection resumes only after the user closes this
            ' message.
            MsgBox("Fatura não encontrada para impressão!")
        End If


        ' Margin values are read from stored settings in the report's units. -1 marks a value that
        ' was never saved.
        Dim wagua_m_topo As Decimal
        ' The margins are Decimal because CDec converts the text GetSetting returns. They are
        ' assigned only inside the water-bill branch and keep their default of 0 everywhere else.
        Dim wagua_m_fundo As Decimal
        Dim wagua_m_direta As Decimal
        Dim wagua_m_esquerda As Decimal
        ' The tray flag matters only for firms other than 13, 113, 114, 22 and 16. For those five
        ' firms the template choice ignores it.
        Dim wagua_bandeja_selecao As Boolean

        'exibe o carnê/parcela
        If TxtTipo.Text = "fatura_agua" Then

            ' Margins default to -1 when never saved. They are always read from the
            ' "BWarrecadacao" application name, even in the "agua" executable, which stores its
            ' instructions and agreement under "BWarrecadacaoagua".
            wagua_m_topo = CDec(GetSetting("BWarrecadacao", "Padrao", "agua_m_topo", -1))
            ' CDec converts the stored text with the current culture. Example: a bottom margin
            ' saved as "0,5" reads as 0.5 where the comma is the decimal separator. Stored text
            ' that is not a number makes CDec throw before any template is loaded.
            wagua_m_fundo = CDec(GetSetting("BWarrecadacao", "Padrao", "agua_m_fundo", -1))
            wagua_m_direta = CDec(GetSetting("BWarrecadacao", "Padrao", "agua_m_direta", -1))
            wagua_m_esquerda = CDec(GetSetting("BWarrecadacao", "Padrao", "agua_m_esquerda", -1))
            ' GetSetting returns text. With the False default it returns "False", which CBool
            ' turns back into False. Stored text that is neither a Boolean nor a number makes
            ' CBool throw.
            wagua_bandeja_selecao = CBool(GetSetting("BWarrecadacao", "Padrao", "agua_bandeja", False))

            ' Runs on every water-bill print before the template is chosen, even when the key is
            ' not "Arrecadacao" and no report follows.
            objEmissao_Boleto.DeletaBarraDebitoAutomatico()

            ' Water bills are printed only for the "Arrecadacao" key. Any other key, including an
            ' empty one, ends this branch with no report and no further message.
            If wctabco = "Arrecadacao" Then
                ' One report object serves the whole water branch. It is created only for the
                ' "Arrecadacao" key, so other keys never open a template file here.
                Dim StiEAguaDireto = New Report.StiReport()
                ' Template precedence: firm 13 first, then 113, 114 and 22, then 16, which goes by
                ' TxtOrdem. Only for the remaining firms does the saved tray flag choose between
                ' the normal and the left-side layout.
                If wkCodFirma = 13 Then
                    ' Firm 13 always gets the campos layout, whatever TxtOrdem or the saved tray
                    ' flag hold.
                    StiEAguaDireto.Load(wk_caminho_rel + "\arrecadacao_fatura_agua_campos.mrt")
                ElseIf wkCodFirma = 113 Or wkCodFirma = 114 Or wkCodFirma = 22 Then
                    ' Firms 113, 114 and 22 share the dupla layout and ignore both TxtOrdem and
                    ' the tray flag.
                    StiEAguaDireto.Load(wk_caminho_rel + "\arrecadacao_fatura_agua_dupla.mrt")
                Else
                    If wkCodFirma = 16 Then
                        ' Only the exact text "C" picks the standard layout for this firm. Any
                        ' other TxtOrdem value, including empty, picks the alternative layout.
                        If TxtOrdem.Text = "C" Then
                            ' Example: firm 16 with TxtOrdem "C" loads the same standard file that
                            ' a firm with the tray flag off receives.
                            StiEAguaDireto.Load(wk_caminho_rel + "\arrecadacao_fatura_agua.mrt")
                        Else
                            StiEAguaDireto.Load(wk_caminho_rel + "\arrecadacao_fatura_agua_dados_veldania.mrt")
                        End If

                    Else
                        ' Example: firm 50 with the tray flag saved as True loads the left-side
                        ' file. With nothing saved, the flag reads False and the normal file is
                        ' loaded.
                        If wagua_bandeja_selecao = False Then
                            ' Example: firm 7 with the flag False loads
                            ' arrecadacao_fatura_agua.mrt, the same file firm 16 gets with
                            ' TxtOrdem "C".
                            StiEAguaDireto.Load(wk_caminho_rel + "\arrecadacao_fatura_agua.mrt")
                        Else
                            StiEAguaDireto.Load(wk_caminho_rel + "\arrecadacao_fatura_agua_esquerda.mrt")
                        End If

                    End If
                End If

                'margens

                If wagua_m_direta >= 0 Then
                    ' Only the right margin is tested. Example: a right margin saved as 0.3
                    ' applies all four stored values as they are, -1 included for any that were
                    ' never saved. A right margin still at -1 leaves all four as designed.
                    With StiEAguaDireto
                        ' Margins are set on the first page only. Any further page in the template
                        ' keeps its designed margins.
                        With .Pages(0)
                            ' Each value replaces the page's designed margin directly in the
                            ' report's units. No conversion or range check is applied between the
                            ' stored text and the page.
                            .Margins.Top = wagua_m_topo
                            .Margins.Bottom = wagua_m_fundo
                            .Margins.Right = wagua_m_direta
                            .Margins.Left = wagua_m_esquerda
                        End With
                    End With

                End If

                ' The template's own database entries are removed and replaced with one built on
                ' the runtime connection string rel_caminho. "fonte_dados" has to match the
                ' database name the template's data sources use.
                StiEAguaDireto.Dictionary.Databases.Clear()
                StiEAguaDireto.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                ' The water template receives codigo_geracao, taken from TxtSeqSistema. It is the
                ' only template in this method that gets no user code.
                StiEAguaDireto("codigo_geracao") = TxtSeqSistema.Text
                ' As in every block here that shows a report, parameters are assigned before
                ' Compile is called.
                StiEAguaDireto.Compile()
                StiEAguaDireto.Show()
            End If

        Else

            ' For carne_isstx booklets each key has a cover and an installment template. Every key
            ' other than "Arrecadacao" shares boleto_carne_isstx_capas.mrt for the cover. A key
            ' that matches none of the blocks in this branch shows nothing and gives no message.
            If TxtTipo.Text = "carne_isstx_capa" Or TxtTipo.Text = "carne_isstx_parcela" Then

                ' In this branch the Arrecadacao key serves both booklet types, with its own cover
                ' file and its own installment file.
                If wctabco = "Arrecadacao" Then
                    ' A new report object is created inside each key block, so a report built by
                    ' one block is never reused by another.
                    Dim StiECriados = New Report.StiReport()
                    If TxtTipo.Text = "carne_isstx_capa" Then
                        ' The year is passed as the raw text of TxtAno, with no conversion or
                        ' check that it is a number.
                        StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_isstx_capas.mrt")
                        ' Only the "Arrecadacao" cover receives the year, and it is taken from
                        ' TxtAno.
                        StiECriados("wexercicio") = TxtAno.Text
                    Else
                        ' The Arrecadacao installment template receives only id_usuario, which is
                        ' set a few lines below.
                        StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_isstx_parcelas.mrt")
                    End If
                    ' After the clear, the runtime entry named "fonte_dados" is the only database
                    ' left for the template's data sources to resolve against.
                    StiECriados.Dictionary.Databases.Clear()
                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    ' id_usuario is WkCodUsuario, the same code DeletaDados received at the start
                    ' of this click. The booklet is therefore tied to this user's work area.
                    StiECriados("id_usuario") = WkCodUsuario
                    ' wexercicio was assigned before the rebind and id_usuario after it, and both
                    ' assignments come before Compile.
                    StiECriados.Compile()
                    StiECriados.Show()
                End If

                '*** 104 SEM REGISTRO ***
                If wctabco = "cxsemregistro" Or wctabco = "cxcomregistro" Then
                    Dim StiECriados = New Report.StiReport()
                    If TxtTipo.Text = "carne_isstx_capa" Then
                        ' Both cx keys share the common cover. In this branch the carteira pair is
                        ' set only for installments.
                        StiECriados.Load(wk_caminho_rel + "\boleto_carne_isstx_capas.mrt")
                    Else
                        ' The registered cx key loads this same semregistro installment file. Only
                        ' the vcarteira and vespeciedoc values tell the two keys apart.
                        StiECriados.Load(wk_caminho_rel + "\taxas_parcelas_104_semregistro.mrt")
                        If wctabco = "cxcomregistro" Then
                            ' "RG" and "DM" go with the registered key, "SR" and "RC-CI" with the
                            ' unregistered one. The same pair is repeated for every cx template in
                            ' this method, so a change must be made in all of them. The template
                            ' must declare vcarteira and vespeciedoc for these assignments to
                            ' work.
                            StiECriados.Dictionary.Variables("vcarteira").Value = "RG"
                            StiECriados.Dictionary.Variables("vespeciedoc").Value = "DM"
                        Else
                            StiECriados.Dictionary.Variables("vcarteira").Value = "SR"
                            StiECriados.Dictionary.Variables("vespeciedoc").Value = "RC-CI"
                        End If

                    End If
                    ' The cx variables are set before the rebind. Clear empties only the database
                    ' list and leaves the dictionary variables in place.
                    StiECriados.Dictionary.Databases.Clear()
                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    StiECriados("id_usuario") = WkCodUsuario
                    StiECriados.Compile()
                    StiECriados.Show()
                End If

                ' 237semregistro is the only 237 key this method tests. A different 237 key would
                ' match no block here and print nothing.
                If wctabco = "237semregistro" Then
                    Dim StiECriados = New Report.StiReport()
                    If TxtTipo.Text = "carne_isstx_capa" Then
                        StiECriados.Load(wk_caminho_rel + "\boleto_carne_isstx_capas.mrt")

                    Else
                        ' 237 installments receive no carteira variables, only the user code.
                        StiECriados.Load(wk_caminho_rel + "\taxas_parcelas_237_semregistro.mrt")
                    End If
                    StiECriados.Dictionary.Databases.Clear()
                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    StiECriados("id_usuario") = WkCodUsuario
                    StiECriados.Compile()
                    StiECriados.Show()
                End If

                ' For "033comregistro" only the installment template differs; the cover is shared
                ' with the other key.
                If wctabco = "033semregistro" Or wctabco = "033comregistro" Then
                    Dim StiECriados = New Report.StiReport()
                    If TxtTipo.Text = "carne_isstx_capa" Then
                        StiECriados.Load(wk_caminho_rel + "\boleto_carne_isstx_capas.mrt")

                    Else
                        ' Example: "033comregistro" with "carne_isstx_parcela" loads
                        ' taxas_parcelas_033_comregistro.mrt. "033semregistro" with the same type
                        ' loads the semregistro file.
                        If wctabco = "033comregistro" Then
                            StiECriados.Load(wk_caminho_rel + "\taxas_parcelas_033_comregistro.mrt")
                        Else
                            StiECriados.Load(wk_caminho_rel + "\taxas_parcelas_033_semregistro.mrt")
                        End If
                    End If
                    StiECriados.Dictionary.Databases.Clear()
                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    StiECriados("id_usuario") = WkCodUsuario
                    StiECriados.Compile()
                    StiECriados.Show()
                End If

                'boleto banco do brasil sem registro
                If wctabco = "bbsemregistro" Then
                    Dim StiECriados = New Report.StiReport()
                    If TxtTipo.Text = "carne_isstx_capa" Then
                        StiECriados.Load(wk_caminho_rel + "\boleto_carne_isstx_capas.mrt")

                    Else
                        ' The bb installment here never consults buscatipo. It always uses the
                        ' semregistro file, unlike the IPTU branch, which can pick the carteira17
                        ' file.
                        StiECriados.Load(wk_caminho_rel + "\taxas_parcelas_001_semregistro.mrt")
                    End If
                    StiECriados.Dictionary.Databases.Clear()
                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    StiECriados("id_usuario") = WkCodUsuario
                    StiECriados.Compile()
                    StiECriados.Show()
                End If

                ' Only "748comregistro" is handled for these booklets. "748semregistro" reaches no
                ' template in this branch and shows nothing.
                If wctabco = "748comregistro" Then
                    Dim StiECriados = New Report.StiReport()
                    If TxtTipo.Text = "carne_isstx_capa" Then
                        StiECriados.Load(wk_caminho_rel + "\boleto_carne_isstx_capas.mrt")

                    Else
                        ' 748comregistro installments take a template of their own, while the
                        ' cover is the shared one.
                        StiECriados.Load(wk_caminho_rel + "\taxas_parcelas_748_comregistro.mrt")
                    End If
                    StiECriados.Dictionary.Databases.Clear()
                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    StiECriados("id_usuario") = WkCodUsuario
                    StiECriados.Compile()
                    StiECriados.Show()
                End If

            Else

                ' The print order for IPTU booklets is computed by GerarOrdemIptu before any
                ' template is loaded. It runs for every key, including an empty one.
                If TxtTipo.Text = "carne_iptu_recibo" Or TxtTipo.Text = "carne_iptu_capa" Or TxtTipo.Text = "carne_iptu_parcela" Or TxtTipo.Text = "carne_iptu_todos" Then

                    ' Shown again so that the picture is painted before GerarOrdemIptu runs on the
                    ' UI thread.
                    PictureCarregando.Visible = True
                    PictureCarregando.Refresh()
                    ' Later assignments win over earlier ones. Firm 15 with an empty TxtOrdem
                    ' gives "QUADRA", and firm 22 gives "RUA". Firm 22 with TxtOrdem "LOGRADOURO"
                    ' gives "LOGRADOURO", because the TxtOrdem test further down overwrites the
                    ' "RUA" set by the combined test. Firm 110 with TxtOrdem "QUADRA" gives
                    ' "QUADRA". Any other firm with an empty or unrecognised TxtOrdem passes an
                    ' empty string.
                    Dim wordem As String = ""
                    ' Example: firm 15 with TxtOrdem "LOGRADOURO" starts as "QUADRA" here and ends
                    ' as "LOGRADOURO".
                    If CadSis.WkCodFirma = 15 Then
                        wordem = "QUADRA"
                    End If
                    ' Example: firm 96 with an empty TxtOrdem passes "RUA". Firm 90 with TxtOrdem
                    ' "QUADRA" passes "QUADRA", because the TxtOrdem tests come last.
                    If CadSis.WkCodFirma = 90 Or CadSis.WkCodFirma = 96 Then
                        wordem = "RUA"
                    End If

                    ' Example: firm 22 with TxtOrdem "QUADRA" passes "QUADRA", because the last
                    ' test wins over the "RUA" set here.
                    If CadSis.WkCodFirma = 22 Or TxtOrdem.Text = "LOGRADOURO" Then
                        wordem = "RUA"
                    End If

                    ' Example: firm 110 with TxtOrdem "LOGRADOURO" goes "RUA", then "NOME", then
                    ' "LOGRADOURO". With TxtOrdem "C" or empty it passes "NOME".
                    If CadSis.WkCodFirma = 110 Then
                        wordem = "NOME"
                    End If
                    ' TxtOrdem is tested last, so "LOGRADOURO" or "QUADRA" there overrides every
                    ' firm-based value above.
                    If TxtOrdem.Text = "LOGRADOURO" Then
                        wordem = "LOGRADOURO"
                    End If
                    If TxtOrdem.Text = "QUADRA" Then
                        wordem = "QUADRA"
                    End If

                    ' Receives the first and last sequence numbers and the street range from the
                    ' form. Empty boxes are sent as empty strings.
                    objEmissao_Boleto.GerarOrdemIptu(TxtAno.Text, wordem, TxtSeqSistema.Text, TxtSeqSistemaFinal.Text, TxtLogradouroInicial.Text, TxtLogradouroFinal.Text)

                    ' The picture is hidden before any report is built, so compiling and showing
                    ' the booklet run without it.
                    PictureCarregando.Visible = False
                    PictureCarregando.Refresh()

                    ' Under this key, caching is switched on for all four IPTU booklet types,
                    ' together with the engine options below.
                    If wctabco = "Arrecadacao" Then
                        ' One report object serves all four IPTU types under this key. The TxtTipo
                        ' tests below only choose which file gets loaded into it.
                        Dim StiECriados = New Report.StiReport()
                        ' Templates are chosen by independent tests on the exact TxtTipo text.
                        ' This branch is entered only for the four IPTU types, so exactly one Load
                        ' runs.
                        If TxtTipo.Text = "carne_iptu_recibo" Then
                            ' Receipts keep the template's own query unchanged.
                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_recibos.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_capa" Then
                            ' The cover file is loaded here. Its DataBand2 query is replaced
                            ' further down, after the cache settings.
                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_capas.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_parcela" Then
                            ' IPTU installments under this key reuse the carne_isstx installment
                            ' template.
                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_isstx_parcelas.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_todos" Then
                            ' Firm 20 gets its own full-booklet template under this key. The other
                            ' keys use arrecadacao_carne_iptu_cobranca.mrt for every firm.
                            If CadSis.WkCodFirma = 20 Then
                                ' Example: firm 20 printing carne_iptu_todos loads the _arr_rec
                                ' file, while firm 21 loads the _arr file.
                                StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca_arr_rec.mrt")
                            Else
                                StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca_arr.mrt")
                            End If
                        End If


                        ' As in the other blocks, the template's design-time connection is
                        ' discarded, so every data source runs against rel_caminho.
                        StiECriados.Dictionary.Databases.Clear()
                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        ' The query swapped in below also filters by WkCodUsuario, so the
                        ' parameter and the SQL text point at the same user's rows.
                        StiECriados("id_usuario") = WkCodUsuario


                        'alterado na versão 3.9.4.0
                        StiECriados.ReportCacheMode = Report.StiReportCacheMode.On
                        ' StiOptions values are static and process-wide. Once set here, they stay
                        ' in force for every report rendered later in the same session, including
                        ' those that switch ReportCacheMode Off. With the cache on, the engine
                        ' starts a garbage collection after every 2 processed pages and keeps 5
                        ' pages for quick access.
                        StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                        StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                        ' The SQL replacement comes after the cache settings and before Compile.
                        If TxtTipo.Text = "carne_iptu_todos" Then
                            ' Built only for the full booklet. The text ends with the user code
                            ' appended as it is, so user 7 gives "... WHERE
                            ' tb_codigo_de_barras.id_usuario = 7".
                            Dim wsqlTodos As String = ""
                            ' This query replaces the one stored in the template for the band
                            ' below. The RIGHT JOIN keeps every barcode row of this user even when
                            ' no financial row matches it. Such rows come back with null financial
                            ' columns and a null descricao. All seven key columns (sistema,
                            ' seqsistema, ano, mes, parcela, cddivida, cdsubdivida) must match for
                            ' a financial row to join. The LEFT JOIN to tb_tributos leaves
                            ' descricao null when no tribute matches on year, system and tribute
                            ' code. The WHERE tests the right-hand table, so it filters by user
                            ' without turning the outer join into an inner one.
                            wsqlTodos = "SELECT dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.seqsistema, dbo.tb_cadastro_financeiro_seq.ano, dbo.tb_cadastro_financeiro_seq.mes, " & _
                            "dbo.tb_cadastro_financeiro_seq.parcela, dbo.tb_cadastro_financeiro_seq.cddivida, dbo.tb_cadastro_financeiro_seq.cdsubdivida, " & _
                            "dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_cadastro_financeiro_seq.valor, dbo.tb_tributos.descricao " & _
                            "FROM dbo.tb_cadastro_financeiro_seq LEFT JOIN dbo.tb_tributos " & _
                            "ON dbo.tb_cadastro_financeiro_seq.ano = dbo.tb_tributos.exercicio AND " & _
                            "dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_tributos.sistema AND " & _
                            "dbo.tb_cadastro_financeiro_seq.tributo = dbo.tb_tributos.tributo " & _
                            "RIGHT JOIN tb_codigo_de_barras ON dbo.tb_cadastro_financeiro_seq.sistema = tb_codigo_de_barras.sistema " & _
                            "AND dbo.tb_cadastro_financeiro_seq.seqsistema = tb_codigo_de_barras.seqsistema AND dbo.tb_cadastro_financeiro_seq.ano = " & _
                            "tb_codigo_de_barras.ano AND dbo.tb_cadastro_financeiro_seq.mes = tb_codigo_de_barras.mes AND dbo.tb_cadastro_financeiro_seq.parcela = " & _
                            "tb_codigo_de_barras.parcela AND dbo.tb_cadastro_financeiro_seq.cddivida = tb_codigo_de_barras.cddivida AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = " & _
                            "tb_codigo_de_barras.cdsubdivida WHERE tb_codigo_de_barras.id_usuario = " & WkCodUsuario

                            ' The template must contain a band named "DataBand4" bound to an SQL
                            ' data source. If the name is missing, the next line throws
                            ' NullReferenceException. A data source of another type makes the cast
                            ' throw InvalidCastException.
                            Dim DataBandParc4 As Stimulsoft.Report.Components.StiDataBand = CType(StiECriados.GetComponentByName("DataBand4"), Stimulsoft.Report.Components.StiDataBand)
                            ' Casting DataSource to StiSqlSource exposes SqlCommand, which is
                            ' replaced next, before Compile runs.
                            Dim datasourceParcelas4 As Dictionary.StiSqlSource = CType(DataBandParc4.DataSource, Dictionary.StiSqlSource)
                            ' The new text replaces the stored command only in the loaded copy.
                            ' The .mrt file on disk keeps its own query.
                            datasourceParcelas4.SqlCommand = wsqlTodos
                            ' The 240-second timeout applies only to this band's data source.
                            datasourceParcelas4.CommandTimeout = 240
                        End If

                        ' Only covers reach this block. The full booklet was handled above, so at
                        ' most one band query is replaced per click.
                        If TxtTipo.Text = "carne_iptu_capa" Then
                            Dim wsqlTodos As String = ""
                            ' This is the same text as the full-booklet query; only the target
                            ' band differs. The two copies have to be kept in step by hand.
                            wsqlTodos = "SELECT dbo.tb_cadastro_financeiro_seq.sistema, dbo.tb_cadastro_financeiro_seq.seqsistema, dbo.tb_cadastro_financeiro_seq.ano, dbo.tb_cadastro_financeiro_seq.mes, " & _
                            "dbo.tb_cadastro_financeiro_seq.parcela, dbo.tb_cadastro_financeiro_seq.cddivida, dbo.tb_cadastro_financeiro_seq.cdsubdivida, " & _
                            "dbo.tb_cadastro_financeiro_seq.tributo, dbo.tb_cadastro_financeiro_seq.valor, dbo.tb_tributos.descricao " & _
                            "FROM dbo.tb_cadastro_financeiro_seq LEFT JOIN dbo.tb_tributos " & _
                            "ON dbo.tb_cadastro_financeiro_seq.ano = dbo.tb_tributos.exercicio AND " & _
                            "dbo.tb_cadastro_financeiro_seq.sistema = dbo.tb_tributos.sistema AND " & _
                            "dbo.tb_cadastro_financeiro_seq.tributo = dbo.tb_tributos.tributo " & _
                            "RIGHT JOIN tb_codigo_de_barras ON dbo.tb_cadastro_financeiro_seq.sistema = tb_codigo_de_barras.sistema " & _
                            "AND dbo.tb_cadastro_financeiro_seq.seqsistema = tb_codigo_de_barras.seqsistema AND dbo.tb_cadastro_financeiro_seq.ano = " & _
                            "tb_codigo_de_barras.ano AND dbo.tb_cadastro_financeiro_seq.mes = tb_codigo_de_barras.mes AND dbo.tb_cadastro_financeiro_seq.parcela = " & _
                            "tb_codigo_de_barras.parcela AND dbo.tb_cadastro_financeiro_seq.cddivida = tb_codigo_de_barras.cddivida AND dbo.tb_cadastro_financeiro_seq.cdsubdivida = " & _
                            "tb_codigo_de_barras.cdsubdivida WHERE tb_codigo_de_barras.id_usuario = " & WkCodUsuario

                            ' The same name and type requirements apply here to "DataBand2" in the
                            ' cover template.
                            Dim DataBandParc2 As Stimulsoft.Report.Components.StiDataBand = CType(StiECriados.GetComponentByName("DataBand2"), Stimulsoft.Report.Components.StiDataBand)
                            Dim datasourceParcelas2 As Dictionary.StiSqlSource = CType(DataBandParc2.DataSource, Dictionary.StiSqlSource)
                            datasourceParcelas2.SqlCommand = wsqlTodos
                            ' The cover band also gets the 240-second timeout. Other data sources
                            ' in the cover keep their designed timeout.
                            datasourceParcelas2.CommandTimeout = 240

                        End If

                        ' For the receipt and installment types under this key, the templates' own
                        ' queries are used unchanged.
                        StiECriados.Compile()
                        StiECriados.Show()
                    End If

                    '*** 104 SEM REGISTRO ***
                    If wctabco = "cxsemregistro" Or wctabco = "cxcomregistro" Then
                        ' For the cx keys one report object covers all four IPTU types, and only
                        ' the installment receives the carteira pair.
                        Dim StiECriados = New Report.StiReport()

                        ' The receipt file is shared by the cx, 237, 033, 748 and bb blocks.
                        ' Covers are shared too, except firm 96 under the 748 keys.
                        If TxtTipo.Text = "carne_iptu_recibo" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_recibos.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_capa" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_capas.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_parcela" Then
                            ' Only the installment template receives the carteira and espécie
                            ' pair. The cover, receipt and full-booklet templates under the cx
                            ' keys receive neither.
                            StiECriados.Load(wk_caminho_rel + "\iptu_parcelas_104_semregistro.mrt")
                            ' These variables are set right after Load and before the database
                            ' rebind, so the installment template must already declare them at
                            ' that point.
                            If wctabco = "cxcomregistro" Then
                                StiECriados.Dictionary.Variables("vcarteira").Value = "RG"
                                StiECriados.Dictionary.Variables("vespeciedoc").Value = "DM"
                            Else
                                StiECriados.Dictionary.Variables("vcarteira").Value = "SR"
                                StiECriados.Dictionary.Variables("vespeciedoc").Value = "RC-CI"
                            End If

                        End If
                        ' The full booklet for the bank keys uses
                        ' arrecadacao_carne_iptu_cobranca.mrt, without the _arr suffixes the
                        ' Arrecadacao block uses.
                        If TxtTipo.Text = "carne_iptu_todos" Then
                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca.mrt")
                            ' The full booklet takes its year from CadSis.WkExercicio, not from
                            ' TxtAno as the carne_isstx cover does.
                            StiECriados("wexercicio") = CadSis.WkExercicio
                        End If

                        StiECriados.Dictionary.Databases.Clear()
                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        ' id_usuario is set for every cx IPTU type, the full booklet included,
                        ' which also received wexercicio.
                        StiECriados("id_usuario") = WkCodUsuario

                        StiECriados.Compile()
                        StiECriados.Show()
                    End If

                    ' The 237 block mirrors the cx one, without any carteira variables.
                    If wctabco = "237semregistro" Then
                        Dim StiECriados = New Report.StiReport()

                        ' Receipts and covers for 237 use the same shared files as the cx block.
                        If TxtTipo.Text = "carne_iptu_recibo" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_recibos.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_capa" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_capas.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_parcela" Then
                            ' 237 installments have their own file, while covers and receipts are
                            ' shared.
                            StiECriados.Load(wk_caminho_rel + "\iptu_parcelas_237_semregistro.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_todos" Then
                            ' The full booklet takes its year from CadSis.WkExercicio here too, so
                            ' a different year typed in TxtAno does not reach this template.
                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca.mrt")
                            StiECriados("wexercicio") = CadSis.WkExercicio
                        End If

                        StiECriados.Dictionary.Databases.Clear()
                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        ' The user code is set after the optional year, as in the cx block.
                        StiECriados("id_usuario") = WkCodUsuario

                        StiECriados.Compile()
                        StiECriados.Show()
                    End If

                    ' For these keys the booklet can be exported to PDF instead of shown. This
                    ' happens only when TxtPDF holds exactly "True".
                    If wctabco = "033semregistro" Or wctabco = "033comregistro" Then
                        ' This block can either export or show, so the report object, the chosen
                        ' path and the base name are all declared before the PDF question.
                        Dim StiECriados = New Report.StiReport()
                        ' Holds the full path returned by the dialog, extension included.
                        Dim wqualdiretorio As String = ""
                        ' Holds that path without its extension. It stays empty when TxtPDF is not
                        ' exactly "True".
                        Dim wnomearquivo As String = ""

                        'salva em PDF ou outro tipo
                        If TxtPDF.Text = "True" Then
                            ' Answering No ends the whole handler, and no report is shown or
                            ' saved.
                            If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                                Exit Sub
                            End If

                            ' A new dialog starts with an empty FileName, which is what makes the
                            ' cancel test below work.
                            Dim SaveFileDialog As New SaveFileDialog
                            ' The filter limits what the dialog lists. The name the user types may
                            ' carry any extension, and the cut below removes everything after its
                            ' last dot.
                            SaveFileDialog.Filter = "PDF File|*.pdf"
                            SaveFileDialog.Title = "Salvar Aquivo PDF"
                            ' The dialog's return value is not read. A cancelled dialog is
                            ' recognised by its empty FileName and ends the handler before any
                            ' template is loaded.
                            SaveFileDialog.ShowDialog()
                            ' Example: "C:\Boletos\iptu.v2.pdf" is cut at its last dot. This gives
                            ' "C:\Boletos\iptu.v2" and, at export, the file
                            ' "C:\Boletos\iptu.v2.pdf".
                            If SaveFileDialog.FileName <> "" Then
                                wqualdiretorio = SaveFileDialog.FileName
                                Dim PosPonto As Integer
                                ' Cuts the chosen name at its last "." so that ".pdf" can be
                                ' appended at export. Example: "C:\Boletos\iptu.pdf" has its last
                                ' "." at position 16, PosPonto becomes 15, and wnomearquivo is
                                ' "C:\Boletos\iptu". A dot inside a folder name is used when the
                                ' file name has none. A path with no "." at all gives PosPonto -1,
                                ' and Mid then throws ArgumentException.
                                PosPonto = InStrRev(wqualdiretorio, ".")
                                ' Subtracting 1 leaves the dot out: a last dot at position 16
                                ' becomes a length of 15.
                                PosPonto = PosPonto - 1
                                wnomearquivo = Mid(wqualdiretorio, 1, PosPonto)
                            Else
                                ' Cancelling ends the handler before any template is loaded.
                                ' GeraImpressao and GerarOrdemIptu have already run for this click
                                ' by then.
                                Exit Sub
                            End If
                        End If

                        ' Templates are loaded only after the PDF choice, so a cancelled dialog
                        ' never opens a template file.
                        If TxtTipo.Text = "carne_iptu_recibo" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_recibos.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_capa" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_capas.mrt")
                        End If

                        ' The full booklet and its year parameter are the same for both 033 keys;
                        ' only the installment template differs.
                        If wctabco = "033comregistro" Then
                            ' For 033comregistro the installment comes from the comregistro file.
                            ' The receipt and cover above are shared by both 033 keys.
                            If TxtTipo.Text = "carne_iptu_parcela" Then
                                StiECriados.Load(wk_caminho_rel + "\iptu_parcelas_033_comregistro.mrt")
                            End If

                            If TxtTipo.Text = "carne_iptu_todos" Then
                                StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca.mrt")
                                StiECriados("wexercicio") = CadSis.WkExercicio
                            End If
                        Else
                            If TxtTipo.Text = "carne_iptu_parcela" Then
                                StiECriados.Load(wk_caminho_rel + "\iptu_parcelas_033_semregistro.mrt")
                            End If

                            ' Both 033 keys load the same full booklet with the same year.
                            If TxtTipo.Text = "carne_iptu_todos" Then
                                StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca.mrt")
                                StiECriados("wexercicio") = CadSis.WkExercicio
                            End If

                        End If
                        ' The rebind follows the template choice and precedes the cache switch,
                        ' whether the report is exported or shown.
                        StiECriados.Dictionary.Databases.Clear()
                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        ' As in every IPTU block, the user code is the only selection parameter
                        ' besides the optional year.
                        StiECriados("id_usuario") = WkCodUsuario
                        Dim wcount As Integer = 0
                        Dim wcount1 As Integer = 0

                        'alterado na versão 3.9.4.0
                        StiECriados.ReportCacheMode = Report.StiReportCacheMode.Off
                        ' The same exact "True" test decided whether the path dialog appeared.
                        ' When it passes, wnomearquivo has been filled, or the handler has already
                        ' left.
                        If TxtPDF.Text = "True" Then
                            ' Render and the export run on the UI thread, which is what the
                            ' confirmation above warns about. The file is written to wnomearquivo
                            ' plus ".pdf", and nothing is shown on screen.
                            StiECriados.Render()

                            ' The export service writes the rendered pages. Example: a base name
                            ' of "C:\Boletos\lote" produces "C:\Boletos\lote.pdf".
                            Dim pdfPag As Export.StiPdfExportService = New Export.StiPdfExportService
                            pdfPag.ExportPdf(StiECriados, wnomearquivo + ".pdf")
                            ' Reset and the Nothing assignments drop the rendered pages once the
                            ' file has been written.
                            StiECriados.Reset()
                            StiECriados = Nothing
                            pdfPag = Nothing
                        Else
                            ' On screen the report is compiled and opened in the viewer, with
                            ' cache off for this report.
                            StiECriados.Compile()
                            StiECriados.Show()
                        End If

                    End If



                    ' Uses the same PDF option and file-name handling as the 033 keys. This is the
                    ' only branch where "748semregistro" gets a template.
                    If wctabco = "748semregistro" Or wctabco = "748comregistro" Then
                        ' Same structure as the 033 block: PDF choice first, then the template,
                        ' then the rebind and the output.
                        Dim StiECriados = New Report.StiReport()
                        Dim wqualdiretorio As String = ""
                        Dim wnomearquivo As String = ""

                        'salva em PDF ou outro tipo
                        If TxtPDF.Text = "True" Then
                            ' Answering No ends the handler with no report. GeraImpressao and
                            ' GerarOrdemIptu have already run at that point.
                            If MsgBox("Esta operação pode demorar alguns minutos, deseja continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                                Exit Sub
                            End If

                            ' The dialog here is set up exactly as in the 033 block, with the same
                            ' filter and title.
                            Dim SaveFileDialog As New SaveFileDialog
                            SaveFileDialog.Filter = "PDF File|*.pdf"
                            SaveFileDialog.Title = "Salvar Aquivo PDF"
                            ' The dialog result is not read here either. The empty-FileName test
                            ' below stands in for it.
                            SaveFileDialog.ShowDialog()
                            If SaveFileDialog.FileName <> "" Then
                                wqualdiretorio = SaveFileDialog.FileName
                                Dim PosPonto As Integer
                                ' Example: "C:\Boletos\lote.pdf" has its last dot at 16 and gives
                                ' a base name of "C:\Boletos\lote".
                                PosPonto = InStrRev(wqualdiretorio, ".")
                                PosPonto = PosPonto - 1
                                wnomearquivo = Mid(wqualdiretorio, 1, PosPonto)
                            Else
                                ' Cancelling leaves without loading a template, as in the 033
                                ' block.
                                Exit Sub
                            End If
                        End If

                        ' Receipts use the shared file for every firm.
                        If TxtTipo.Text = "carne_iptu_recibo" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_recibos.mrt")
                        End If
                        ' Firm 96 gets its own cover template under these keys. The receipt,
                        ' installment and full-booklet templates do not depend on the firm.
                        If CadSis.WkCodFirma = 96 Then
                            ' Example: firm 96 printing a cover loads the pelvivo cover, while
                            ' firm 95 loads the shared boleto_carne_iptu_capas.mrt.
                            If TxtTipo.Text = "carne_iptu_capa" Then
                                StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_capas_pelvivo.mrt")
                            End If
                        Else
                            If TxtTipo.Text = "carne_iptu_capa" Then
                                StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_capas.mrt")
                            End If
                        End If


                        ' The registered 748 key takes its own installment file, and the
                        ' unregistered key takes the semregistro one in the Else part.
                        If wctabco = "748comregistro" Then
                            If TxtTipo.Text = "carne_iptu_parcela" Then
                                StiECriados.Load(wk_caminho_rel + "\iptu_parcelas_748_comregistro.mrt")
                            End If

                            If TxtTipo.Text = "carne_iptu_todos" Then
                                ' Both 748 keys load the same full booklet and pass
                                ' CadSis.WkExercicio to it.
                                StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca.mrt")
                                StiECriados("wexercicio") = CadSis.WkExercicio
                            End If

                        Else
                            If TxtTipo.Text = "carne_iptu_parcela" Then
                                StiECriados.Load(wk_caminho_rel + "\iptu_parcelas_748_semregistro.mrt")
                            End If

                            If TxtTipo.Text = "carne_iptu_todos" Then
                                StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca.mrt")
                                StiECriados("wexercicio") = CadSis.WkExercicio
                            End If

                        End If
                        StiECriados.Dictionary.Databases.Clear()
                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        StiECriados("id_usuario") = WkCodUsuario
                        Dim wcount As Integer = 0
                        Dim wcount1 As Integer = 0

                        'alterado na versão 3.9.4.0
                        StiECriados.ReportCacheMode = Report.StiReportCacheMode.Off
                        ' Example: TxtPDF "True" with the path "C:\Boletos\lote.pdf" renders the
                        ' report and writes "C:\Boletos\lote.pdf". Any other TxtPDF text shows the
                        ' report instead.
                        If TxtPDF.Text = "True" Then
                            ' Render is called without an explicit Compile, and the export that
                            ' follows works on the rendered pages.
                            StiECriados.Render()

                            Dim pdfPag As Export.StiPdfExportService = New Export.StiPdfExportService
                            pdfPag.ExportPdf(StiECriados, wnomearquivo + ".pdf")
                            StiECriados.Reset()
                            StiECriados = Nothing
                            pdfPag = Nothing
                        Else
                            StiECriados.Compile()
                            StiECriados.Show()
                        End If

                    End If

                    'boleto do banco do brasil sem registro
                    If wctabco = "bbsemregistro" Then
                        ' Asks for the account type of the selected agreement. Only the exact text
                        ' "Cob. Simples Com Registro 17/19" selects the carteira17 installment
                        ' template. Any other text, including empty, selects the unregistered one.
                        ' Covers, receipts and the full booklet are the same either way.
                        wctabco1 = objEmissao_Boleto.buscatipo(CmbArrecadacao.SelectedValue)
                        ' The report object is created after buscatipo returns, so the account
                        ' type is known before any file is chosen.
                        Dim StiECriados = New Report.StiReport()
                        'alterado 16/07/2020

                        If TxtTipo.Text = "carne_iptu_recibo" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_recibos.mrt")
                        End If

                        If TxtTipo.Text = "carne_iptu_capa" Then
                            StiECriados.Load(wk_caminho_rel + "\boleto_carne_iptu_capas.mrt")
                        End If
                        'Tem que olhar tipo de conta banco 17/19 ou normal
                        If wctabco1 = "Cob. Simples Com Registro 17/19" Then
                            ' Example: buscatipo returning "Cob. Simples Com Registro 17/19" with
                            ' carne_iptu_parcela loads iptu_parcelas_001_carteira17.mrt. Returning
                            ' "Cob. Simples" alone loads the semregistro file.
                            If TxtTipo.Text = "carne_iptu_parcela" Then
                                StiECriados.Load(wk_caminho_rel + "\iptu_parcelas_001_carteira17.mrt")
                            End If
                        Else
                            If TxtTipo.Text = "carne_iptu_parcela" Then
                                StiECriados.Load(wk_caminho_rel + "\iptu_parcelas_001_semregistro.mrt")
                            End If

                        End If
                        ' The full booklet ignores the account type from buscatipo.
                        If TxtTipo.Text = "carne_iptu_todos" Then
                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_carne_iptu_cobranca.mrt")
                            StiECriados("wexercicio") = CadSis.WkExercicio
                        End If

                        StiECriados.Dictionary.Databases.Clear()
                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        StiECriados("id_usuario") = WkCodUsuario

                        StiECriados.Compile()
                        StiECriados.Show()

                    End If
                Else


                    ' Handles the remaining document types. Each key block tests TxtTipo in the
                    ' order DAM, ITBI, diversos, NOTIFICACAO, escrituracao. A type matching none
                    ' of them gets the key's default template.
                    If wctabco = "bbsemregistro" Then
                        ' One report object is shared by every document type of this key, and each
                        ' nested branch loads and binds its own file into it.
                        Dim StiECriados = New Report.StiReport()
                        ' DAM is tested first, so a DAM print never reaches the ITBI, diversos,
                        ' notice or escrituracao tests.
                        If TxtTipo.Text = "DAM" Then

                            ' DAM templates receive id_dam and id_dam1. No id_usuario is passed to
                            ' them.
                            StiECriados.Load(wk_caminho_rel + "\boleto_bb_semregistro_dam.mrt")
                            ' Clear runs after Load, so the DAM's design-time database entries are
                            ' gone before the spaced name is added.
                            StiECriados.Dictionary.Databases.Clear()
                            ' DAM templates use a database named "fonte de dados", with spaces,
                            ' not "fonte_dados". The name added here has to match the one those
                            ' templates' data sources refer to.
                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                            ' id_dam and id_dam1 both get the same DAM number from TxtSeqSistema.
                            StiECriados("id_dam") = TxtSeqSistema.Text
                            StiECriados("id_dam1") = TxtSeqSistema.Text
                        Else
                            If TxtTipo.Text = "ITBI" Then

                                ' ITBI guides bind to "fonte_dados", the same name the booklets
                                ' use and the DAM does not.
                                StiECriados.Load(wk_caminho_rel + "\guia_itbi_boleto_bb_semregistro.mrt")
                                StiECriados.Dictionary.Databases.Clear()
                                StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                StiECriados("id_usuario") = WkCodUsuario
                                ' ITBI guides get the guide number from TxtSeqSistema in addition
                                ' to the user code.
                                StiECriados("guia") = TxtSeqSistema.Text
                            Else

                                If TxtTipo.Text = "diversos" Then

                                    ' diversos guides get three parameters: user code, exercicio
                                    ' and guia.
                                    StiECriados.Load(wk_caminho_rel + "\boleto_bb_semregistro_diver.mrt")
                                    StiECriados.Dictionary.Databases.Clear()
                                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                    StiECriados("id_usuario") = WkCodUsuario
                                    ' "diversos" also receives exercicio from WkExercicio along
                                    ' with the guide number.
                                    StiECriados("exercicio") = WkExercicio
                                    StiECriados("guia") = TxtSeqSistema.Text

                                Else

                                    'VERIFICA BOLETO DE NOTIFICAÇÃO
                                    '01/11/2019 novo layout
                                    If TxtTipo.Text = "NOTIFICACAO" Then
                                        ' CDbl throws InvalidCastException when TxtSeqSistema is
                                        ' empty or not a number. This happens before
                                        ' AtualizaNotificacaoBoleto and before any template is
                                        ' loaded, so nothing is shown. The selected agreement goes
                                        ' with the notice number.
                                        objEmissao_Boleto.AtualizaNotificacaoBoleto(CDbl(TxtSeqSistema.Text), CmbArrecadacao.SelectedValue)
                                        ' The same field sent to GeraImpressao as cdsubdivida also
                                        ' picks the notice layout here. "S" selects the detailed
                                        ' notice and any other text the summary one.
                                        If TxtCdSubDivida.Text = "S" Then
                                            ' Both notice files are shared by the bb, cx, 033, 237
                                            ' and 748 keys. Only the Arrecadacao key has ARR
                                            ' variants.
                                            StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro.mrt")
                                        Else
                                            StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro_resumido.mrt")
                                        End If

                                        StiECriados.Dictionary.Databases.Clear()
                                        ' The rebind comes before the component lookups. The
                                        ' lookups search the loaded template by component name and
                                        ' do not use the database.
                                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                        ' Every component looked up here must exist, with the type
                                        ' it is cast to, in both the detailed and the summary
                                        ' notice template. A missing name leaves the variable
                                        ' Nothing, and the first property assignment on it throws
                                        ' NullReferenceException.
                                        Dim GroupFooterBand2 As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("textoFooter"), Report.Components.StiGroupFooterBand)
                                        ' textoHeader and textoFooter form the default text
                                        ' section, which is used when no delivery option is
                                        ' checked.
                                        Dim textoHeader As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("textoHeader"), Report.Components.StiGroupHeaderBand)

                                        ' groupProtocol and headerProtocol form the protocol
                                        ' section.
                                        Dim GroupFooterBandProtocolo As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupProtocol"), Report.Components.StiGroupFooterBand)
                                        Dim HeaderBandProtocolo As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerProtocol"), Report.Components.StiGroupHeaderBand)
                                        ' groupMail and headerMail form the post section.
                                        Dim GroupFooterMail As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupMail"), Report.Components.StiGroupFooterBand)
                                        Dim HeaderMail As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerMail"), Report.Components.StiGroupHeaderBand)

                                        ' groupBank and headerBank form the payment-slip section.
                                        Dim GroupFooterBank As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupBank"), Report.Components.StiGroupFooterBand)
                                        Dim HeaderBank As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerBank"), Report.Components.StiGroupHeaderBand)


                                        ' footerCadastro and headerCadastro are switched on only
                                        ' for the per-register notice type.
                                        Dim FooterCadastro As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("footerCadastro"), Report.Components.StiGroupFooterBand)
                                        Dim HeaderCadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerCadastro"), Report.Components.StiGroupHeaderBand)
                                        ' GroupHeaderBand1 is the register group whose height
                                        ' changes with the notice type.
                                        Dim Group_Cadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("GroupHeaderBand1"), Report.Components.StiGroupHeaderBand)
                                        ' The horizontal line's top is moved together with that
                                        ' group's height.
                                        Dim Linha1 As Report.Components.StiHorizontalLinePrimitive = CType(StiECriados.GetComponentByName("HorizontalLinePrimitive10"), Report.Components.StiHorizontalLinePrimitive)
                                        ' Text163 to Text166 are shown only for notice types other
                                        ' than "por cadastro".
                                        Dim Text164 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text164"), Report.Components.StiText)
                                        Dim Text165 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text165"), Report.Components.StiText)
                                        Dim Text166 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text166"), Report.Components.StiText)
                                        Dim text163 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text163"), Report.Components.StiText)
                                        ' Text72 gets the same top of 1,33 in every notice,
                                        ' whatever the type or delivery option.
                                        Dim text72 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text72"), Report.Components.StiText)
                                        ' Sizes and positions are given as strings and converted
                                        ' with the current culture. "1,33" is 1.33 only where the
                                        ' comma is the decimal separator. Under a culture that
                                        ' uses "." for decimals, the comma is read as a group
                                        ' separator and the value becomes 133. The same holds for
                                        ' every height and top set from a string in the notice
                                        ' blocks.
                                        text72.Top = "1,33"

                                        Dim wtiponotifica As String
                                        ' Reads the selected row of the notice grid on
                                        ' frmconsultanotificacao. That form must have a current
                                        ' row, or CurrentRow is Nothing and this line throws. A
                                        ' database null in tipo_notificacao makes the CType to
                                        ' String throw InvalidCastException.
                                        wtiponotifica = CType(frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("tipo_notificacao").Value, String)


                                        ' Only the exact text "por cadastro" selects the
                                        ' per-register layout. The band height and line position
                                        ' change with it: 0,61 and 0,55 for this layout, 1,36 and
                                        ' 1,37 for the other.
                                        If wtiponotifica = "por cadastro" Then
                                            ' Example: a grid row whose tipo_notificacao is "por
                                            ' cadastro" shows the register header and footer,
                                            ' hides Text163 to Text166 and gives the group a
                                            ' height of 0,61.
                                            FooterCadastro.enabled = True
                                            HeaderCadastro.enabled = True

                                            ' The four texts are switched off together, so the
                                            ' per-register layout shows none of them.
                                            Text164.enabled = False
                                            Text165.Enabled = False
                                            Text166.Enabled = False
                                            text163.Enabled = False
                                            ' The line's top of 0,55 lies below the group height
                                            ' of 0,61. The other layout puts the line at 1,37,
                                            ' past its height of 1,36.
                                            Group_Cadastro.Height = "0,61"
                                            Linha1.Top = "0,55"
                                        Else
                                            ' Example: a row whose type is any other text, such as
                                            ' "geral", hides the register header and footer, shows
                                            ' Text163 to Text166 and uses a height of 1,36.
                                            FooterCadastro.enabled = False
                                            HeaderCadastro.enabled = False

                                            Text164.enabled = True
                                            Text165.Enabled = True
                                            Text166.Enabled = True
                                            text163.Enabled = True
                                            Group_Cadastro.Height = "1,36"
                                            Linha1.Top = "1,37"

                                        End If
                                        ' The delivery sections are exclusive, with this priority:
                                        ' payment slip, then post, then protocol. With none of the
                                        ' three checked, the default text header and footer are
                                        ' used.
                                        If frmconsultanotificacao.ChGuiaPagamento.Checked = True Then
                                            ' The payment slip takes priority over post and
                                            ' protocol. With ChGuiaPagamento and ChCorreios both
                                            ' checked, the mail section stays disabled.
                                            GroupFooterBank.enabled = True
                                            HeaderBank.enabled = True
                                            GroupFooterBandProtocolo.enabled = False
                                            HeaderBandProtocolo.enabled = False
                                            GroupFooterMail.enabled = False
                                            HeaderMail.enabled = False
                                            ' The default text section is switched off whenever a
                                            ' delivery option is chosen.
                                            GroupFooterBand2.Enabled = False
                                            textoHeader.Enabled = False
                                        Else

                                            ' Reached only when the payment-slip option is
                                            ' unchecked. Post is then tested before protocol.
                                            GroupFooterBank.enabled = False
                                            HeaderBank.enabled = False
                                            ' Example: ChCorreios and ChProtocolo both checked
                                            ' enable the mail section and disable the protocol
                                            ' one.
                                            If frmconsultanotificacao.ChCorreios.Checked = True Then
                                                GroupFooterBandProtocolo.enabled = False
                                                HeaderBandProtocolo.enabled = False
                                                GroupFooterMail.enabled = True
                                                HeaderMail.enabled = True
                                                GroupFooterBand2.Enabled = False
                                                textoHeader.Enabled = False
                                            ElseIf frmconsultanotificacao.ChProtocolo.Checked = True Then
                                                GroupFooterBandProtocolo.enabled = True
                                                HeaderBandProtocolo.enabled = True
                                                GroupFooterMail.enabled = False
                                                HeaderMail.enabled = False
                                                GroupFooterBand2.Enabled = False
                                                textoHeader.Enabled = False
                                            Else
                                                ' With none of the three options checked, only the
                                                ' default text section is switched on in this step.
                                                GroupFooterBandProtocolo.enabled = False
                                                HeaderBandProtocolo.enabled = False
                                                GroupFooterMail.enabled = False
                                                HeaderMail.enabled = False
                                                GroupFooterBand2.Enabled = True
                                                textoHeader.Enabled = True
                                            End If

                                        End If
                                        ' These two lines come after the delivery choice above and
                                        ' override it. groupBank and headerBank end up enabled
                                        ' whatever option is checked, so the False values set for
                                        ' them in the other cases do not reach the output.
                                        GroupFooterBank.enabled = True
                                        HeaderBank.enabled = True

                                        ' The template must declare the usuario variable. It shows
                                        ' the user code and name joined by "-", so code 7 and name
                                        ' "caixa1" give "7-caixa1".
                                        StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                        ' The notice is selected by the grid row's ID. For this
                                        ' key, id_usuario and widuser get the logged-in user code.
                                        StiECriados("wid") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("ID").Value
                                        ' wexercicio comes from CadSis.WkExercicio, not from
                                        ' TxtAno.
                                        StiECriados("wexercicio") = CadSis.WkExercicio
                                        ' Besides the usuario variable, the notice receives four
                                        ' parameters: wid, wexercicio, id_usuario and widuser.
                                        StiECriados("id_usuario") = WkCodUsuario
                                        ' widuser receives the same value as id_usuario.
                                        StiECriados("widuser") = WkCodUsuario

                                        ' Caching is switched on after the components have been
                                        ' changed. The StiOptions values set next are
                                        ' process-wide, as with the IPTU booklets.
                                        StiECriados.ReportCacheMode = Report.StiReportCacheMode.On
                                        StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                        StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                    Else
                                        ' escrituracao is the last named type tested for this key.
                                        ' Any other text goes to the key's default file.
                                        If TxtTipo.Text = "escrituracao" Then

                                            ' escrituracao gets no guia. It receives the usuario
                                            ' variable, exercicio and the user code.
                                            StiECriados.Load(wk_caminho_rel + "\boleto_bb_semregistro_escrituracao.mrt")

                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                            ' The escrituracao template needs the usuario variable
                                            ' in addition to exercicio and the user code.
                                            StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                            ' This is the only escrituracao in the method that
                                            ' takes exercicio from CadSis.WkExercicio. The other
                                            ' keys use the unqualified WkExercicio.
                                            StiECriados("exercicio") = CadSis.WkExercicio
                                            StiECriados("id_usuario") = WkCodUsuario
                                        Else
                                            ' This is the default template for the key when
                                            ' TxtTipo is none of the named types.
                                            StiECriados.Load(wk_caminho_rel + "\boleto_bb_semregistro.mrt")
                                            ' The default boleto is rebound and receives only the
                                            ' user code.
                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                            StiECriados("id_usuario") = WkCodUsuario
                                        End If

                                    End If
                                End If
                            End If
                        End If
                        ' Compile and Show are shared by every document type of this key, so each
                        ' inner branch has to leave the report loaded and bound.
                        StiECriados.Compile()
                        StiECriados.Show()
                    End If


                    ' Every cx template in this block receives the carteira and espécie pair. The
                    ' bb, 033, 237 and 748 blocks set no such variables.
                    If wctabco = "cxsemregistro" Or wctabco = "cxcomregistro" Then
                        ' Unlike the bb block, each cx document type sets vcarteira and
                        ' vespeciedoc right after its Load.
                        Dim StiECriados = New Report.StiReport()
                        ' DAM is tested first here too.
                        If TxtTipo.Text = "DAM" Then

                            ' Both cx keys load the 104 DAM file. Only the variables tell
                            ' registered from unregistered.
                            StiECriados.Load(wk_caminho_rel + "\boleto_104_semregistro_dam.mrt")
                            ' Example: a cxsemregistro DAM sets "SR" and "RC-CI" before the spaced
                            ' database name is bound.
                            If wctabco = "cxcomregistro" Then
                                StiECriados.Dictionary.Variables("vcarteira").Value = "RG"
                                StiECriados.Dictionary.Variables("vespeciedoc").Value = "DM"
                            Else
                                StiECriados.Dictionary.Variables("vcarteira").Value = "SR"
                                StiECriados.Dictionary.Variables("vespeciedoc").Value = "RC-CI"
                            End If

                            StiECriados.Dictionary.Databases.Clear()
                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                            ' id_dam and id_dam1 take the DAM number from TxtSeqSistema, as in the
                            ' bb block.
                            StiECriados("id_dam") = TxtSeqSistema.Text
                            StiECriados("id_dam1") = TxtSeqSistema.Text
                        Else
                            If TxtTipo.Text = "ITBI" Then

                                ' cx ITBI uses the 104 file and receives both the carteira pair
                                ' and the guia number.
                                StiECriados.Load(wk_caminho_rel + "\guia_itbi_boleto_104_semregistro.mrt")
                                If wctabco = "cxcomregistro" Then
                                    StiECriados.Dictionary.Variables("vcarteira").Value = "RG"
                                    StiECriados.Dictionary.Variables("vespeciedoc").Value = "DM"
                                Else
                                    StiECriados.Dictionary.Variables("vcarteira").Value = "SR"
                                    StiECriados.Dictionary.Variables("vespeciedoc").Value = "RC-CI"
                                End If

                                StiECriados.Dictionary.Databases.Clear()
                                StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                StiECriados("id_usuario") = WkCodUsuario
                                StiECriados("guia") = TxtSeqSistema.Text
                            Else

                                If TxtTipo.Text = "diversos" Then

                                    ' No other key's diversos template receives vDataEmissao.
                                    StiECriados.Load(wk_caminho_rel + "\boleto_104_semregistro_diver.mrt")
                                    If wctabco = "cxcomregistro" Then
                                        StiECriados.Dictionary.Variables("vcarteira").Value = "RG"
                                        StiECriados.Dictionary.Variables("vespeciedoc").Value = "DM"
                                    Else
                                        StiECriados.Dictionary.Variables("vcarteira").Value = "SR"
                                        StiECriados.Dictionary.Variables("vespeciedoc").Value = "RC-CI"
                                    End If

                                    'por enquanto para os outros bancos
                                    StiECriados.Dictionary.Variables("vDataEmissao").Value = TxtDataDocumento.Text

                                    ' The rebind comes after the three variables, and Clear leaves
                                    ' them in place.
                                    StiECriados.Dictionary.Databases.Clear()
                                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                    StiECriados("id_usuario") = WkCodUsuario
                                    ' diversos for the cx keys also receives vDataEmissao. It is
                                    ' the text of TxtDataDocumento, passed as typed.
                                    StiECriados("exercicio") = WkExercicio
                                    StiECriados("guia") = TxtSeqSistema.Text


                                Else

                                    If TxtTipo.Text = "escrituracao" Then

                                        ' cx escrituracao gets the carteira pair, exercicio, the
                                        ' user code and the usuario variable.
                                        StiECriados.Load(wk_caminho_rel + "\boleto_104_semregistro_escrituracao.mrt")
                                        If wctabco = "cxcomregistro" Then
                                            StiECriados.Dictionary.Variables("vcarteira").Value = "RG"
                                            StiECriados.Dictionary.Variables("vespeciedoc").Value = "DM"
                                        Else
                                            StiECriados.Dictionary.Variables("vcarteira").Value = "SR"
                                            StiECriados.Dictionary.Variables("vespeciedoc").Value = "RC-CI"
                                        End If

                                        StiECriados.Dictionary.Databases.Clear()
                                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                        StiECriados("id_usuario") = WkCodUsuario
                                        ' exercicio here comes from the unqualified WkExercicio,
                                        ' while the bb escrituracao uses CadSis.WkExercicio.
                                        StiECriados("exercicio") = WkExercicio
                                        ' Example: user code 12 with user name "caixa2" gives
                                        ' usuario "12-caixa2".
                                        StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                    Else
                                        'VERIFICA BOLETO DE NOTIFICAÇÃO
                                        '01/11/2019 novo layout
                                        If TxtTipo.Text = "NOTIFICACAO" Then
                                            ' As in the other notice blocks, CDbl throws for empty
                                            ' or non-numeric text before anything is loaded.
                                            objEmissao_Boleto.AtualizaNotificacaoBoleto(CDbl(TxtSeqSistema.Text), CmbArrecadacao.SelectedValue)
                                            If TxtCdSubDivida.Text = "S" Then
                                                StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro.mrt")
                                            Else
                                                StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro_resumido.mrt")
                                            End If

                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                            ' In the cx notice the cache is switched on before the
                                            ' components are changed, the reverse of the bb
                                            ' notice. Both happen before Compile.
                                            StiECriados.ReportCacheMode = Report.StiReportCacheMode.On
                                            StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                            StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                            ' The same component names are looked up as in the bb
                                            ' notice, so both notice files must contain them.
                                            Dim GroupFooterBand2 As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("textoFooter"), Report.Components.StiGroupFooterBand)
                                            Dim textoHeader As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("textoHeader"), Report.Components.StiGroupHeaderBand)

                                            Dim GroupFooterBandProtocolo As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupProtocol"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderBandProtocolo As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerProtocol"), Report.Components.StiGroupHeaderBand)
                                            Dim GroupFooterMail As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupMail"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderMail As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerMail"), Report.Components.StiGroupHeaderBand)

                                            Dim GroupFooterBank As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupBank"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderBank As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerBank"), Report.Components.StiGroupHeaderBand)


                                            Dim FooterCadastro As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("footerCadastro"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderCadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerCadastro"), Report.Components.StiGroupHeaderBand)
                                            Dim Group_Cadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("GroupHeaderBand1"), Report.Components.StiGroupHeaderBand)
                                            Dim Linha1 As Report.Components.StiHorizontalLinePrimitive = CType(StiECriados.GetComponentByName("HorizontalLinePrimitive10"), Report.Components.StiHorizontalLinePrimitive)
                                            Dim Text164 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text164"), Report.Components.StiText)
                                            Dim Text165 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text165"), Report.Components.StiText)
                                            Dim Text166 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text166"), Report.Components.StiText)
                                            Dim text163 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text163"), Report.Components.StiText)
                                            Dim text72 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text72"), Report.Components.StiText)
                                            ' The cx and 237 notices also carry two signature
                                            ' blocks. Image4 to Image6, Text61, Text177, Text189,
                                            ' Text202, Text213, Text214 and Text203 to Text208
                                            ' must exist in both notice templates.
                                            Dim Image4 As Report.Components.StiImage = CType(StiECriados.GetComponentByName("Image4"), Report.Components.StiImage)
                                            Dim Image5 As Report.Components.StiImage = CType(StiECriados.GetComponentByName("Image5"), Report.Components.StiImage)
                                            Dim Image6 As Report.Components.StiImage = CType(StiECriados.GetComponentByName("Image6"), Report.Components.StiImage)

                                            ' Text61, Text214, Text177, Text213, Text189 and
                                            ' Text202 form the juridical signature block.
                                            Dim Text61 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text61"), Report.Components.StiText)
                                            Dim Text214 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text214"), Report.Components.StiText)
                                            Dim Text177 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text177"), Report.Components.StiText)
                                            Dim Text213 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text213"), Report.Components.StiText)
                                            Dim Text189 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text189"), Report.Components.StiText)
                                            Dim Text202 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text202"), Report.Components.StiText)

                                            ' The juridical block disables Image4 to Image6 and
                                            ' clears their Image property whichever way
                                            ' RaAssJuridico is set. Only the user block below can
                                            ' enable them again.
                                            If Not frmconsultanotificacao.RaAssJuridico.Checked Then
                                                ' Example: RaAssJuridico unchecked hides all six
                                                ' juridical texts. The images are cleared in either
                                                ' case.
                                                Text61.Enabled = False
                                                Text214.Enabled = False
                                                Text177.Enabled = False
                                                Text213.Enabled = False
                                                Text189.Enabled = False
                                                Text202.Enabled = False
                                                ' Disabling and clearing the images here makes sure
                                                ' they are off before the user block decides.
                                                Image4.Enabled = False
                                                Image5.Enabled = False
                                                Image6.Enabled = False
                                                Image4.Image = Nothing
                                                Image5.Image = Nothing
                                                Image6.Image = Nothing
                                            Else
                                                ' Example: RaAssJuridico checked shows the six
                                                ' juridical texts but still leaves the three images
                                                ' disabled and empty.
                                                Text61.Enabled = True
                                                Text214.Enabled = True
                                                Text177.Enabled = True
                                                Text213.Enabled = True
                                                Text189.Enabled = True
                                                Text202.Enabled = True
                                                Image4.Enabled = False
                                                Image5.Enabled = False
                                                Image6.Enabled = False
                                                Image4.Image = Nothing
                                                Image5.Image = Nothing
                                                Image6.Image = Nothing

                                            End If

                                            ' Text203 to Text208 form the user signature block.
                                            Dim Text203 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text203"), Report.Components.StiText)
                                            Dim Text204 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text204"), Report.Components.StiText)
                                            Dim Text205 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text205"), Report.Components.StiText)
                                            Dim Text206 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text206"), Report.Components.StiText)
                                            Dim Text207 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text207"), Report.Components.StiText)
                                            Dim Text208 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text208"), Report.Components.StiText)

                                            ' Example: RaAssUsuario unchecked hides the user texts
                                            ' and keeps the images off, whatever ChAssinatura
                                            ' holds.
                                            If Not frmconsultanotificacao.RaAssUsuario.Checked Then
                                                Text203.Enabled = False
                                                Text204.Enabled = False
                                                Text205.Enabled = False
                                                Text206.Enabled = False
                                                Text207.Enabled = False
                                                Text208.Enabled = False
                                                Image4.Enabled = False
                                                Image5.Enabled = False
                                                Image6.Enabled = False
                                                Image4.Image = Nothing
                                                Image5.Image = Nothing
                                                Image6.Image = Nothing
                                            Else
                                                ' Example: RaAssUsuario checked with ChAssinatura
                                                ' unchecked shows the six user texts and keeps the
                                                ' images off.
                                                Text203.Enabled = True
                                                Text204.Enabled = True
                                                Text205.Enabled = True
                                                Text206.Enabled = True
                                                Text207.Enabled = True
                                                Text208.Enabled = True
                                                ' The images are enabled only when RaAssUsuario and
                                                ' ChAssinatura are both checked. Their Image
                                                ' property has already been set to Nothing in the
                                                ' juridical block above.
                                                If frmconsultanotificacao.ChAssinatura.Checked Then
                                                    ' Example: RaAssUsuario and ChAssinatura both
                                                    ' checked enable Image4 to Image6 along with the six
                                                    ' user texts.
                                                    Image4.Enabled = True
                                                    Image5.Enabled = True
                                                    Image6.Enabled = True
                                                Else
                                                    ' ChAssinatura unchecked clears the images again, on
                                                    ' top of the clearing already done in the juridical
                                                    ' block.
                                                    Image4.Enabled = False
                                                    Image5.Enabled = False
                                                    Image6.Enabled = False
                                                    Image4.Image = Nothing
                                                    Image5.Image = Nothing
                                                    Image6.Image = Nothing
                                                End If
                                            End If

                                            ' Text72's top is set after the signature blocks,
                                            ' using the same culture-dependent string as in the bb
                                            ' notice.
                                            text72.Top = "1,33"

                                            Dim wtiponotifica As String
                                            ' Read from the same current row as wid and the
                                            ' usuario cells below, so the layout and the selected
                                            ' notice come from one grid row.
                                            wtiponotifica = CType(frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("tipo_notificacao").Value, String)


                                            If wtiponotifica = "por cadastro" Then
                                                FooterCadastro.enabled = True
                                                HeaderCadastro.enabled = True

                                                Text164.enabled = False
                                                Text165.Enabled = False
                                                Text166.Enabled = False
                                                text163.Enabled = False
                                                ' These are the same culture-dependent sizes as in
                                                ' the bb notice.
                                                Group_Cadastro.Height = "0,61"
                                                Linha1.Top = "0,55"
                                            Else
                                                FooterCadastro.enabled = False
                                                HeaderCadastro.enabled = False

                                                Text164.enabled = True
                                                Text165.Enabled = True
                                                Text166.Enabled = True
                                                text163.Enabled = True
                                                Group_Cadastro.Height = "1,36"
                                                Linha1.Top = "1,37"

                                            End If
                                            ' Delivery sections follow the same priority as in the
                                            ' bb notice.
                                            If frmconsultanotificacao.ChGuiaPagamento.Checked = True Then
                                                GroupFooterBank.enabled = True
                                                HeaderBank.enabled = True
                                                GroupFooterBandProtocolo.enabled = False
                                                HeaderBandProtocolo.enabled = False
                                                GroupFooterMail.enabled = False
                                                HeaderMail.enabled = False
                                                GroupFooterBand2.Enabled = False
                                                textoHeader.Enabled = False
                                            Else

                                                ' Without the payment slip, the bank section is
                                                ' switched off here first and then turned back on by
                                                ' the closing lines.
                                                GroupFooterBank.enabled = False
                                                HeaderBank.enabled = False
                                                If frmconsultanotificacao.ChCorreios.Checked = True Then
                                                    GroupFooterBandProtocolo.enabled = False
                                                    HeaderBandProtocolo.enabled = False
                                                    GroupFooterMail.enabled = True
                                                    HeaderMail.enabled = True
                                                    GroupFooterBand2.Enabled = False
                                                    textoHeader.Enabled = False
                                                ElseIf frmconsultanotificacao.ChProtocolo.Checked = True Then
                                                    GroupFooterBandProtocolo.enabled = True
                                                    HeaderBandProtocolo.enabled = True
                                                    GroupFooterMail.enabled = False
                                                    HeaderMail.enabled = False
                                                    GroupFooterBand2.Enabled = False
                                                    textoHeader.Enabled = False
                                                Else
                                                    GroupFooterBandProtocolo.enabled = False
                                                    HeaderBandProtocolo.enabled = False
                                                    GroupFooterMail.enabled = False
                                                    HeaderMail.enabled = False
                                                    GroupFooterBand2.Enabled = True
                                                    textoHeader.Enabled = True
                                                End If

                                            End If
                                            ' As in the bb notice, these lines leave the bank
                                            ' group enabled whatever delivery option is checked.
                                            GroupFooterBank.enabled = True
                                            HeaderBank.enabled = True

                                            ' usuario still shows the logged-in user, while
                                            ' id_usuario and widuser below come from the grid row.
                                            StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                            ' wid is the grid row's ID cell, passed as the cell's
                                            ' value without conversion.
                                            StiECriados("wid") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("ID").Value
                                            StiECriados("wexercicio") = CadSis.WkExercicio
                                            ' In the cx and 237 notices, id_usuario and widuser
                                            ' come from the grid row's usuario column. The bb,
                                            ' 033, 748 and "Arrecadacao" notices use the logged-in
                                            ' user code instead.
                                            StiECriados("id_usuario") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("usuario").Value
                                            StiECriados("widuser") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("usuario").Value

                                        Else
                                            StiECriados.Load(wk_caminho_rel + "\boleto_104_semregistro.mrt")
                                            ' Example: cxcomregistro with an unnamed type such as
                                            ' "boleto" loads boleto_104_semregistro.mrt with "RG"
                                            ' and "DM".
                                            If wctabco = "cxcomregistro" Then
                                                StiECriados.Dictionary.Variables("vcarteira").Value = "RG"
                                                StiECriados.Dictionary.Variables("vespeciedoc").Value = "DM"
                                            Else
                                                StiECriados.Dictionary.Variables("vcarteira").Value = "SR"
                                                StiECriados.Dictionary.Variables("vespeciedoc").Value = "RC-CI"
                                            End If

                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                            StiECriados("id_usuario") = WkCodUsuario

                                        End If

                                    End If
                                End If
                            End If
                        End If
                        StiECriados.Compile()
                        StiECriados.Show()
                    End If

                    ' The registered key has its own DAM, ITBI and diversos templates. The
                    ' escrituracao, notice and default templates are shared by both 033 keys.
                    If wctabco = "033semregistro" Or wctabco = "033comregistro" Then
                        ' The 033 keys share one report object for every document type, as the
                        ' other keys do.
                        Dim StiECriados = New Report.StiReport()
                        ' DAM, ITBI and diversos each choose between a comregistro and a
                        ' semregistro file with the same key test.
                        If TxtTipo.Text = "DAM" Then
                            If wctabco = "033comregistro" Then
                                ' Example: 033comregistro printing a DAM loads the comregistro DAM
                                ' file, and 033semregistro loads the semregistro one.
                                StiECriados.Load(wk_caminho_rel + "\boleto_santander_comregistro_dam.mrt")
                            Else
                                StiECriados.Load(wk_caminho_rel + "\boleto_santander_semregistro_dam.mrt")
                            End If

                            StiECriados.Dictionary.Databases.Clear()
                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                            StiECriados("id_dam") = TxtSeqSistema.Text
                            StiECriados("id_dam1") = TxtSeqSistema.Text
                        Else
                            If TxtTipo.Text = "ITBI" Then
                                If wctabco = "033comregistro" Then
                                    StiECriados.Load(wk_caminho_rel + "\guia_itbi_boleto_santander_comregistro.mrt")
                                Else
                                    StiECriados.Load(wk_caminho_rel + "\guia_itbi_boleto_santander_semregistro.mrt")
                                End If

                                StiECriados.Dictionary.Databases.Clear()
                                StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                StiECriados("id_usuario") = WkCodUsuario
                                StiECriados("guia") = TxtSeqSistema.Text
                            Else

                                If TxtTipo.Text = "diversos" Then
                                    If wctabco = "033comregistro" Then
                                        StiECriados.Load(wk_caminho_rel + "\boleto_santander_comregistro_diver.mrt")
                                    Else
                                        StiECriados.Load(wk_caminho_rel + "\boleto_santander_semregistro_diver.mrt")
                                    End If

                                    StiECriados.Dictionary.Databases.Clear()
                                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                    StiECriados("id_usuario") = WkCodUsuario
                                    ' diversos takes exercicio from the unqualified WkExercicio,
                                    ' like the bb and cx diversos.
                                    StiECriados("exercicio") = WkExercicio
                                    StiECriados("guia") = TxtSeqSistema.Text

                                Else

                                    If TxtTipo.Text = "escrituracao" Then

                                        ' Both 033 keys load the semregistro escrituracao file.
                                        StiECriados.Load(wk_caminho_rel + "\boleto_santander_semregistro_escrituracao.mrt")

                                        StiECriados.Dictionary.Databases.Clear()
                                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                        StiECriados("id_usuario") = WkCodUsuario
                                        StiECriados("exercicio") = WkExercicio

                                        StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                    Else
                                        'VERIFICA BOLETO DE NOTIFICAÇÃO
                                        '01/11/2019 novo layout
                                        If TxtTipo.Text = "NOTIFICACAO" Then
                                            ' CDbl throws for empty or non-numeric text before the
                                            ' template is loaded.
                                            objEmissao_Boleto.AtualizaNotificacaoBoleto(CDbl(TxtSeqSistema.Text), CmbArrecadacao.SelectedValue)
                                            If TxtCdSubDivida.Text = "S" Then
                                                StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro.mrt")
                                            Else
                                                StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro_resumido.mrt")
                                            End If

                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                            ' The 033 notice switches cache on right after the
                                            ' rebind, as the cx notice does.
                                            StiECriados.ReportCacheMode = Report.StiReportCacheMode.On
                                            StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                            StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                            ' Same component lookups as the bb notice. No
                                            ' signature components are looked up, so
                                            ' RaAssJuridico, RaAssUsuario and ChAssinatura have no
                                            ' effect on the 033 notice.
                                            Dim GroupFooterBand2 As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("textoFooter"), Report.Components.StiGroupFooterBand)
                                            Dim textoHeader As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("textoHeader"), Report.Components.StiGroupHeaderBand)

                                            Dim GroupFooterBandProtocolo As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupProtocol"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderBandProtocolo As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerProtocol"), Report.Components.StiGroupHeaderBand)
                                            Dim GroupFooterMail As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupMail"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderMail As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerMail"), Report.Components.StiGroupHeaderBand)

                                            Dim GroupFooterBank As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupBank"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderBank As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerBank"), Report.Components.StiGroupHeaderBand)


                                            Dim FooterCadastro As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("footerCadastro"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderCadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerCadastro"), Report.Components.StiGroupHeaderBand)
                                            Dim Group_Cadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("GroupHeaderBand1"), Report.Components.StiGroupHeaderBand)
                                            Dim Linha1 As Report.Components.StiHorizontalLinePrimitive = CType(StiECriados.GetComponentByName("HorizontalLinePrimitive10"), Report.Components.StiHorizontalLinePrimitive)
                                            Dim Text164 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text164"), Report.Components.StiText)
                                            Dim Text165 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text165"), Report.Components.StiText)
                                            Dim Text166 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text166"), Report.Components.StiText)
                                            Dim text163 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text163"), Report.Components.StiText)
                                            Dim text72 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text72"), Report.Components.StiText)
                                            text72.Top = "1,33"

                                            Dim wtiponotifica As String
                                            ' A null tipo_notificacao cell stops the print here
                                            ' with an exception, after AtualizaNotificacaoBoleto
                                            ' has already run.
                                            wtiponotifica = CType(frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("tipo_notificacao").Value, String)


                                            If wtiponotifica = "por cadastro" Then
                                                FooterCadastro.enabled = True
                                                HeaderCadastro.enabled = True

                                                Text164.enabled = False
                                                Text165.Enabled = False
                                                Text166.Enabled = False
                                                text163.Enabled = False
                                                Group_Cadastro.Height = "0,61"
                                                Linha1.Top = "0,55"
                                            Else
                                                FooterCadastro.enabled = False
                                                HeaderCadastro.enabled = False

                                                Text164.enabled = True
                                                Text165.Enabled = True
                                                Text166.Enabled = True
                                                text163.Enabled = True
                                                Group_Cadastro.Height = "1,36"
                                                Linha1.Top = "1,37"

                                            End If
                                            ' Example: ChProtocolo checked alone enables the
                                            ' protocol section, and the closing lines then enable
                                            ' the bank section as well.
                                            If frmconsultanotificacao.ChGuiaPagamento.Checked = True Then
                                                GroupFooterBank.enabled = True
                                                HeaderBank.enabled = True
                                                GroupFooterBandProtocolo.enabled = False
                                                HeaderBandProtocolo.enabled = False
                                                GroupFooterMail.enabled = False
                                                HeaderMail.enabled = False
                                                GroupFooterBand2.Enabled = False
                                                textoHeader.Enabled = False
                                            Else

                                                GroupFooterBank.enabled = False
                                                HeaderBank.enabled = False
                                                If frmconsultanotificacao.ChCorreios.Checked = True Then
                                                    GroupFooterBandProtocolo.enabled = False
                                                    HeaderBandProtocolo.enabled = False
                                                    GroupFooterMail.enabled = True
                                                    HeaderMail.enabled = True
                                                    GroupFooterBand2.Enabled = False
                                                    textoHeader.Enabled = False
                                                ElseIf frmconsultanotificacao.ChProtocolo.Checked = True Then
                                                    GroupFooterBandProtocolo.enabled = True
                                                    HeaderBandProtocolo.enabled = True
                                                    GroupFooterMail.enabled = False
                                                    HeaderMail.enabled = False
                                                    GroupFooterBand2.Enabled = False
                                                    textoHeader.Enabled = False
                                                Else
                                                    GroupFooterBandProtocolo.enabled = False
                                                    HeaderBandProtocolo.enabled = False
                                                    GroupFooterMail.enabled = False
                                                    HeaderMail.enabled = False
                                                    GroupFooterBand2.Enabled = True
                                                    textoHeader.Enabled = True
                                                End If

                                            End If
                                            ' These lines leave the bank group enabled whatever
                                            ' delivery option is checked.
                                            GroupFooterBank.enabled = True
                                            HeaderBank.enabled = True

                                            ' Example: user code 3 with user name "balcao" shows
                                            ' "3-balcao" in the notice.
                                            StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                            ' wid picks the notice from the current grid row. A
                                            ' grid without an ID column makes Cells.Item throw
                                            ' here.
                                            StiECriados("wid") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("ID").Value
                                            StiECriados("wexercicio") = CadSis.WkExercicio
                                            ' The 033 notice uses the logged-in user code, unlike
                                            ' the cx and 237 notices.
                                            StiECriados("id_usuario") = WkCodUsuario
                                            StiECriados("widuser") = WkCodUsuario
                                        Else

                                            ' This is the default boleto for both 033 keys.
                                            StiECriados.Load(wk_caminho_rel + "\boleto_santander_semregistro.mrt")

                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                            StiECriados("id_usuario") = WkCodUsuario
                                        End If

                                    End If
                                End If
                            End If
                        End If
                        StiECriados.Compile()
                        StiECriados.Show()
                    End If

                    ' Here the notice is tested before escrituracao, as in the bb block, while the
                    ' cx, 033, 237 and 748 blocks test escrituracao first. The types are distinct,
                    ' so the order does not change which file is loaded.
                    If wctabco = "Arrecadacao" Then

                        Dim StiECriados = New Report.StiReport()
                        ' The DAM template for this key also receives wexercicio, which the bank
                        ' DAM templates do not.
                        If TxtTipo.Text = "DAM" Then
                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_semregistro_dam.mrt")
                            StiECriados.Dictionary.Databases.Clear()
                            ' The Arrecadacao DAM also binds the spaced database name.
                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))

                            StiECriados("id_dam") = TxtSeqSistema.Text
                            StiECriados("id_dam1") = TxtSeqSistema.Text
                            ' wexercicio comes from the unqualified WkExercicio.
                            StiECriados("wexercicio") = WkExercicio
                        Else
                            If TxtTipo.Text = "ITBI" Then

                                StiECriados.Load(wk_caminho_rel + "\guia_itbi_arrecadacao_semregistro.mrt")
                                StiECriados.Dictionary.Databases.Clear()
                                StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                StiECriados("id_usuario") = WkCodUsuario
                                StiECriados("guia") = TxtSeqSistema.Text
                            Else
                                If TxtTipo.Text = "diversos" Then

                                    StiECriados.Load(wk_caminho_rel + "\arrecadacao_semregistro_diver.mrt")
                                    StiECriados.Dictionary.Databases.Clear()
                                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                    StiECriados("id_usuario") = WkCodUsuario
                                    StiECriados("exercicio") = WkExercicio
                                    StiECriados("guia") = TxtSeqSistema.Text
                                Else

                                    'VERIFICA BOLETO DE NOTIFICAÇÃO
                                    '01/11/2019 novo layout
                                    If TxtTipo.Text = "NOTIFICACAO" Then
                                        ' CDbl throws for empty or non-numeric text before the
                                        ' template is loaded.
                                        objEmissao_Boleto.AtualizaNotificacaoBoleto(CDbl(TxtSeqSistema.Text), CmbArrecadacao.SelectedValue)
                                        If TxtCdSubDivida.Text = "S" Then
                                            ' This key has its own ARR notice templates. They must
                                            ' contain the same component names as the bank notice
                                            ' templates, because the same lookups follow. No cache
                                            ' setting is made for the notice under this key.
                                            StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastroARR.mrt")
                                        Else
                                            StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro_resumidoARR.mrt")
                                        End If

                                        StiECriados.Dictionary.Databases.Clear()
                                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                        ' The ARR templates are searched for the same band and
                                        ' text names as the bank notices, but not for the
                                        ' signature components.
                                        Dim GroupFooterBand2 As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("textoFooter"), Report.Components.StiGroupFooterBand)
                                        Dim textoHeader As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("textoHeader"), Report.Components.StiGroupHeaderBand)

                                        Dim GroupFooterBandProtocolo As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupProtocol"), Report.Components.StiGroupFooterBand)
                                        Dim HeaderBandProtocolo As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerProtocol"), Report.Components.StiGroupHeaderBand)
                                        Dim GroupFooterMail As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupMail"), Report.Components.StiGroupFooterBand)
                                        Dim HeaderMail As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerMail"), Report.Components.StiGroupHeaderBand)

                                        Dim GroupFooterBank As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupBank"), Report.Components.StiGroupFooterBand)
                                        Dim HeaderBank As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerBank"), Report.Components.StiGroupHeaderBand)


                                        Dim FooterCadastro As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("footerCadastro"), Report.Components.StiGroupFooterBand)
                                        Dim HeaderCadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerCadastro"), Report.Components.StiGroupHeaderBand)
                                        Dim Group_Cadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("GroupHeaderBand1"), Report.Components.StiGroupHeaderBand)
                                        Dim Linha1 As Report.Components.StiHorizontalLinePrimitive = CType(StiECriados.GetComponentByName("HorizontalLinePrimitive10"), Report.Components.StiHorizontalLinePrimitive)
                                        Dim Text164 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text164"), Report.Components.StiText)
                                        Dim Text165 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text165"), Report.Components.StiText)
                                        Dim Text166 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text166"), Report.Components.StiText)
                                        Dim text163 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text163"), Report.Components.StiText)
                                        Dim text72 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text72"), Report.Components.StiText)
                                        text72.Top = "1,33"

                                        Dim wtiponotifica As String
                                        ' Read after the template changes above, so a null cell
                                        ' still stops the print after AtualizaNotificacaoBoleto
                                        ' has run.
                                        wtiponotifica = CType(frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("tipo_notificacao").Value, String)


                                        If wtiponotifica = "por cadastro" Then
                                            FooterCadastro.enabled = True
                                            HeaderCadastro.enabled = True

                                            Text164.enabled = False
                                            Text165.Enabled = False
                                            Text166.Enabled = False
                                            text163.Enabled = False
                                            Group_Cadastro.Height = "0,61"
                                            Linha1.Top = "0,55"
                                        Else
                                            FooterCadastro.enabled = False
                                            HeaderCadastro.enabled = False

                                            Text164.enabled = True
                                            Text165.Enabled = True
                                            Text166.Enabled = True
                                            text163.Enabled = True
                                            Group_Cadastro.Height = "1,36"
                                            Linha1.Top = "1,37"

                                        End If
                                        ' Example: with no delivery option checked, the default
                                        ' text section is enabled, and the closing lines enable
                                        ' the bank section as well.
                                        If frmconsultanotificacao.ChGuiaPagamento.Checked = True Then
                                            GroupFooterBank.enabled = True
                                            HeaderBank.enabled = True
                                            GroupFooterBandProtocolo.enabled = False
                                            HeaderBandProtocolo.enabled = False
                                            GroupFooterMail.enabled = False
                                            HeaderMail.enabled = False
                                            GroupFooterBand2.Enabled = False
                                            textoHeader.Enabled = False
                                        Else

                                            GroupFooterBank.enabled = False
                                            HeaderBank.enabled = False
                                            If frmconsultanotificacao.ChCorreios.Checked = True Then
                                                GroupFooterBandProtocolo.enabled = False
                                                HeaderBandProtocolo.enabled = False
                                                GroupFooterMail.enabled = True
                                                HeaderMail.enabled = True
                                                GroupFooterBand2.Enabled = False
                                                textoHeader.Enabled = False
                                            ElseIf frmconsultanotificacao.ChProtocolo.Checked = True Then
                                                GroupFooterBandProtocolo.enabled = True
                                                HeaderBandProtocolo.enabled = True
                                                GroupFooterMail.enabled = False
                                                HeaderMail.enabled = False
                                                GroupFooterBand2.Enabled = False
                                                textoHeader.Enabled = False
                                            Else
                                                GroupFooterBandProtocolo.enabled = False
                                                HeaderBandProtocolo.enabled = False
                                                GroupFooterMail.enabled = False
                                                HeaderMail.enabled = False
                                                GroupFooterBand2.Enabled = True
                                                textoHeader.Enabled = True
                                            End If

                                        End If
                                        ' These lines leave the bank group enabled whatever
                                        ' delivery option is checked.
                                        GroupFooterBank.enabled = True
                                        HeaderBank.enabled = True

                                        StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                        StiECriados("wid") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("ID").Value
                                        StiECriados("wexercicio") = CadSis.WkExercicio
                                        StiECriados("id_usuario") = WkCodUsuario
                                        ' widuser and id_usuario carry the logged-in code here, as
                                        ' in the bb and 033 notices.
                                        StiECriados("widuser") = WkCodUsuario
                                    Else
                                        ' escrituracao is tested last here, after the notice.
                                        If TxtTipo.Text = "escrituracao" Then

                                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_semregistro_escrituracao.mrt")

                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                            StiECriados("id_usuario") = WkCodUsuario
                                            StiECriados("exercicio") = WkExercicio
                                            StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                        Else
                                            ' With no named type, the default is the parcelamento
                                            ' template, which receives wexercicio as well as the
                                            ' user code.
                                            StiECriados.Load(wk_caminho_rel + "\arrecadacao_semregistro_parcelamento.mrt")
                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                            StiECriados("id_usuario") = WkCodUsuario
                                            ' This default receives wexercicio. The bank keys'
                                            ' defaults receive no year.
                                            StiECriados("wexercicio") = WkExercicio
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        StiECriados.Compile()
                        StiECriados.Show()
                    End If

                    '*** 237 BRADESCO SEM REGISTRO ***
                    If wctabco = "237semregistro" Then
                        ' The 237 key follows the cx structure but sets no carteira variables.
                        Dim StiECriados = New Report.StiReport()
                        If TxtTipo.Text = "DAM" Then

                            StiECriados.Load(wk_caminho_rel + "\boleto_237_semregistro_dam.mrt")
                            StiECriados.Dictionary.Databases.Clear()
                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                            StiECriados("id_dam") = TxtSeqSistema.Text
                            StiECriados("id_dam1") = TxtSeqSistema.Text
                        Else
                            If TxtTipo.Text = "ITBI" Then
                                StiECriados.Load(wk_caminho_rel + "\guia_itbi_boleto_237_semregistro.mrt")

                                StiECriados.Dictionary.Databases.Clear()
                                StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                StiECriados("id_usuario") = WkCodUsuario
                                StiECriados("guia") = TxtSeqSistema.Text
                            Else

                                If TxtTipo.Text = "diversos" Then

                                    StiECriados.Load(wk_caminho_rel + "\boleto_237_semregistro_diver.mrt")
                                    StiECriados.Dictionary.Databases.Clear()
                                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                    StiECriados("id_usuario") = WkCodUsuario
                                    StiECriados("exercicio") = WkExercicio
                                    StiECriados("guia") = TxtSeqSistema.Text
                                Else
                                    If TxtTipo.Text = "escrituracao" Then

                                        StiECriados.Load(wk_caminho_rel + "\boleto_237_semregistro_escrituracao.mrt")

                                        StiECriados.Dictionary.Databases.Clear()
                                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                        StiECriados("id_usuario") = WkCodUsuario
                                        StiECriados("exercicio") = WkExercicio
                                        ' The usuario variable is set after exercicio, as in the
                                        ' cx escrituracao.
                                        StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                    Else
                                        'VERIFICA BOLETO DE NOTIFICAÇÃO
                                        '01/11/2019 novo layout
                                        If TxtTipo.Text = "NOTIFICACAO" Then
                                            ' CDbl throws for empty or non-numeric text before the
                                            ' template is loaded.
                                            objEmissao_Boleto.AtualizaNotificacaoBoleto(CDbl(TxtSeqSistema.Text), CmbArrecadacao.SelectedValue)
                                            If TxtCdSubDivida.Text = "S" Then
                                                StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro.mrt")
                                            Else
                                                StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro_resumido.mrt")
                                            End If

                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                            ' Cache is switched on before the component changes,
                                            ' as in the cx and 033 notices.
                                            StiECriados.ReportCacheMode = Report.StiReportCacheMode.On
                                            StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                            StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                            ' From here the component lookups match the cx notice,
                                            ' signature blocks included.
                                            Dim GroupFooterBand2 As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("textoFooter"), Report.Components.StiGroupFooterBand)
                                            Dim textoHeader As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("textoHeader"), Report.Components.StiGroupHeaderBand)

                                            Dim GroupFooterBandProtocolo As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupProtocol"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderBandProtocolo As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerProtocol"), Report.Components.StiGroupHeaderBand)
                                            Dim GroupFooterMail As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupMail"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderMail As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerMail"), Report.Components.StiGroupHeaderBand)

                                            Dim GroupFooterBank As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupBank"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderBank As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerBank"), Report.Components.StiGroupHeaderBand)


                                            Dim FooterCadastro As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("footerCadastro"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderCadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerCadastro"), Report.Components.StiGroupHeaderBand)
                                            Dim Group_Cadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("GroupHeaderBand1"), Report.Components.StiGroupHeaderBand)
                                            Dim Linha1 As Report.Components.StiHorizontalLinePrimitive = CType(StiECriados.GetComponentByName("HorizontalLinePrimitive10"), Report.Components.StiHorizontalLinePrimitive)
                                            Dim Text164 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text164"), Report.Components.StiText)
                                            Dim Text165 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text165"), Report.Components.StiText)
                                            Dim Text166 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text166"), Report.Components.StiText)
                                            Dim text163 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text163"), Report.Components.StiText)
                                            Dim text72 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text72"), Report.Components.StiText)
                                            ' Only the 237 and cx notices look up the signature
                                            ' images and texts.
                                            Dim Image4 As Report.Components.StiImage = CType(StiECriados.GetComponentByName("Image4"), Report.Components.StiImage)
                                            Dim Image5 As Report.Components.StiImage = CType(StiECriados.GetComponentByName("Image5"), Report.Components.StiImage)
                                            Dim Image6 As Report.Components.StiImage = CType(StiECriados.GetComponentByName("Image6"), Report.Components.StiImage)

                                            Dim Text61 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text61"), Report.Components.StiText)
                                            Dim Text214 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text214"), Report.Components.StiText)
                                            Dim Text177 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text177"), Report.Components.StiText)
                                            Dim Text213 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text213"), Report.Components.StiText)
                                            Dim Text189 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text189"), Report.Components.StiText)
                                            Dim Text202 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text202"), Report.Components.StiText)

                                            ' Example: RaAssJuridico checked and RaAssUsuario
                                            ' unchecked shows only the juridical texts, and all
                                            ' three images stay off.
                                            If Not frmconsultanotificacao.RaAssJuridico.Checked Then
                                                Text61.Enabled = False
                                                Text214.Enabled = False
                                                Text177.Enabled = False
                                                Text213.Enabled = False
                                                Text189.Enabled = False
                                                Text202.Enabled = False
                                                Image4.Enabled = False
                                                Image5.Enabled = False
                                                Image6.Enabled = False
                                                Image4.Image = Nothing
                                                Image5.Image = Nothing
                                                Image6.Image = Nothing
                                            Else
                                                Text61.Enabled = True
                                                Text214.Enabled = True
                                                Text177.Enabled = True
                                                Text213.Enabled = True
                                                Text189.Enabled = True
                                                Text202.Enabled = True
                                                Image4.Enabled = False
                                                Image5.Enabled = False
                                                Image6.Enabled = False
                                                Image4.Image = Nothing
                                                Image5.Image = Nothing
                                                Image6.Image = Nothing

                                            End If

                                            Dim Text203 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text203"), Report.Components.StiText)
                                            Dim Text204 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text204"), Report.Components.StiText)
                                            Dim Text205 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text205"), Report.Components.StiText)
                                            Dim Text206 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text206"), Report.Components.StiText)
                                            Dim Text207 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text207"), Report.Components.StiText)
                                            Dim Text208 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text208"), Report.Components.StiText)

                                            ' Example: RaAssUsuario and ChAssinatura checked with
                                            ' RaAssJuridico unchecked shows the user texts and
                                            ' Image4 to Image6 but hides the juridical texts.
                                            If Not frmconsultanotificacao.RaAssUsuario.Checked Then
                                                Text203.Enabled = False
                                                Text204.Enabled = False
                                                Text205.Enabled = False
                                                Text206.Enabled = False
                                                Text207.Enabled = False
                                                Text208.Enabled = False
                                                Image4.Enabled = False
                                                Image5.Enabled = False
                                                Image6.Enabled = False
                                                Image4.Image = Nothing
                                                Image5.Image = Nothing
                                                Image6.Image = Nothing
                                            Else
                                                Text203.Enabled = True
                                                Text204.Enabled = True
                                                Text205.Enabled = True
                                                Text206.Enabled = True
                                                Text207.Enabled = True
                                                Text208.Enabled = True
                                                If frmconsultanotificacao.ChAssinatura.Checked Then
                                                    Image4.Enabled = True
                                                    Image5.Enabled = True
                                                    Image6.Enabled = True
                                                Else
                                                    Image4.Enabled = False
                                                    Image5.Enabled = False
                                                    Image6.Enabled = False
                                                    Image4.Image = Nothing
                                                    Image5.Image = Nothing
                                                    Image6.Image = Nothing
                                                End If
                                            End If

                                            text72.Top = "1,33"

                                            Dim wtiponotifica As String
                                            wtiponotifica = CType(frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("tipo_notificacao").Value, String)


                                            If wtiponotifica = "por cadastro" Then
                                                FooterCadastro.enabled = True
                                                HeaderCadastro.enabled = True

                                                Text164.enabled = False
                                                Text165.Enabled = False
                                                Text166.Enabled = False
                                                text163.Enabled = False
                                                Group_Cadastro.Height = "0,61"
                                                Linha1.Top = "0,55"
                                            Else
                                                FooterCadastro.enabled = False
                                                HeaderCadastro.enabled = False

                                                Text164.enabled = True
                                                Text165.Enabled = True
                                                Text166.Enabled = True
                                                text163.Enabled = True
                                                Group_Cadastro.Height = "1,36"
                                                Linha1.Top = "1,37"

                                            End If
                                            ' Example: ChGuiaPagamento checked alone enables only
                                            ' the bank section among the four delivery sections.
                                            If frmconsultanotificacao.ChGuiaPagamento.Checked = True Then
                                                GroupFooterBank.enabled = True
                                                HeaderBank.enabled = True
                                                GroupFooterBandProtocolo.enabled = False
                                                HeaderBandProtocolo.enabled = False
                                                GroupFooterMail.enabled = False
                                                HeaderMail.enabled = False
                                                GroupFooterBand2.Enabled = False
                                                textoHeader.Enabled = False
                                            Else

                                                GroupFooterBank.enabled = False
                                                HeaderBank.enabled = False
                                                If frmconsultanotificacao.ChCorreios.Checked = True Then
                                                    GroupFooterBandProtocolo.enabled = False
                                                    HeaderBandProtocolo.enabled = False
                                                    GroupFooterMail.enabled = True
                                                    HeaderMail.enabled = True
                                                    GroupFooterBand2.Enabled = False
                                                    textoHeader.Enabled = False
                                                ElseIf frmconsultanotificacao.ChProtocolo.Checked = True Then
                                                    GroupFooterBandProtocolo.enabled = True
                                                    HeaderBandProtocolo.enabled = True
                                                    GroupFooterMail.enabled = False
                                                    HeaderMail.enabled = False
                                                    GroupFooterBand2.Enabled = False
                                                    textoHeader.Enabled = False
                                                Else
                                                    GroupFooterBandProtocolo.enabled = False
                                                    HeaderBandProtocolo.enabled = False
                                                    GroupFooterMail.enabled = False
                                                    HeaderMail.enabled = False
                                                    GroupFooterBand2.Enabled = True
                                                    textoHeader.Enabled = True
                                                End If

                                            End If
                                            ' These lines leave the bank group enabled whatever
                                            ' delivery option is checked.
                                            GroupFooterBank.enabled = True
                                            HeaderBank.enabled = True

                                            StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                            StiECriados("wid") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("ID").Value
                                            StiECriados("wexercicio") = CadSis.WkExercicio
                                            ' As in the cx notice, the grid's usuario column feeds
                                            ' both id_usuario and widuser.
                                            StiECriados("id_usuario") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("usuario").Value
                                            StiECriados("widuser") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("usuario").Value
                                        Else

                                            ' This is the default boleto for 237semregistro.
                                            StiECriados.Load(wk_caminho_rel + "\boleto_237_semregistro.mrt")
                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                            StiECriados("id_usuario") = WkCodUsuario
                                        End If

                                    End If
                                End If
                            End If
                        End If
                        StiECriados.Compile()
                        StiECriados.Show()
                    End If

                    ' Among the remaining document types only "748comregistro" is handled.
                    ' "748semregistro" gets the error message at the end instead.
                    If wctabco = "748comregistro" Then
                        ' 748comregistro covers DAM, ITBI, diversos, escrituracao, the notice and
                        ' a default, each with its own file except escrituracao.
                        Dim StiECriados = New Report.StiReport()
                        If TxtTipo.Text = "DAM" Then

                            StiECriados.Load(wk_caminho_rel + "\boleto_748_comregistro_dam.mrt")
                            StiECriados.Dictionary.Databases.Clear()
                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte de dados", "fonte de dados", rel_caminho, False))
                            StiECriados("id_dam") = TxtSeqSistema.Text
                            StiECriados("id_dam1") = TxtSeqSistema.Text
                        Else
                            If TxtTipo.Text = "ITBI" Then
                                StiECriados.Load(wk_caminho_rel + "\guia_itbi_boleto_748_comregistro.mrt")
                                StiECriados.Dictionary.Databases.Clear()
                                StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                StiECriados("id_usuario") = WkCodUsuario
                                StiECriados("guia") = TxtSeqSistema.Text
                            Else
                                If TxtTipo.Text = "diversos" Then

                                    ' The 748 diversos file is named rec_diversas, where the other
                                    ' keys' diversos files end in diver.
                                    StiECriados.Load(wk_caminho_rel + "\boleto_748_comregistro_rec_diversas.mrt")
                                    StiECriados.Dictionary.Databases.Clear()
                                    StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                    StiECriados("id_usuario") = WkCodUsuario
                                    StiECriados("exercicio") = WkExercicio
                                    StiECriados("guia") = TxtSeqSistema.Text
                                Else
                                    If TxtTipo.Text = "escrituracao" Then

                                        ' The escrituracao document for this key loads the same
                                        ' template as the 033 keys.
                                        StiECriados.Load(wk_caminho_rel + "\boleto_santander_semregistro_escrituracao.mrt")

                                        StiECriados.Dictionary.Databases.Clear()
                                        StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                        StiECriados("id_usuario") = WkCodUsuario
                                        StiECriados("exercicio") = WkExercicio
                                        StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                    Else
                                        'VERIFICA BOLETO DE NOTIFICAÇÃO
                                        '01/11/2019 novo layout
                                        If TxtTipo.Text = "NOTIFICACAO" Then
                                            ' CDbl throws for empty or non-numeric text before the
                                            ' template is loaded.
                                            objEmissao_Boleto.AtualizaNotificacaoBoleto(CDbl(TxtSeqSistema.Text), CmbArrecadacao.SelectedValue)
                                            If TxtCdSubDivida.Text = "S" Then
                                                StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro.mrt")
                                            Else
                                                StiECriados.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro_resumido.mrt")
                                            End If

                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                                            StiECriados.ReportCacheMode = Report.StiReportCacheMode.On
                                            StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                                            StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                                            ' No signature components are looked up here, so the
                                            ' 748 notice behaves like the 033 one.
                                            Dim GroupFooterBand2 As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("textoFooter"), Report.Components.StiGroupFooterBand)
                                            Dim textoHeader As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("textoHeader"), Report.Components.StiGroupHeaderBand)

                                            Dim GroupFooterBandProtocolo As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupProtocol"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderBandProtocolo As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerProtocol"), Report.Components.StiGroupHeaderBand)
                                            Dim GroupFooterMail As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupMail"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderMail As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerMail"), Report.Components.StiGroupHeaderBand)

                                            Dim GroupFooterBank As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("groupBank"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderBank As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerBank"), Report.Components.StiGroupHeaderBand)


                                            Dim FooterCadastro As Report.Components.StiGroupFooterBand = CType(StiECriados.GetComponentByName("footerCadastro"), Report.Components.StiGroupFooterBand)
                                            Dim HeaderCadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("headerCadastro"), Report.Components.StiGroupHeaderBand)
                                            Dim Group_Cadastro As Report.Components.StiGroupHeaderBand = CType(StiECriados.GetComponentByName("GroupHeaderBand1"), Report.Components.StiGroupHeaderBand)
                                            Dim Linha1 As Report.Components.StiHorizontalLinePrimitive = CType(StiECriados.GetComponentByName("HorizontalLinePrimitive10"), Report.Components.StiHorizontalLinePrimitive)
                                            Dim Text164 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text164"), Report.Components.StiText)
                                            Dim Text165 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text165"), Report.Components.StiText)
                                            Dim Text166 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text166"), Report.Components.StiText)
                                            Dim text163 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text163"), Report.Components.StiText)
                                            Dim text72 As Report.Components.StiText = CType(StiECriados.GetComponentByName("Text72"), Report.Components.StiText)
                                            text72.Top = "1,33"

                                            Dim wtiponotifica As String
                                            wtiponotifica = CType(frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("tipo_notificacao").Value, String)


                                            If wtiponotifica = "por cadastro" Then
                                                FooterCadastro.enabled = True
                                                HeaderCadastro.enabled = True

                                                Text164.enabled = False
                                                Text165.Enabled = False
                                                Text166.Enabled = False
                                                text163.Enabled = False
                                                Group_Cadastro.Height = "0,61"
                                                Linha1.Top = "0,55"
                                            Else
                                                FooterCadastro.enabled = False
                                                HeaderCadastro.enabled = False

                                                Text164.enabled = True
                                                Text165.Enabled = True
                                                Text166.Enabled = True
                                                text163.Enabled = True
                                                Group_Cadastro.Height = "1,36"
                                                Linha1.Top = "1,37"

                                            End If
                                            If frmconsultanotificacao.ChGuiaPagamento.Checked = True Then
                                                GroupFooterBank.enabled = True
                                                HeaderBank.enabled = True
                                                GroupFooterBandProtocolo.enabled = False
                                                HeaderBandProtocolo.enabled = False
                                                GroupFooterMail.enabled = False
                                                HeaderMail.enabled = False
                                                GroupFooterBand2.Enabled = False
                                                textoHeader.Enabled = False
                                            Else

                                                GroupFooterBank.enabled = False
                                                HeaderBank.enabled = False
                                                If frmconsultanotificacao.ChCorreios.Checked = True Then
                                                    GroupFooterBandProtocolo.enabled = False
                                                    HeaderBandProtocolo.enabled = False
                                                    GroupFooterMail.enabled = True
                                                    HeaderMail.enabled = True
                                                    GroupFooterBand2.Enabled = False
                                                    textoHeader.Enabled = False
                                                ElseIf frmconsultanotificacao.ChProtocolo.Checked = True Then
                                                    GroupFooterBandProtocolo.enabled = True
                                                    HeaderBandProtocolo.enabled = True
                                                    GroupFooterMail.enabled = False
                                                    HeaderMail.enabled = False
                                                    GroupFooterBand2.Enabled = False
                                                    textoHeader.Enabled = False
                                                Else
                                                    GroupFooterBandProtocolo.enabled = False
                                                    HeaderBandProtocolo.enabled = False
                                                    GroupFooterMail.enabled = False
                                                    HeaderMail.enabled = False
                                                    GroupFooterBand2.Enabled = True
                                                    textoHeader.Enabled = True
                                                End If

                                            End If
                                            ' These lines leave the bank group enabled whatever
                                            ' delivery option is checked.
                                            GroupFooterBank.enabled = True
                                            HeaderBank.enabled = True

                                            StiECriados.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                                            StiECriados("wid") = frmconsultanotificacao.DtGrid.CurrentRow.Cells.Item("ID").Value
                                            StiECriados("wexercicio") = CadSis.WkExercicio
                                            ' The logged-in user code goes to both user
                                            ' parameters.
                                            StiECriados("id_usuario") = WkCodUsuario
                                            StiECriados("widuser") = WkCodUsuario
                                        Else

                                            ' This is the default boleto for 748comregistro.
                                            StiECriados.Load(wk_caminho_rel + "\boleto_748_comregistro.mrt")
                                            StiECriados.Dictionary.Databases.Clear()
                                            StiECriados.Dictionary.Databases.Add(New Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                                            StiECriados("id_usuario") = WkCodUsuario

                                        End If

                                    End If

                                End If
                            End If
                        End If
                        StiECriados.Compile()
                        StiECriados.Show()
                    End If

                    '*** NAO ACHOU O ARQUIVO IMPRESSAO CORRETO ****
                    If wctabco <> "bbsemregistro" And wctabco <> "cxsemregistro" And wctabco <> "cxcomregistro" _
                    And wctabco <> "033semregistro" And wctabco <> "033comregistro" And wctabco <> "Arrecadacao" _
                    And wctabco <> "237semregistro" And wctabco <> "748comregistro" Then

                        ' Example: an empty key, or "748semregistro" with TxtTipo "DAM", reaches
                        ' this message. The eight keys listed never do, whatever TxtTipo holds.
                        MsgBox("Erro na geração do relatório, entre em contato com suporte técnico!")

                    End If

                End If
            End If
        End If


        '*** FIM DOS BOLETOS ***

    End Sub
End Class
