''' <summary>
''' Screen for writing, saving and looking up document body texts. The editor box holds formatted
''' text, and htmlRTxt holds the HTML form of it that is saved.
''' </summary>
Public Class FrmEditorCorpoTexto
    Protected dbCorpoTexto As New dbCorpoTexto
    ''' <summary>
    ''' "N" means a new record, "A" means the current record is being changed, and "" means neither.
    ''' Only "N" and "A" let BtSalvar save.
    ''' </summary>
    Dim Status As String = ""
    ' Metodo Converter Html para RTF
    Public Sub HTMLtoRTF(ByVal HTML As String)
        Dim strPosicao As Integer
        Dim strAncora As String = ""
        Dim strTag As String
        Dim HTML2 As String

        textoRTxt.Clear()
        HTML2 = HTML
        ' Line breaks are stored as <br /> tags, so raw CR/LF pairs are dropped here.
        HTML2 = Replace(HTML2, vbCrLf, "")

        If HTML2.Substring(0, 1) <> ("<") Then
            If InStr(1, HTML2, "<") = 0 Then
                textoRTxt.SelectedText = DecodificarEntidades(HTML2)
            Else
                ' InStr counts from 1 and Substring from 0, so InStr - 1 is the number of
                ' characters before the first "<". For "ab<b>" InStr gives 3, and Substring(0, 2)
                ' gives "ab".
                textoRTxt.SelectedText = DecodificarEntidades(HTML2.Substring(0, InStr(1, HTML2, "<") - 1))
            End If
        End If

        strPosicao = InStr(1, HTML2, "<")
        Do Until strPosicao = 0
            strAncora = Mid(HTML2, strPosicao, 1)
            If strAncora = "<" Then
                Dim strPosicao2 As Integer
                Dim strConteudo As String

                strPosicao2 = InStr(strPosicao, HTML2, ">")
                ' For "<b>Oi</b>" with strPosicao = 1, strPosicao2 is 3, and the content is
                ' everything after ">" cut at the next "<", which is "Oi".
                strConteudo = Mid(HTML2, strPosicao2 + 1, Len(HTML2) - strPosicao2)

                If InStr(1, strConteudo, "<") <> 0 Then _
                    strConteudo = strConteudo.Substring(0, InStr(1, strConteudo, "<") - 1)

                ' This is the tag name between "<" and ">". In the same example Mid(HTML2, 2, 1)
                ' gives "b".
                strTag = Mid(HTML2, strPosicao + 1, strPosicao2 - (strPosicao + 1))
                Tags(strTag, strConteudo)

            End If
            ' The search restarts one past the current "<", so each tag is visited once.
            strPosicao = InStr(strPosicao + 1, HTML2, "<")

        Loop
    End Sub

    ' Troca &lt;, &gt; e &amp; pelos caracteres originais
    Private Function DecodificarEntidades(ByVal Texto As String) As String
        Return Replace(Replace(Replace(Texto, "&lt;", "<"), "&gt;", ">"), "&amp;", "&")
    End Function

    ' Acrescentando Tag RTF to Text
    Public Sub Tags(ByVal Tag As String, ByVal Data As String)
        Dim PosIniTag As Integer
        Data = DecodificarEntidades(Data)

        ' If the span read as a tag holds another "<", the first "<" was plain text. It is written
        ' back literally with the characters before the inner "<", for example "x<b" gives "<x".
        If InStr(1, Tag, "<") <> 0 Then
            PosIniTag = InStr(1, Tag, "<") - 1
            textoRTxt.SelectedText = "<" & Tag.Substring(0, PosIniTag)
        Else
            ' Tag names are compared in lower case. Only b, i, u, their closing tags and "br /"
            ' are rendered. The content after any other tag, such as text-align, is inserted unformatted.
            Select Case LCase(Tag)
                Case "b"
                    ' New Font(..., style) sets one style only, so text is never bold and italic
                    ' at the same time, and each closing tag goes back to Regular.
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

                Case "br /"
                    ' This matches ConverterHtml, which turns each CR or LF into <br />.
                    textoRTxt.SelectedText = vbCr & Data

                Case Else
                    textoRTxt.SelectedText = Data
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds htmlRTxt from the editor by checking each character's font and alignment. A tag is
    ''' opened on the first character that has a style and closed on the first character that lacks
    ''' it, always before that character.
    ''' </summary>
    Private Sub ConverterHtml()
        htmlRTxt.Text = Nothing

        Dim i As Integer
        Dim Negrito As Boolean = False
        Dim Italico As Boolean = False
        Dim Sublinhar As Boolean = False
        Dim Centralizar As Boolean = False
        Dim Sub1 As String = "" 'Pai de todas as variaveis
        Dim AlinharDireita As Boolean = False


        'corre todas as letras do texto
        For i = 0 To textoRTxt.Text.Length - 1

            'Seleciona cada caractere do texto.
            textoRTxt.Select(i, 1)

            ' Verifica se o alinhamento está centralizado
            If textoRTxt.SelectionAlignment = HorizontalAlignment.Center And Centralizar = False Then
                'ao encontrar o primeiro caractere centralizado, adiciona a tag de abertura do text-align
                'e seta Centralizar como true para que a centralização abranja varias letras ao mesmo tempo
                Sub1 = Sub1 & "<text-align='center'>"
                Centralizar = True
            ElseIf textoRTxt.SelectionAlignment <> HorizontalAlignment.Center And Centralizar = True Then
                'caso o texto estivesse centralizado e não esteja mais, fecha a centralização
                'basicamente Centralizar = true para abrir a tag e Centralizar = false para fecha-la
                Sub1 = Sub1 & "</text-align>"
                Centralizar = False
            ElseIf textoRTxt.SelectionAlignment = HorizontalAlignment.Right And AlinharDireita = False Then
                'agora a mesma coisa, mas com AlinharDireita
                Sub1 = Sub1 & "<text-align='right'>"
                AlinharDireita = True

            ElseIf textoRTxt.SelectionAlignment <> HorizontalAlignment.Right And AlinharDireita = True Then
                Sub1 = Sub1 & "</text-align>"
                AlinharDireita = False
            End If

            ' pega o caracter selecionado e o atribui a uma variavel de nome Substring
            Dim Substring As String = textoRTxt.SelectedText

            ' Italic and underline that end here are closed before a bold tag opens, since on
            ' loading each closing tag goes back to Regular.
            If textoRTxt.SelectionFont.Italic = False And Italico = True Then
                Sub1 = Sub1 & "</i>"
                Italico = False
            End If
            If textoRTxt.SelectionFont.Underline = False And Sublinhar = True Then
                Sub1 = Sub1 & "</u>"
                Sublinhar = False
            End If

            If textoRTxt.SelectionFont.Bold = True And Negrito = False Then ' Verifica se a letra está em negrito
                Sub1 = Sub1 & "<b>" 'se estiver em bold e a opção negrito for false, será adicionada a tag de abertura do html <b> para o negrito
                Negrito = True 'Após adicionar a tag a variável é setada para que possa ser fechada a tag na ida da proxima letra
            ElseIf textoRTxt.SelectionFont.Bold = False And Negrito = True Then 'caso alguma letra não esteja mais em negrito adiciona a tag de fechamento </b>
                Sub1 = Sub1 & "</b>"
                Negrito = False
            End If

            ' aqui ele segue o mesmo padrão, irá verificar se a letra está em itálico
            If textoRTxt.SelectionFont.Italic = True And Italico = False Then 'Achando algo em itálico e sendo que antes não tinha nada em itálico ele irá adicionar a tag
                Sub1 = Sub1 & "<i>"
                Italico = True
            ElseIf textoRTxt.SelectionFont.Italic = False And Italico = True Then 'se o caractere não esta mais em itálico, adiciona o fechamento da tag
                Sub1 = Sub1 & "</i>"
                Italico = False
            End If

            ' mantem o mesmo padrão que os ultimos dois, porem com underline.
            If textoRTxt.SelectionFont.Underline = True And Sublinhar = False Then 'Encontrou a letra com Underline? e a atribui com a abertura da tag 
                Sub1 = Sub1 & "<u>"
                Sublinhar = True
            ElseIf textoRTxt.SelectionFont.Underline = False And Sublinhar = True Then
                Sub1 = Sub1 & "</u>"
                Sublinhar = False
            End If

            'Troca quebras de linha e caracteres especiais pelo padrão do html
            Select Case textoRTxt.SelectedText
                ' Each CR or LF becomes one <br />. &, < and > are escaped so that HTMLtoRTF does
                ' not read them as tags.
                Case Chr(13), Chr(10)
                    Substring = "<br />"
                Case "&"
                    Substring = "&amp;"
                Case "<"
                    Substring = "&lt;"
                Case ">"
                    Substring = "&gt;"
                Case Else
                    Substring = textoRTxt.SelectedText 'Caso não exista similares apenas continua com a variavel como não modificada
            End Select
            Sub1 = Sub1 & Substring 'variavel sub1 que será concatenadas, vai recebendo todos os valores para que possa ser posteriormente utilizada como texto.
        Next


        'Fecha as formatações abertas.
        If Negrito = True Then
            Sub1 = Sub1 & "</b>"
            Negrito = False
        End If

        If Italico = True Then
            Sub1 = Sub1 & "</i>"
            Italico = False
        End If

        If Sublinhar = True Then
            Sub1 = Sub1 & "</u>"
            Sublinhar = False
        End If

        ' Open alignment is closed after the inline tags.
        If Centralizar = True Then
            Sub1 = Sub1 & "</text-align>"
            Centralizar = False
        ElseIf AlinharDireita = True Then
            Sub1 = Sub1 & "</text-align>"
            AlinharDireita = False
        End If

        'Mostra o resultado final em formato html no richTextBox "htmlRTxt"
        htmlRTxt.Text = Sub1
        textoRTxt.Select(textoRTxt.Text.Length, 0)

    End Sub
    'Formatação Características
    Private Sub Negritar()
        Dim NegritoActi As Boolean = textoRTxt.SelectionFont.Bold

        If textoRTxt.SelectedText <> "" Then

            If NegritoActi = False Then
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Bold)
            Else
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
            End If
        Else
            MsgBox("Selecione o texto")
        End If
        ConverterHtml()
    End Sub
    'Itálico
    Private Sub Italico()
        Dim ItalicoActi As Boolean = textoRTxt.SelectionFont.Italic

        If textoRTxt.SelectedText <> "" Then

            If ItalicoActi = False Then
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Italic)
            Else
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
            End If
        Else
            MsgBox("Selecione o texto")
        End If
        ConverterHtml()
    End Sub
    'Sublinhar
    Private Sub Sublinhar()
        Dim SublinharActi As Boolean = textoRTxt.SelectionFont.Underline

        If textoRTxt.SelectedText <> "" Then

            If SublinharActi = False Then

                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Underline)
            Else
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
            End If
        Else
            MsgBox("Selecione o texto")
        End If
        ConverterHtml()
    End Sub
    'Limpar Todas as Formatações
    Private Sub LimparFormatacao()

        ' With a selection only that range goes back to Regular. Without one, the whole control's
        ' Font is reset.
        Dim LimNegritoActi As Boolean = textoRTxt.SelectionFont.Bold
        Dim LimItalicoActi As Boolean = textoRTxt.SelectionFont.Italic
        Dim LimSublinharActi As Boolean = textoRTxt.SelectionFont.Underline

        If textoRTxt.SelectedText <> "" Then

            If LimNegritoActi = True Or LimItalicoActi = True Or LimSublinharActi = True Then
                textoRTxt.SelectionFont = New Font(textoRTxt.Font, FontStyle.Regular)
            End If
        Else
            textoRTxt.Font = New Font(textoRTxt.Font, FontStyle.Regular)
        End If
        ConverterHtml()
    End Sub
    'Alinhamentos
    'Centralizar
    Private Sub Centralizar()
        Dim alinhamento As HorizontalAlignment
        alinhamento = textoRTxt.SelectionAlignment
        If textoRTxt.SelectedText <> "" Then 'Caso nenhum texto esteja selecionado seleciona todo o texto

            If alinhamento <> HorizontalAlignment.Center Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Center
            Else
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If

        Else
            textoRTxt.Select(0, textoRTxt.Text.Length)
            alinhamento = textoRTxt.SelectionAlignment
            If alinhamento <> HorizontalAlignment.Center Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Center
            Else
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If
        End If

        ConverterHtml()
    End Sub
    'Alinhar Esquerda
    Private Sub AlinharEsquerda()
        Dim alinhamento As HorizontalAlignment
        alinhamento = textoRTxt.SelectionAlignment
        If textoRTxt.SelectedText <> "" Then 'Caso nenhum texto esteja selecionado seleciona todo o texto
            If alinhamento <> HorizontalAlignment.Left Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If
        Else
            textoRTxt.Select(0, textoRTxt.Text.Length)
            alinhamento = textoRTxt.SelectionAlignment
            If alinhamento <> HorizontalAlignment.Left Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If
        End If
        ConverterHtml()
    End Sub
    'Alinhar Direita
    Private Sub AlinharDireita()
        Dim alinhamento As HorizontalAlignment
        alinhamento = textoRTxt.SelectionAlignment
        If textoRTxt.SelectedText <> "" Then 'Caso nenhum texto esteja selecionado seleciona todo o texto
            If alinhamento <> HorizontalAlignment.Right Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Right

            Else
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left

            End If
        Else
            textoRTxt.Select(0, textoRTxt.Text.Length)
            alinhamento = textoRTxt.SelectionAlignment
            If alinhamento <> HorizontalAlignment.Right Then
                textoRTxt.SelectionAlignment = HorizontalAlignment.Right
            Else
                textoRTxt.SelectionAlignment = HorizontalAlignment.Left
            End If
        End If
        ConverterHtml()
    End Sub

    Sub Limpar()
        CmbTipo.SelectedIndex = -1
        TxtObservacao.Text = ""
        TxtId.Text = ""
        textoRTxt.Text = ""
        htmlRTxt.Text = ""
        TxtTitulo.Text = ""

    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Status = "N"
        Limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        textoRTxt.Enabled = True
        ' Items(3) is BtExcluir by its order in ToolBotoes, so reordering the toolbar changes
        ' which button this disables.
        ToolBotoes.Items(3).Enabled = False
    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click

        ' An empty CmbTipo means no record was loaded from the search.
        If CmbTipo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Status = "A"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' Tipo stays locked while a record is being changed.
        CmbTipo.Enabled = False
        textoRTxt.Enabled = True
        ToolBotoes.Items(3).Enabled = False
        TxtObservacao.Focus()

    End Sub


    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        ToolBotoes.Items(3).Enabled = False
        textoRTxt.Enabled = False
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then

            Dim dData As DataSet
            dData = dbCorpoTexto.AlimentaCmbTipo
            CmbConsTipo.DataSource = dData.Tables(0).DefaultView
            CmbConsTipo.DisplayMember = ("tipo")
            CmbConsTipo.ValueMember = ("id")
            ' -1 starts the search with no type selected.
            CmbConsTipo.SelectedValue = -1

            ' Clears the grid so that results from an earlier search do not show.
            DtGrid.Columns.Clear() 'limpa a grid antes de continuar

            ' The panel is placed off the form in the designer and moved over Frame here when
            ' shown.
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

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try

            If CmbTipo.Text = "" Then
                MsgBox("Informe o tipo!", MsgBoxStyle.Critical)
                CmbTipo.Focus()
                Exit Sub
            End If
            If textoRTxt.Text = "" Then
                MsgBox("Informe o corpo do texto!", MsgBoxStyle.Critical)
                textoRTxt.Focus()
                Exit Sub
            End If

            With dbCorpoTexto
                If Status = "N" Or Status = "A" Then
                    ' Checks the key in TxtId before writing the record.
                    If dbCorpoTexto.VerificaChave(TxtId.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If

                    ' Regenerated right before the save so that the stored HTML matches the latest
                    ' edits, including any made without leaving the editor.
                    ConverterHtml()
                    'grava os dados no banco de dados.
                    dbCorpoTexto.Gravar(TxtId.Text, CmbTipo.Text, TxtObservacao.Text, htmlRTxt.Text, TxtTitulo.Text)
                    MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                    CadSis.BotaoInicio(ToolBotoes, Frame)
                    textoRTxt.Enabled = False
                    ToolBotoes.Items(3).Enabled = False
                    Limpar()
                End If
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)

        End Try

    End Sub

    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click
        Dim dData As DataSet
        dData = dbCorpoTexto.AlimentaGrid(CmbConsTipo.SelectedValue)
        If Not IsDBNull(dData) Then
            DtGrid.DataSource = dData
            DtGrid.DataMember = dData.Tables(0).ToString

        End If

    End Sub

    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        dbCorpoTexto.MovePrimeiro()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If Not IsNumeric(TxtId.Text) Then Exit Sub
        dbCorpoTexto.MoveAnterior(TxtId.Text)
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Not IsNumeric(TxtId.Text) Then Exit Sub
        dbCorpoTexto.MoveProximo(TxtId.Text)

    End Sub

    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        dbCorpoTexto.MoveUltimo()
    End Sub

    'Chamadas dos Métodos de formatação 
    Private Sub btnNegrito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNegrito.Click
        Negritar()
    End Sub
    Private Sub btnItalico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItalico.Click
        Italico()
    End Sub
    Private Sub btnSublinhado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSublinhado.Click
        Sublinhar()
    End Sub
    Private Sub btnLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpar.Click
        LimparFormatacao()
    End Sub

    Private Sub CmbTipo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTipo.KeyUp
        ' The DropDownList style does not allow typing, so Delete is the only way to clear the
        ' choice.
        If e.KeyCode = Keys.Delete Then
            CmbTipo.SelectedIndex = -1
        End If
    End Sub
    Private Sub CmbConsTipo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbConsTipo.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbConsTipo.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Keeps htmlRTxt in step whenever focus leaves the editor.
    ''' </summary>
    Private Sub textoRTxt_Leave(sender As Object, e As EventArgs) Handles textoRTxt.Leave
        ConverterHtml()
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Dim Index As Integer

        Try
            'traz dados da coluna selecionada no grid para os textbox correspondente
            Index = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Index > -1 Then

                CmbTipo.SelectedItem = DtGrid.Rows(Index).Cells("tipo").Value
                TxtObservacao.Text = ""
                If Not IsDBNull(DtGrid.Rows(Index).Cells("observacao").Value) Then _
                 TxtObservacao.Text = DtGrid.Rows(Index).Cells("observacao").Value
                TxtId.Text = DtGrid.Rows(Index).Cells("id").Value

                ' The raw HTML is placed in the box first. The argument to HTMLtoRTF is taken
                ' before that method clears the box and rebuilds the formatted text from it.
                textoRTxt.Text = DtGrid.Rows(Index).Cells("texto").Value.ToString
                TxtTitulo.Text = DtGrid.Rows(Index).Cells("titulo_rel").Value.ToString
                HTMLtoRTF(textoRTxt.Text)
                CadSis.BotaoInicio(ToolBotoes, Frame)
                ToolBotoes.Items(3).Enabled = False
                ' A loaded record is read-only until BtAlterar is used.
                textoRTxt.Enabled = False
                PainelConsulta.Visible = False
            End If


        Catch ex As Exception
            MsgBox("Erro ao trazer os dados para o formulário")
        End Try
    End Sub

    Private Sub FrmEditorCorpoTexto_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Status = "N"

        CadSis.BotaoInicio(ToolBotoes, Frame)

        ToolBotoes.Items(3).Enabled = False
        textoRTxt.Enabled = False

        ' With the box empty, this sets the font used for newly typed text.
        textoRTxt.SelectionFont = New Font("Arial", 10)
        htmlRTxt.Enabled = False

    End Sub
End Class
