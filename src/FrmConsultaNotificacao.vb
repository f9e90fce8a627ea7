' Lets the user look up generated debt notifications by generation-date range, open their
' installment detail, reverse them, and print them through Stimulsoft report templates. The two
' date boxes fill in today's date when entered empty, insert the slashes while digits are typed,
' and are checked as dates when left. The search fills DtGrid through the shared
' dbConsultaNotificacao object. Detail, reversal and every print act on the selected or current
' row of that grid, so a search has to run first. Each report replaces its template's database
' with a SQL connection named fonte_dados built from rel_caminho, and puts the user code and name
' into the usuario variable.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary

Public Class FrmConsultaNotificacao

    ''' <summary>
    ''' Data-access object shared by every handler here: Limpar on load, Consulta for the search,
    ''' DetalhamentoParcelamento for the detail grid and estorno for reversal.
    ''' </summary>
    Protected objConsultaNotificacao As New dbConsultaNotificacao
    ''' <summary>
    ''' Set by Carregar and estornar to the grid row index of the selected notification, not to its
    ''' database ID.
    ''' </summary>
    Protected ID As Integer
    ''' <summary>
    ''' An empty box gets today's date. Assigning a Date to Text goes through VB's date-to-string
    ''' conversion, which drops a midnight time part, so only the date appears. A filled box has its
    ''' whole text selected so that typing replaces it.
    ''' </summary>
    Private Sub TxtDataIni_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.GotFocus
        If (TxtDataIni.Text = "") Then
            TxtDataIni.Text = Now.Date
        Else
            TxtDataIni.SelectionStart = 0
            TxtDataIni.SelectionLength = Len(TxtDataIni.Text)
        End If
    End Sub

    ''' <summary>
    ''' Only characters that ValidaTextBox.SoNumeros lets through are accepted. A result of 0 is
    ''' treated as rejected, and Handled = True then stops the character from reaching the box.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' When the text is 2 or 5 characters long and the key is neither backspace (8) nor
        ' rejected, a slash is appended before the typed digit is inserted. For example, "15" plus
        ' a third digit 0 gives "15/0", and "15/03" plus 2 gives "15/03/2", which builds
        ' dd/MM/yyyy. Backspace is excluded so that deleting back over a slash does not add it
        ' again.
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataIni.Text = TxtDataIni.Text + "/"
            ' The caret goes to the end of the text; a value past the end is clamped, so the next
            ' digit lands after the new slash.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Text that does not parse as a date under the current culture is cleared and focus returns to
    ''' the box. Because the box is then empty, the GotFocus handler above refills it with today's
    ''' date.
    ''' </summary>
    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        If TxtDataIni.Text <> "" Then
            If Not IsDate(TxtDataIni.Text) Then
                MsgBox("Data Inválida!")
                TxtDataIni.Text = ""
                TxtDataIni.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as the start-date box: an empty box gets today's date, and a filled one has
    ''' its text selected for overwrite.
    ''' </summary>
    Private Sub TxtDataFin_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.GotFocus
        If (TxtDataFin.Text = "") Then
            TxtDataFin.Text = Now.Date
        Else
            TxtDataFin.SelectionStart = 0
            TxtDataFin.SelectionLength = Len(TxtDataFin.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same digit filter and automatic slash insertion as the start-date box, producing dd/MM/yyyy.
    ''' </summary>
    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 And KeyAscii <> 0 Then
            TxtDataFin.Text = TxtDataFin.Text + "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same date check as the start-date box; an invalid value is cleared and refocused, which
    ''' refills it with today.
    ''' </summary>
    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        If TxtDataFin.Text <> "" Then
            If Not IsDate(TxtDataFin.Text) Then
                MsgBox("Data Inválida!")
                TxtDataFin.Text = ""
                TxtDataFin.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The date range is all or nothing. If exactly one box is filled, the search is refused. If
    ''' both are empty, Consulta receives two empty strings.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If (TxtDataIni.Text <> "") Or (TxtDataFin.Text <> "") Then
            If (TxtDataIni.Text = "") Or (TxtDataFin.Text = "") Then
                MsgBox("Intervalo de Datas Obrigatório!")
                Exit Sub
            End If
        End If
        objConsultaNotificacao.Consulta(DtGrid, TxtDataIni.Text, TxtDataFin.Text)
    End Sub

    ''' <summary>
    ''' Opens the detail panel only when the grid has rows. The panel is placed at a fixed position
    ''' over the form, and the caption is cleared before Carregar fills it.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If DtGrid.Rows.Count > 0 Then
            GrDetalhamento.Top = 2
            GrDetalhamento.Left = 7
            GrDetalhamento.Visible = True
            lbldescricao.Text = ""
            Call Carregar()
        End If
    End Sub

    ''' <summary>
    ''' Loads the installment detail of the first selected row into DtGrid1 and writes a caption
    ''' from that row. The code assumes column 0 holds the notification ID and column 1 the
    ''' generation date.
    ''' </summary>
    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected; in that case nothing is loaded and
            ' the caption stays empty.
            Dim idx As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If idx > -1 Then
                ID = idx
                objConsultaNotificacao.DetalhamentoParcelamento(DtGrid1, DtGrid.Rows(idx).Cells(0).Value)
                lbldescricao.Text = "ID: " & DtGrid.Rows(idx).Cells(0).Value & " Data Geração: " & DtGrid.Rows(idx).Cells(1).Value
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Hides the detail panel and drops DtGrid1's columns, so the next Carregar starts from an
    ''' empty detail grid.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GrDetalhamento.Visible = False
        DtGrid1.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Main print. Without a payment slip, it loads a notification template, switches its named
    ''' components on or off from the checkboxes, and shows it for the current row. With a payment
    ''' slip, it prefills the boleto emission form with the notification ID instead.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Try
            If DtGrid.Rows.Count > 0 Then

                If Not (ChGuiaPagamento.Checked) Then
                    Dim report As New StiReport

                    ' Template choice: with tax detail checked, the same detailed template is used
                    ' whatever ChLogradouro says. Without it, ChLogradouro chooses the
                    ' summary-by-street template over the plain summary one.
                    If ChLogradouro.Checked Then
                        If ChDetTributo.Checked Then
                            report.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro.mrt")
                        Else
                            report.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro_resumido_logr.mrt")
                        End If

                    Else
                        If ChDetTributo.Checked Then
                            report.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro.mrt")
                        Else
                            report.Load(wk_caminho_rel + "\rel_notificacao_debito_cadastro_resumido.mrt")
                        End If
                    End If

                    report.ReportCacheMode = StiReportCacheMode.On
                    Stimulsoft.Report.StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                    Stimulsoft.Report.StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                    ' Removes whatever connection the template was saved with and adds one named
                    ' fonte_dados on rel_caminho. The template's data sources must refer to that
                    ' name to get data.
                    report.Dictionary.Databases.Clear()
                    report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                    report.ReportCacheMode = StiReportCacheMode.On
                    Stimulsoft.Report.StiOptions.Engine.ReportCache.AmountOfProcessedPagesForStartGCCollect = 2
                    Stimulsoft.Report.StiOptions.Engine.ReportCache.AmountOfQuickAccessPages = 5

                    ' The band and texts below are looked up by name in whichever template was
                    ' loaded. DirectCast of a missing component gives Nothing, so setting Enabled
                    ' on it raises NullReferenceException, which ends in the catch at the bottom.
                    ' All three templates are expected to contain these names.
                    Dim dbtemp = DirectCast(report.GetComponentByName("DataBand1"), StiDataBand)

                    Dim Text37 As StiText = DirectCast(report.GetComponentByName("Text37"), StiText)
                    Dim Text38 As StiText = DirectCast(report.GetComponentByName("Text38"), StiText)
                    Dim Text39 As StiText = DirectCast(report.GetComponentByName("Text39"), StiText)
                    Dim Text40 As StiText = DirectCast(report.GetComponentByName("Text40"), StiText)
                    Dim Text41 As StiText = DirectCast(report.GetComponentByName("Text41"), StiText)
                    Dim Text42 As StiText = DirectCast(report.GetComponentByName("Text42"), StiText)
                    Dim Text43 As StiText = DirectCast(report.GetComponentByName("Text43"), StiText)
                    Dim Text44 As StiText = DirectCast(report.GetComponentByName("Text44"), StiText)
                    Dim Text45 As StiText = DirectCast(report.GetComponentByName("Text45"), StiText)
                    Dim Text46 As StiText = DirectCast(report.GetComponentByName("Text46"), StiText)
                    Dim Text47 As StiText = DirectCast(report.GetComponentByName("Text47"), StiText)
                    Dim Text59 As StiText = DirectCast(report.GetComponentByName("Text59"), StiText)
                    Dim Text54 As StiText = DirectCast(report.GetComponentByName("Text54"), StiText)
                    Dim Text55 As StiText = DirectCast(report.GetComponentByName("Text55"), StiText)
                    Dim Text56 As StiText = DirectCast(report.GetComponentByName("Text56"), StiText)
                    Dim Text57 As StiText = DirectCast(report.GetComponentByName("Text57"), StiText)
                    Dim Text58 As StiText = DirectCast(report.GetComponentByName("Text58"), StiText)
                    Dim Text80 As StiText = DirectCast(report.GetComponentByName("Text80"), StiText)
                    Dim Text75 As StiText = DirectCast(report.GetComponentByName("Text75"), StiText)
                    Dim Text76 As StiText = DirectCast(report.GetComponentByName("Text76"), StiText)
                    Dim Text77 As StiText = DirectCast(report.GetComponentByName("Text77"), StiText)
                    Dim Text78 As StiText = DirectCast(report.GetComponentByName("Text78"), StiText)
                    Dim Text79 As StiText = DirectCast(report.GetComponentByName("Text79"), StiText)
                    Dim Text81 As StiText = DirectCast(report.GetComponentByName("Text81"), StiText)
                    Dim Text82 As StiText = DirectCast(report.GetComponentByName("Text82"), StiText)

                    ' With ChDebitos checked, DataBand1 and the texts listed above are disabled.
                    If ChDebitos.Checked Then
                        dbtemp.Enabled = False
                        Text37.Enabled = False
                        Text38.Enabled = False
                        Text39.Enabled = False
                        Text40.Enabled = False
                        Text41.Enabled = False
                        Text42.Enabled = False
                        Text43.Enabled = False
                        Text44.Enabled = False
                        Text45.Enabled = False
                        Text46.Enabled = False
                        Text47.Enabled = False
                        Text59.Enabled = False
                        Text54.Enabled = False
                        Text55.Enabled = False
                        Text56.Enabled = False
                        Text57.Enabled = False
                        Text58.Enabled = False
                        Text80.Enabled = False
                        Text75.Enabled = False
                        Text76.Enabled = False
                        Text77.Enabled = False
                        Text78.Enabled = False
                        Text79.Enabled = False
                        Text81.Enabled = False
                        Text82.Enabled = False

                    End If

                    Dim textoFooter As StiGroupFooterBand = DirectCast(report.GetComponentByName("textoFooter"), StiGroupFooterBand)
                    Dim textoHeader As StiGroupHeaderBand = DirectCast(report.GetComponentByName("textoHeader"), StiGroupHeaderBand)

                    Dim groupProtocol As StiGroupFooterBand = DirectCast(report.GetComponentByName("groupProtocol"), StiGroupFooterBand)
                    Dim headerProtocol As StiGroupHeaderBand = DirectCast(report.GetComponentByName("headerProtocol"), StiGroupHeaderBand)

                    Dim groupMail As StiGroupFooterBand = DirectCast(report.GetComponentByName("groupMail"), StiGroupFooterBand)
                    Dim headerMail As StiGroupHeaderBand = DirectCast(report.GetComponentByName("headerMail"), StiGroupHeaderBand)

                    Dim groupBank As StiGroupFooterBand = DirectCast(report.GetComponentByName("groupBank"), StiGroupFooterBand)
                    Dim headerBank As StiGroupHeaderBand = DirectCast(report.GetComponentByName("headerBank"), StiGroupHeaderBand)

                    Dim footerCadastro As StiGroupFooterBand = DirectCast(report.GetComponentByName("footerCadastro"), StiGroupFooterBand)
                    Dim headerCadastro As StiGroupHeaderBand = DirectCast(report.GetComponentByName("headerCadastro"), StiGroupHeaderBand)

                    Dim GroupHeaderBand1 As StiGroupHeaderBand = DirectCast(report.GetComponentByName("GroupHeaderBand1"), StiGroupHeaderBand)
                    Dim HorizontalLinePrimitive10 As StiHorizontalLinePrimitive = DirectCast(report.GetComponentByName("HorizontalLinePrimitive10"), StiHorizontalLinePrimitive)

                    Dim Text164 As StiText = DirectCast(report.GetComponentByName("Text164"), StiText)
                    Dim Text165 As StiText = DirectCast(report.GetComponentByName("Text165"), StiText)
                    Dim Text166 As StiText = DirectCast(report.GetComponentByName("Text166"), StiText)
                    Dim Text163 As StiText = DirectCast(report.GetComponentByName("Text163"), StiText)

                    Dim Text72 As StiText = DirectCast(report.GetComponentByName("Text72"), StiText)
                    Dim Image4 As StiImage = DirectCast(report.GetComponentByName("Image4"), StiImage)
                    Dim Image5 As StiImage = DirectCast(report.GetComponentByName("Image5"), StiImage)
                    Dim Image6 As StiImage = DirectCast(report.GetComponentByName("Image6"), StiImage)

                    Dim Text61 As StiText = DirectCast(report.GetComponentByName("Text61"), StiText)
                    Dim Text214 As StiText = DirectCast(report.GetComponentByName("Text214"), StiText)
                    Dim Text177 As StiText = DirectCast(report.GetComponentByName("Text177"), StiText)
                    Dim Text213 As StiText = DirectCast(report.GetComponentByName("Text213"), StiText)
                    Dim Text189 As StiText = DirectCast(report.GetComponentByName("Text189"), StiText)
                    Dim Text202 As StiText = DirectCast(report.GetComponentByName("Text202"), StiText)
                    Dim Text203 As StiText = DirectCast(report.GetComponentByName("Text203"), StiText)
                    Dim Text204 As StiText = DirectCast(report.GetComponentByName("Text204"), StiText)
                    Dim Text205 As StiText = DirectCast(report.GetComponentByName("Text205"), StiText)
                    Dim Text206 As StiText = DirectCast(report.GetComponentByName("Text206"), StiText)
                    Dim Text207 As StiText = DirectCast(report.GetComponentByName("Text207"), StiText)
                    Dim Text208 As StiText = DirectCast(report.GetComponentByName("Text208"), StiText)

                    ' The legal-signature texts follow RaAssJuridico. Whichever branch runs,
                    ' Image4 to Image6 are disabled and their images cleared here. Their final
                    ' state is decided by the user-signature block that runs next.
                    If Not (RaAssJuridico.Checked) Then                         'ASSINATURA JURIDICA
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

                    ' The user-signature texts follow RaAssUsuario. Because this block runs after
                    ' the legal one, its settings for Image4 to Image6 are the ones that stay:
                    ' they are enabled only when both RaAssUsuario and ChAssinatura are checked.
                    If Not (RaAssUsuario.Checked) Then                              'ASSINATURA USUARIO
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
                        If ChAssinatura.Checked Then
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

                    ' Top is numeric, so this string goes through VB's implicit conversion under
                    ' the current culture. "1,33" gives 1.33 only where the comma is the decimal
                    ' separator; the same applies to the heights and tops set below.
                    Text72.Top = "1,33"

                    ' The notification type comes from the grid's current row, not the selected
                    ' one. A missing current row raises an exception and ends in the catch.
                    Dim tipo As String = DtGrid.CurrentRow.Cells("tipo_notificacao").Value

                    ' For a "por cadastro" notification, the cadastro group bands are shown,
                    ' Text163 to Text166 are hidden, and GroupHeaderBand1 shrinks to 0,61 with its
                    ' line at 0,55. Any other type hides the cadastro bands, shows those texts,
                    ' and uses a height of 1,36 with the line at 1,37.
                    If tipo = "por cadastro" Then                   'DEBITO CADASTRAL
                        footerCadastro.Enabled = True
                        headerCadastro.Enabled = True
                        Text164.Enabled = False
                        Text165.Enabled = False
                        Text166.Enabled = False
                        Text163.Enabled = False
                        GroupHeaderBand1.Height = "0,61"
                        HorizontalLinePrimitive10.Top = "0,55"


                    Else
                        footerCadastro.Enabled = False
                        headerCadastro.Enabled = False
                        Text164.Enabled = True
                        Text165.Enabled = True
                        Text166.Enabled = True
                        Text163.Enabled = True
                        GroupHeaderBand1.Height = "1,36"
                        HorizontalLinePrimitive10.Top = "1,37"

                    End If

                    If ChGuiaPagamento.Checked Then                              ' GUIA ANEXA
                        groupBank.Enabled = True
                        headerBank.Enabled = True
                        groupProtocol.Enabled = False
                        headerProtocol.Enabled = False
                        groupMail.Enabled = False
                        headerMail.Enabled = False

                        textoFooter.Enabled = False                                         'ASSINATURA TEXTO
                        textoHeader.Enabled = False
                    Else
                        groupBank.Enabled = False
                        headerBank.Enabled = False

                        ' Attachment section: the mail protocol takes precedence when both
                        ' ChCorreios and ChProtocolo are checked. With either one, the signature
                        ' text bands are hidden. With neither, no protocol band prints and the
                        ' signature text bands are shown instead.
                        If ChCorreios.Checked Then                                  ' PROTOCOLO CORREIOS
                            groupProtocol.Enabled = False
                            headerProtocol.Enabled = False
                            groupMail.Enabled = True
                            headerMail.Enabled = True

                            textoFooter.Enabled = False                                         'ASSINATURA TEXTO
                            textoHeader.Enabled = False

                        ElseIf ChProtocolo.Checked Then                             'PROTOCOLO PADRAO
                            groupProtocol.Enabled = True
                            headerProtocol.Enabled = True
                            groupMail.Enabled = False
                            headerMail.Enabled = False

                            textoFooter.Enabled = False                                         'ASSINATURA TEXTO
                            textoHeader.Enabled = False
                        Else                                                        ' NENHUM
                            groupProtocol.Enabled = False
                            headerProtocol.Enabled = False
                            groupMail.Enabled = False
                            headerMail.Enabled = False
                            textoFooter.Enabled = True
                            textoHeader.Enabled = True
                        End If

                    End If

                    ' This runs after the notification-type choice, so unchecking ChRGCPF hides
                    ' Text164 to Text166 even for non-cadastro notifications. Text163 keeps the
                    ' state set above.
                    If Not (ChRGCPF.Checked) Then                       ' CPF CNPJ RG
                        Text165.Enabled = False
                        Text164.Enabled = False
                        Text166.Enabled = False
                    End If

                    ' The usuario variable is set before Compile. The row-specific values below
                    ' are assigned after Compile and before Show.
                    report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
                    report.Compile()

                    ' wid takes the notification ID of the current row. The same row's usuario
                    ' cell feeds both id_usuario and widuser, and wexercicio takes the working
                    ' fiscal year.
                    report("wid") = (DtGrid.CurrentRow.Cells("ID").Value)
                    report("wexercicio") = WkExercicio
                    report("id_usuario") = (DtGrid.CurrentRow.Cells("usuario").Value)
                    report("widuser") = (DtGrid.CurrentRow.Cells("usuario").Value)
                    report.Show()
                Else
                    ' Payment-slip path. FrmEmissaoBoleto is used through its VB default instance,
                    ' so these fields are reset on that shared form, and only the notification ID
                    ' goes into TxtSeqSistema.
                    FrmEmissaoBoleto.TxtContribuinte.Text = ""
                    FrmEmissaoBoleto.TxtSistema.Text = ""
                    FrmEmissaoBoleto.TxtSeqSistema.Text = DtGrid.CurrentRow.Cells("ID").Value
                    FrmEmissaoBoleto.TxtAno.Text = ""
                    FrmEmissaoBoleto.TxtMes.Text = ""
                    FrmEmissaoBoleto.TxtParcela.Text = ""
                    FrmEmissaoBoleto.TxtCdDivida.Text = ""

                    ' Tax detail is passed to the slip form as "S" in TxtCdSubDivida; an empty
                    ' value means no detail.
                    If Not (ChDetTributo.Checked) Then
                        FrmEmissaoBoleto.TxtCdSubDivida.Text = ""
                    Else
                        FrmEmissaoBoleto.TxtCdSubDivida.Text = "S"

                    End If

                    FrmEmissaoBoleto.TxtDescricao_Debito.Text = "NOTIFICAÇÃO DE DÉBITO(S)"
                    FrmEmissaoBoleto.TxtTipo.Text = "NOTIFICACAO"

                    ' TxtDescontoUnica is set to "N" only when the standard protocol is unchecked.
                    ' Otherwise it keeps whatever value the shared form instance already had.
                    If Not (ChProtocolo.Checked) Then
                        FrmEmissaoBoleto.TxtDescontoUnica.Text = "N"
                    End If

                    ' The slip form opens modally, so this handler waits until it is closed.
                    FrmEmissaoBoleto.ShowDialog()

                End If


            End If
        Catch ex As Exception
            ' Every failure in this handler lands here, such as a missing current row or a
            ' component missing from the template. The exception text is shown with a request to
            ' select a record.
            MsgBox(ex.Message & "- Favor Selecionar um registro para impressão!")
        End Try

    End Sub

    ''' <summary>
    ''' Resets the data-access object's state through Limpar before the user starts, then puts focus
    ''' on the start-date box.
    ''' </summary>
    Private Sub FrmConsultaNotificacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objConsultaNotificacao.Limpar()
        TxtDataIni.Focus()
    End Sub

    ''' <summary>
    ''' Prints the summary notification report for the first selected row, passing its ID as the id
    ''' parameter.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If DtGrid.Rows.Count > 0 Then
                ' When no row is selected, idx is -1 and Rows(-1) further down throws; the catch
                ' then shows a generic print-error message.
                Dim idx As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
                Dim report As New StiReport

                report.Load(wk_caminho_rel + "\rel_notificacao_debito_resumido.mrt")
                report.Dictionary.Databases.Clear()
                report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

                report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario

                report("id") = DtGrid.Rows(idx).Cells("ID").Value

                report.Compile()
                report.Show()

            End If
        Catch ex As Exception
            MsgBox("Erro na Impressão!")
        End Try


    End Sub

    ''' <summary>
    ''' Reversal is offered only when the grid has rows; estornar then uses the first selected row.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If DtGrid.Rows.Count > 0 Then
            estornar()
        End If
    End Sub

    ''' <summary>
    ''' Reverses the selected notification after a year check and a confirmation. Afterwards it
    ''' re-runs the search so the grid shows the current data.
    ''' </summary>
    Sub estornar()
        Try
            Dim id_notificacao As Integer = 0
            Dim data_registro As Date
            Dim idx As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If idx > -1 Then
                ID = idx
                id_notificacao = DtGrid.Rows(idx).Cells(0).Value
                data_registro = DtGrid.Rows(idx).Cells(1).Value
                ' Only notifications generated in the current working year (WkExercicio) can be
                ' reversed. A row generated in any other year is refused before the confirmation
                ' prompt.
                If Year(data_registro) <> WkExercicio Then
                    MsgBox("Não é possível estornar notificações, exercicio da geração inválida para estorno!")
                Else
                    If MsgBox("Confirma Estorno do registro selecionado?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        objConsultaNotificacao.estorno(id_notificacao)
                        ' PerformClick re-runs the search with the dates still in the boxes. These
                        ' already passed the both-or-neither rule, so the grid is refreshed.
                        Button1.PerformClick()
                        MsgBox("Operação Concluída com sucesso!")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prints a summary of all notifications, optionally filtered by the date boxes. It replaces
    ''' the SQL of DataBand1's data source with a query built here and leaves the grid untouched.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim report As New StiReport
        report.Load(wk_caminho_rel + "\rel_resumo_notificacaoes.mrt")
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        report.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        ' The raw box texts go into dtini and dtfin for display in the report. The filtering
        ' itself happens in the SQL below.
        report.Dictionary.Variables("dtini").Value = TxtDataIni.Text
        report.Dictionary.Variables("dtfin").Value = TxtDataFin.Text
        Dim dbDebito As StiDataBand = DirectCast(report.GetComponentByName("DataBand1"), StiDataBand)
        Dim dsuser As StiSqlSource = dbDebito.DataSource
        Dim strSQL As String = ""
        ' One row per notification. Qtd counts distinct notificacao_numero values in
        ' tb_notificacao_debitos. VlrOrig and VlrAtualizado sum valor and valor_sugerido from
        ' tb_notificacao_debitos_det. The WHERE condition is only a base that lets each later
        ' condition start with " and ".
        strSQL = "SELECT tb_notificacao.id, tb_notificacao.data_geracao,(SELECT count(DISTINCT tb_notificacao_debitos.notificacao_numero) from tb_notificacao_debitos where tb_notificacao_debitos.id_notificacao=tb_notificacao.id) as Qtd,(SELECT SUM(VALOR) FROM tb_notificacao_debitos_det where tb_notificacao_debitos_det.id_notificacao=tb_notificacao.id) as VlrOrig,(SELECT SUM(valor_sugerido) FROM tb_notificacao_debitos_det where tb_notificacao_debitos_det.id_notificacao=tb_notificacao.id) as VlrAtualizado, tb_notificacao.usuario, tb_notificacao.sistema, tb_notificacao.exercicio_inicial, tb_notificacao.exercicio_final, tb_notificacao.executa_parcelamento, tb_notificacao.divida, tb_notificacao.valor_acima, tb_notificacao.tipo_notificacao FROM tb_notificacao WHERE not tb_notificacao.id is null"
        ' The date filter applies only when both boxes are filled; with one or none, every
        ' non-reversed notification is listed.
        If (TxtDataIni.Text <> "") And (TxtDataFin.Text <> "") Then
            Dim dtIni As String = Replace(TxtDataIni.Text, "'", "")
            Dim dtFin As String = Replace(TxtDataFin.Text, "'", "")
            ' Builds yyyy-MM-dd from dd/MM/yyyy text by position: characters 7 to 10 give the
            ' year, 4 to 5 the month and 1 to 2 the day. CONVERT style 23 turns data_geracao into
            ' the same yyyy-MM-dd text, so BETWEEN compares strings in chronological order, with
            ' both ends included.
            strSQL &= " and " & "CONVERT(CHAR(10),data_geracao,23) BETWEEN '" & Mid(dtIni, 7, 4) & "-" & Mid(dtIni, 4, 2) & "-" & Mid(dtIni, 1, 2) & "' and '" & Mid(dtFin, 7, 4) & "-" & Mid(dtFin, 4, 2) & "-" & Mid(dtFin, 1, 2) & "'"
        End If
        ' Reversed notifications, those with data_estorno filled, are left out, and rows come out
        ' in ID order.
        strSQL += " and data_estorno is null ORDER BY tb_notificacao.id"
        ' The new SQL must be placed on the data source before Compile so that the compiled report
        ' runs this query.
        dsuser.SqlCommand = strSQL
        report.Compile()
        report.Show()
    End Sub
End Class
