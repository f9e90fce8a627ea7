''' <summary>
''' Stores document template bodies as a small HTML-like markup. The user formats text in textoRTxt,
''' and ConverterHtml walks it one character at a time to build the markup shown read-only in
''' htmlRTxt. BtSalvar then passes that markup, with the type, observation, title and id, to
''' dbCorpoTexto.Gravar. Loading runs the other way: a double-click in the search grid puts the
''' stored markup in the editor, and HTMLtoRTF parses it back into formatted runs through Tags. The
''' Status field ties the toolbar handlers together, since only N or A lets Salvar write.
''' </summary>
Public Class FrmEditorCorpoTexto
    ''' <summary>
    ''' All database reads, writes and record moves in this form go through this one instance,
    ''' created with the form.
    ''' </summary>
    Protected dbCorpoTexto As New dbCorpoTexto
    ''' <summary>
    ''' "N" marks a new record, "A" an edit and "" neither; BtSalvar writes only while it holds N or
    ''' A.
    ''' </summary>
    Private Status As String = "" 'Variavel para controlar se é inserir ou editar

    ''-=====================================================================================-''
    ''-- FUNÇÃO REPONSAVEL POR ALTERAR A FONTE DO TEXTO                                    --''
    ''-=====================================================================================-''
    Public Sub HTMLtoRTF(ByVal HTML As String)
        ' These are reused on each loop pass: the character at the current position, the text
        ' after the tag, and the 1-based position of the tag's closing ">".
        Dim formatacao As String
        Dim texto As String
        Dim maisInforTag As Integer

        ' Limpa RichTextBox
        textoRTxt.Clear()

        Dim marcaTagMeio As String
        marcaTagMeio = HTML

        ' Line breaks in the stored markup are dropped because breaks are encoded as <br /> tags,
        ' and only that tag produces a new line when rebuilding.
        marcaTagMeio = Replace(marcaTagMeio, vbNewLine, "")

        ' Text before the first tag is inserted as plain text at the caret, which sits at the
        ' start after the clear. Example: for "Ola <b>mundo</b>" InStr gives 5, so Substring(0, 4)
        ' inserts "Ola ". Markup with no tag at all is inserted whole.
        If Not marcaTagMeio.Substring(0, 1) = "<" Then
            If InStr(1, marcaTagMeio, "<") = 0 Then
                textoRTxt.SelectedText = marcaTagMeio.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&")
            Else
                textoRTxt.SelectedText = marcaTagMeio.Substring(0, InStr(1, marcaTagMeio, "<") - 1).Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&")
            End If

        End If

        Dim intStart As Integer
        ' InStr and Mid count from 1 while Substring counts from 0, which is why positions get -1
        ' before they are passed to Substring.
        intStart = InStr(1, marcaTagMeio, "<")

        ' Each pass handles one "<": the tag name between it and the next ">", and the text from
        ' that ">" up to the next "<", both go to Tags. In "Ola <b>mundo</b> fim", position 5
        ' gives tag "b" with text "mundo", and position 13 gives "/b" with " fim".
        Do While intStart <> 0
            formatacao = Mid(marcaTagMeio, intStart, 1)

            If formatacao = "<" Then 'Corpo
                maisInforTag = InStr(intStart, marcaTagMeio, ">")
                texto = Mid(marcaTagMeio, maisInforTag + 1, Len(marcaTagMeio) - maisInforTag)

                If InStr(1, texto, "<") <> 0 Then texto = texto.Substring(0, InStr(1, texto, "<") - 1)
                texto = texto.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&")
                Tags(Mid(marcaTagMeio, intStart + 1, (maisInforTag - 1) - intStart), texto)

            End If

            ' The search restarts one past the current "<", so the loop ends when InStr returns 0
            ' after the last tag.
            intStart = InStr(intStart + 1, marcaTagMeio, "<")

        Loop

    End Sub

    ''-=====================================================================================================================-''
    ''-- FUNÇÃO QUE RECEBE PARAMETRO DE ABERTURA E FECHAMENTO DE TAG HTML, E O CORPO DO TEXTO                              --''
    ''-- ELA TRATA AS TAGS E FORMATA O TEXTO HTML DE ACORDO COM A TAG                                                      --''
    ''-=====================================================================================================================-''
    Public Sub Tags(ByVal Tag As String, ByVal Data As String)

        Dim achouTag As Integer

        'Verifica se há uma taf de abertura na tag de fechamento "/"
        If InStr(1, Tag, "<") <> 0 Then

            'Pega apenas o corpo do texto sem a marcação das tags
            achouTag = InStr(1, Tag, "<") - 1
            ' A "<" inside the tag name means the opening "<" was a literal character, because
            ' another "<" came before any ">". In "a < b <i>x</i>" the first pass gets " b <i", so
            ' "<" plus " b " is written back. The "<i>" gets its own pass later, which is why Data
            ' is not inserted here.
            textoRTxt.SelectedText = "<" & Tag.Substring(0, achouTag)
        Else
            ' LCase makes "<B>" and "<b>" match alike. Each case sets the caret font or alignment before
            ' inserting, so Data takes that style. Every font is built from the control's Font
            ' with a single style, so styles do not stack: "<b><i>x" yields italic only, and
            ' closing tags return to Regular.
            Select Case LCase(Tag)

                Case "b"
                    textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Bold)
                    textoRTxt.SelectedText = Data

                Case "/b"
                    textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
                    textoRTxt.SelectedText = Data

                Case "i"
                    textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Italic)
                    textoRTxt.SelectedText = Data

                Case "/i"
                    textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
                    textoRTxt.SelectedText = Data

                Case "u"
                    textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Underline)
                    textoRTxt.SelectedText = Data

                Case "/u"
                    textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
                    textoRTxt.SelectedText = Data

                Case "text-align='center'"
                    textoRTxt.SelectionAlignment = HorizontalAlignment.Center
                    textoRTxt.SelectedText = Data

                Case "text-align='right'"
                    textoRTxt.SelectionAlignment = HorizontalAlignment.Right
                    textoRTxt.SelectedText = Data

                Case "/text-align"
                    If textoRTxt.GetFirstCharIndexOfCurrentLine() = textoRTxt.SelectionStart Then
                        textoRTxt.SelectionAlignment = HorizontalAlignment.Left
                    End If
                    textoRTxt.SelectedText = Data

                ' "br /" is the exact spelling ConverterHtml writes, so "<br>" or "<br/>" would
                ' not match. A carriage return goes in before the following text.
                Case "br /"
                    textoRTxt.SelectedText = vbCr & Data

            End Select

        End If

    End Sub

    ''-=====================================================================================-''
    ''-- FUNÇÃO PARA CONVERTER A TAG PARA HTML                                             --''
    ''-=====================================================================================-''
    Private Sub ConverterHtml()
        ' The markup is rebuilt from scratch on every call. The b, i, u, cAl and dAl flags
        ' remember which tags are open, so a tag is written only where the formatting changes
        ' between characters.
        htmlRTxt.Text = Nothing
        Dim b As Boolean = False
        Dim i As Boolean = False
        Dim u As Boolean = False
        Dim cAl As Boolean = False
        Dim dAl As Boolean = False
        Dim texto As String = ""

        'Verifica se o texto está negrito/itálico/sublinhado e gera as tags <b> </b> /<i> </i> /<u> </u> html

        For i2 = 0 To textoRTxt.Text.Length - 1
            ' Selecting a single character makes SelectionAlignment and SelectionFont report that
            ' character's own formatting. This moves the user's selection, which is why the method
            ' ends by collapsing it at the end of the text.
            textoRTxt.Select(i2, 1)

            ' The ElseIf chain records at most one alignment change per character, and center is
            ' tested before right. The text-align tags are this form's own notation.
            If textoRTxt.SelectionAlignment = HorizontalAlignment.Center AndAlso Not (cAl) Then
                'HTML para texto Centralizado
                texto += ("<text-align='center'>")
                cAl = True
            ElseIf textoRTxt.SelectionAlignment <> HorizontalAlignment.Center AndAlso cAl Then
                texto += "</text-align>"
                cAl = False
            ElseIf textoRTxt.SelectionAlignment = HorizontalAlignment.Right AndAlso Not (dAl) Then
                'HTML para texto alinhado à direita
                texto += ("<text-align='right'>")
                dAl = True
            ElseIf textoRTxt.SelectionAlignment <> HorizontalAlignment.Right AndAlso dAl Then
                texto += "</text-align>"
                dAl = False
            End If

            'HTML para texto Negrito, itálico e/ou sublinhado
            Dim userCellPartString As String = textoRTxt.SelectedText

            If i AndAlso Not textoRTxt.SelectionFont.Italic Then
                texto += "</i>"
                i = False
            End If
            If u AndAlso Not textoRTxt.SelectionFont.Underline Then
                texto += "</u>"
                u = False
            End If

            ' Worked example: for "ab" with only "b" bold, pass 0 adds "a" and pass 1 sees Bold
            ' with b False and adds "<b>b". The step after the loop adds "</b>", giving
            ' "a<b>b</b>".
            If textoRTxt.SelectionFont.Bold Then
                If Not (b) Then
                    texto += ("<b>")
                    b = True
                End If
            Else
                If b Then
                    texto += "</b>"
                    b = False
                End If
            End If

            If textoRTxt.SelectionFont.Italic Then
                If Not (i) Then
                    texto += ("<i>")
                    i = True
                End If
            Else
                If i Then
                    texto += "</i>"
                    i = False
                End If
            End If

            If textoRTxt.SelectionFont.Underline Then
                If Not (u) Then
                    texto += ("<u>")
                    u = True
                End If
            Else
                If u Then
                    texto += "</u>"
                    u = False
                End If
            End If

            ' verifica o texto selecionado número 1
            Dim userCellPartName As String = textoRTxt.SelectedText
            ' Each character is tested alone, so a line break arrives as vbCr or vbLf and becomes
            ' "<br />", which HTMLtoRTF turns back into a break. "&", "<" and ">" are escaped so
            ' they are not read as markup.
            Select Case userCellPartName
                Case Is = vbCr, vbLf
                    userCellPartName = "<br />"
                Case Is = "&"
                    userCellPartName = "&amp;"
                Case Is = "<"
                    userCellPartName = "&lt;"
                Case Is = ">"
                    userCellPartName = "&gt;"
                Case Else
                    userCellPartName = textoRTxt.SelectedText
            End Select

            texto += (userCellPartName)

        Next

        ' After the last character, every style tag still open is closed here, and an open
        ' alignment tag is closed below.
        If b Then
            texto += "</b>"
            b = False
        End If
        If i Then
            texto += "</i>"
            i = False
        End If
        If u Then
            texto += "</u>"
            u = False
        End If

        If cAl Then 'HTML para centralizar
            texto += "</text-align>"
            cAl = False
        ElseIf dAl Then 'HTML para alinhar à direito
            texto += "</text-align>"
            dAl = False
        End If

        htmlRTxt.Text = texto

        'Remove texto selecionado
        textoRTxt.Select(textoRTxt.Text.Length, 0)
    End Sub

    ''-=====================================================================================-''
    ''-- FUNÇÃO PARA FORMATAR TAG PARA NEGRITO                                             --''
    ''-=====================================================================================-''
    Private Sub Negritar()
        ' The selection's current style is read first so the click toggles it: bold text becomes
        ' Regular, any other text becomes Bold.
        Dim bold = textoRTxt.SelectionFont.Bold

        If textoRTxt.SelectedText <> "" Then

            If Not bold Then
                ' The new font takes family and size from the control's Font, not from the
                ' selection, and carries Bold alone, so italic or underline on the same text is
                ' removed.
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Bold)
            Else
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
            End If
        Else
            ' With nothing selected only this message appears, but ConverterHtml still runs below.
            MsgBox("Selecione o texto")
        End If

        ' Regenerating after every change keeps htmlRTxt in step with the editor, and it also
        ' leaves the caret at the end of the text.
        ConverterHtml()
    End Sub
    ''-=====================================================================================-''
    ''-- FUNÇÃO PARA FORMATAR TAG PARA ITÁLICO                                                --''
    ''-=====================================================================================-''
    Private Sub Italico()
        ' This is the same toggle as Negritar, using Italic; the new font carries Italic alone, so
        ' bold or underline on the selection is dropped.
        Dim italic = textoRTxt.SelectionFont.Italic

        If textoRTxt.SelectedText <> "" Then

            If Not italic Then
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Italic)
            Else
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
            End If
        Else
            MsgBox("Selecione o texto")
        End If

        ConverterHtml()
    End Sub
    ''-=====================================================================================-''
    ''-- FUNÇÃO PARA FORMATAR TAG PARA SUBLINHAR                                              --''
    ''-=====================================================================================-''
    Private Sub Sublinhar()
        ' This is the same toggle as Negritar, using Underline; any bold or italic on the
        ' selection is dropped.
        Dim underline = textoRTxt.SelectionFont.Underline

        If textoRTxt.SelectedText <> "" Then

            If Not underline Then
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Underline)
            Else
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
            End If
        Else
            MsgBox("Selecione o texto")
        End If

        ConverterHtml()
    End Sub
    ''-=====================================================================================-''
    ''-- FUNÇÃO PARA LIMPAR A FORMATAÇÃO                                                   --''
    ''-=====================================================================================-''
    Private Sub LimparFormatacao()
        Dim bold = textoRTxt.SelectionFont.Bold
        Dim italic = textoRTxt.SelectionFont.Italic
        Dim underline = textoRTxt.SelectionFont.Underline

        If textoRTxt.SelectedText <> "" Then

            ' With a selection, the font is reset to Regular only when at least one of the three
            ' styles is on.
            If bold Or italic Or underline Then 'Se estiver alguma formatacao
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
            End If

        Else

            ' With no selection, the control's base Font is set to Regular instead, and that is
            ' the font the other helpers build their fonts from.
            textoRTxt.Font = New Font(textoRTxt.Font, FontStyle.Regular)

        End If

        ConverterHtml()
    End Sub
    ''-=====================================================================================-''
    ''-- FUNÇÃO PARA CENTRALIZAR O TEXTO                                                   --''
    ''-=====================================================================================-''
    Private Sub Centralizar()
        ' Toggles between center and left; right-aligned text also becomes centered.
        Dim senderAlignment As HorizontalAlignment = textoRTxt.SelectionAlignment 'Atributo responsável por verificar  o alinhamento do texto 

        If textoRTxt.SelectedText <> "" Then
            If senderAlignment <> HorizontalAlignment.Center Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Center 'Alinha o texto selecionado ao centro
            Else
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left 'Alinha o texto selecionado à esquerda
            End If

        Else
            ' With no selection the whole text is selected and toggled together. The alignment is
            ' read again because it now reflects the full selection.
            textoRTxt.Select(0, textoRTxt.Text.Length) ' Seleciona todo o texto

            'Aqui faz o que foi definido acima
            senderAlignment = textoRTxt.SelectionAlignment
            If senderAlignment <> HorizontalAlignment.Center Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Center
            Else
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If

        End If

        ConverterHtml()
    End Sub
    ''-=====================================================================================-''
    ''-- FUNÇÃO PARA ALINHAR O TEXTO A ESQUERDA                                            --''
    ''-=====================================================================================-''
    Private Sub AlinharEsquerda()
        Dim senderAlignment As HorizontalAlignment = textoRTxt.SelectionAlignment
        'create a helper variable to track the current alignment

        If textoRTxt.SelectedText <> "" Then
            ' Unlike Centralizar and AlinharDireita, this only ever sets Left and never toggles
            ' back.
            If senderAlignment <> HorizontalAlignment.Left Then
                'align the text left if anything else is selected
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If

        Else
            'else align the entire text left
            textoRTxt.Select(0, textoRTxt.Text.Length)
            senderAlignment = textoRTxt.SelectionAlignment
            If senderAlignment <> HorizontalAlignment.Left Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If

        End If

        ConverterHtml()
    End Sub
    ''-=====================================================================================-''
    ''-- FUNÇÃO PARA ALINHAR O TEXTO A DIREITA                                            --''
    ''-=====================================================================================-''
    Private Sub AlinharDireita()
        Dim senderAlignment As HorizontalAlignment = textoRTxt.SelectionAlignment 'Atributo responsável por verificar  o alinhamento do texto 


        If textoRTxt.SelectedText <> "" Then

            ' Toggles between right and left; centered text also becomes right-aligned.
            If senderAlignment <> HorizontalAlignment.Right Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Right
            Else
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If

        Else
            textoRTxt.Select(0, textoRTxt.Text.Length) 'Seleciona todo o texto do controle

            'Aqui faz o que foi definido acima
            senderAlignment = textoRTxt.SelectionAlignment
            If senderAlignment <> HorizontalAlignment.Right Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Right
            Else
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If

        End If

        ConverterHtml()
    End Sub
    ''' <summary>
    ''' Resets every input but leaves Status unchanged. SelectedIndex -1 leaves CmbTipo with no
    ''' item, which BtSalvar and BtAlterar see as an empty Text.
    ''' </summary>
    Sub Limpar()
        CmbTipo.SelectedIndex = -1
        TxtObservacao.Text = ""
        TxtId.Text = ""
        textoRTxt.Text = ""
        htmlRTxt.Text = ""
        TxtTitulo.Text = ""
    End Sub
    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        ' Limpar below empties TxtId, so a record begun here reaches Gravar with an empty id.
        Status = "N"

        Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        textoRTxt.Enabled = True
        ' Items(3) is BtExcluir in ToolBotoes, so delete stays disabled after every toolbar change
        ' in this form.
        ToolBotoes.Items(3).Enabled = False

    End Sub
    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click

        ' An empty type means no record has been loaded from the grid.
        If CmbTipo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"

        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' The type is locked while editing, so only observation, title and body can change.
        CmbTipo.Enabled = False
        textoRTxt.Enabled = True
        ToolBotoes.Items(3).Enabled = False
        TxtObservacao.Focus()

    End Sub
    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        ' Clearing Status makes BtSalvar skip writing until Novo or Alterar is pressed again.
        Status = ""
        Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        ToolBotoes.Items(3).Enabled = False
        textoRTxt.Enabled = False

    End Sub
    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click

        If PainelConsulta.Visible = False Then
            ' The search combo is filled from the first table, showing column tipo and keeping id
            ' as the value that btnConsultar passes on.
            Dim dsComboTw As DataSet = dbCorpoTexto.AlimentaCmbTipo()
            CmbConsTipo.DataSource = dsComboTw.Tables(0).DefaultView
            CmbConsTipo.DisplayMember = "tipo"
            CmbConsTipo.ValueMember = "id"
            ' Setting -1 leaves no type preselected, and the old grid columns are cleared below.
            CmbConsTipo.SelectedValue = -1
            DtGrid.Columns.Clear()

            ' The designer places the panel at x 835, just outside the 835-wide client area.
            ' Moving it to 2,28 lays it over Frame, which sits at the same point.
            PainelConsulta.Top = 28
            PainelConsulta.Left = 2
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            ToolBotoes.Items(3).Enabled = False
            PainelConsulta.Visible = False

        End If

    End Sub
    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click

        Try
            If CmbTipo.Text = "" Then 'Se tipo estiver vazio
                MsgBox("Informe o tipo!", MsgBoxStyle.Critical)
                CmbTipo.Focus()
                Exit Sub
            End If

            If textoRTxt.Text = "" Then 'Se o corpo do texto estiver vazio
                MsgBox("Informe o corpo do texto!", MsgBoxStyle.Critical)
                textoRTxt.Focus()
                Exit Sub
            End If

            With dbCorpoTexto
                ' Status is left as it was after a successful save, so a second save runs the same
                ' checks again.
                If Status = "N" Or Status = "A" Then 'Status de Novo Registro ou Alteração

                    ' Any count above zero for the current TxtId aborts without writing.
                    If dbCorpoTexto.VerificaChave(TxtId.Text) > 0 Then
                        MsgBox("Registro Duplicado!")

                        Exit Sub
                    End If
                    ' The markup is rebuilt just before writing, so the stored body matches the
                    ' editor. The body is stored as this markup, not as RTF.
                    ConverterHtml()
                    dbCorpoTexto.Gravar(TxtId.Text, CmbTipo.Text, TxtObservacao.Text, htmlRTxt.Text, TxtTitulo.Text)
                    MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)

                    CadSis.BotaoInicio(ToolBotoes, Frame)
                    textoRTxt.Enabled = False
                    ToolBotoes.Items(3).Enabled = False
                    Limpar()
                End If

            End With


        Catch ex As Exception
            ' An exception from the checks, the conversion or Gravar lands here and skips the
            ' toolbar reset and Limpar, so the form keeps its entries.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub
    Private Sub btnConsultar_Click(sender As System.Object, e As System.EventArgs) Handles btnConsultar.Click
        Dim dsComboTw As DataSet

        ' With no type chosen SelectedValue is Nothing, and CInt turns it into 0, which
        ' AlimentaGrid receives as the filter.
        dsComboTw = dbCorpoTexto.AlimentaGrid(CInt(CmbConsTipo.SelectedValue))

        If Not IsDBNull(dsComboTw) Then
            DtGrid.DataSource = dsComboTw
            ' DataMember names the first table, so the grid shows that table out of the DataSet.
            DtGrid.DataMember = dsComboTw.Tables(0).ToString
        End If
    End Sub
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        ' These handlers only call dbCorpoTexto; none of them fills the form's fields.
        dbCorpoTexto.MovePrimeiro()
    End Sub
    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        ' CInt(TxtId.Text) needs a numeric id in TxtId, which only a grid load sets.
        If Not IsNumeric(TxtId.Text) Then Exit Sub
        dbCorpoTexto.MoveAnterior(CInt(TxtId.Text))
    End Sub
    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If Not IsNumeric(TxtId.Text) Then Exit Sub
        dbCorpoTexto.MoveProximo(CInt(TxtId.Text))
    End Sub
    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        dbCorpoTexto.MoveUltimo()
    End Sub
    Private Sub btnNegrito_Click(sender As System.Object, e As System.EventArgs) Handles btnNegrito.Click
        Negritar()
    End Sub
    Private Sub btnItalico_Click(sender As System.Object, e As System.EventArgs) Handles btnItalico.Click
        Italico()
    End Sub
    Private Sub btnSublinhado_Click(sender As System.Object, e As System.EventArgs) Handles btnSublinhado.Click
        Sublinhar()
    End Sub
    Private Sub btnLimpar_Click(sender As System.Object, e As System.EventArgs) Handles btnLimpar.Click
        LimparFormatacao()
    End Sub
    Private Sub CmbTipo_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbTipo.KeyUp
        ' A DropDownList combo accepts no typing, so Delete is the keyboard way to clear the
        ' choice.
        If e.KeyCode = Keys.Delete Then
            CmbTipo.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbConsTipo_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbConsTipo.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbConsTipo.SelectedIndex = -1
        End If
    End Sub
    Private Sub textoRTxt_Leave(sender As Object, e As System.EventArgs) Handles textoRTxt.Leave
        ' Leaving the editor refreshes the markup, so typed text reaches htmlRTxt without a
        ' formatting button being pressed.
        ConverterHtml()
    End Sub
    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Try
            Dim registro As Integer

            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            registro = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If registro > -1 Then
                ' This selects an item only when the stored type equals one of CmbTipo's fixed
                ' items.
                CmbTipo.SelectedItem = DtGrid.Rows(registro).Cells("tipo").Value
                ' When observacao is DBNull, the box is emptied.
                If IsDBNull(DtGrid.Rows(registro).Cells("observacao").Value) = False Then
                    TxtObservacao.Text = DtGrid.Rows(registro).Cells("observacao").Value
                Else
                    TxtObservacao.Text = ""
                End If

                TxtId.Text = DtGrid.Rows(registro).Cells("id").Value
                ' The stored markup is placed as plain text first because HTMLtoRTF reads it from
                ' here, then clears the control and rebuilds it formatted.
                textoRTxt.Text = (DtGrid.Rows(registro).Cells("texto").Value).ToString

                TxtTitulo.Text = DtGrid.Rows(registro).Cells("titulo_rel").Value.ToString

                ' htmlRTxt is not set in this handler; it changes on the next ConverterHtml call.
                HTMLtoRTF(textoRTxt.Text)

                CadSis.BotaoInicio(ToolBotoes, Frame)
                ToolBotoes.Items(3).Enabled = False
                ' The record opens read-only, and Alterar has to be pressed before it can be
                ' edited.
                textoRTxt.Enabled = False
                PainelConsulta.Visible = False

            End If
        Catch ex As Exception
            MsgBox("Erro ao trazer os dados para o formulário")
        End Try
    End Sub

    Private Sub FrmEditorCorpoTexto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Status starts as N, so a save is possible from the start once the editor has been
        ' enabled.
        Status = "N"
        CadSis.BotaoInicio(ToolBotoes, Frame)
        ToolBotoes.Items(3).Enabled = False
        ' The editor stays disabled until Novo or Alterar. The Arial 10 caret font set below
        ' applies to new typing, while the formatting helpers build their fonts from the control's
        ' own Font.
        textoRTxt.Enabled = False

        'Define fonte de formatação
        textoRTxt.SelectionFont = New Font("Arial", 10)
        htmlRTxt.Enabled = False


    End Sub

End Class
