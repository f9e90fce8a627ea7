''' <summary>
''' A Windows Forms screen for viewing and editing four web permission flags (ITBI, Escrituracao,
''' EscrituracaoFinanceira, NotaFiscal) of a taxpayer, chosen in a combo box or typed as a numeric
''' code. Picking in the combo writes the code into TxtContribuinte, whose TextChanged handler loads
''' the stored flags through BuscarPermissoes and AlimentarPermissoes. Leaving the text box selects
''' the matching combo item. Each checkbox has a check image and an error image, and the
''' Permissao/Negacao routines make exactly one of them visible. Saving updates an existing row or
''' inserts a new one, drops the three flags that need a fiscal registration when the taxpayer has
''' none, then reloads.
''' </summary>
Public Class FrmWeb_PermissaoUsuario
    ''' <summary>
    ''' Single data-access object shared by every lookup, update and insert on this form.
    ''' </summary>
    Dim WebConfig As New dbWebConfigs

#Region " ROTINAS DE LIMPEZA, PERMISSÃO E NEGAÇÃO"

    ''' <summary>
    ''' Returns the form to a no-taxpayer state with every permission denied. Setting Checked to
    ''' False raises the CheckedChanged handlers only when the value changes, so the explicit image
    ''' lines keep the icons right either way.
    ''' </summary>
    Private Sub LimparCampos()
        TxtContribuinte.Clear()
        CmbContribuinte.SelectedValue = -1
        ImgCheckITBI.Visible = False
        ImgErrorITBI.Visible = True
        ImgCheckEscr.Visible = False
        ImgErrorEscr.Visible = True
        ImgCheckEscrFin.Visible = False
        ImgErrorEscrFin.Visible = True
        ImgCheckNota.Visible = False
        ImgErrorNota.Visible = True
        ChkITBI.Checked = False
        ChkEscrituracao.Checked = False
        ChkEscrituracaoBancaria.Checked = False
        ChkNotaFiscal.Checked = False

    End Sub

    ''' <summary>
    ''' Each Permissao/Negacao pair toggles one permission's icons in opposite directions, so the
    ''' check image and the error image are never both visible.
    ''' </summary>
    Private Sub PermissaoITBI()
        ImgCheckITBI.Visible = True
        ImgErrorITBI.Visible = False
    End Sub

    Private Sub NegacaoITBI()
        ImgCheckITBI.Visible = False
        ImgErrorITBI.Visible = True
    End Sub

    Private Sub PermissaoEscrituracao()
        ImgCheckEscr.Visible = True
        ImgErrorEscr.Visible = False
    End Sub

    Private Sub NegacaoEscrituracao()
        ImgCheckEscr.Visible = False
        ImgErrorEscr.Visible = True
    End Sub

    Private Sub PermissaoEscrituracaoFinanceira()
        ImgCheckEscrFin.Visible = True
        ImgErrorEscrFin.Visible = False
    End Sub

    Private Sub NegacaoEscrituracaoFinanceira()
        ImgCheckEscrFin.Visible = False
        ImgErrorEscrFin.Visible = True
    End Sub

    Private Sub PermissaoNota()
        ImgCheckNota.Visible = True
        ImgErrorNota.Visible = False
    End Sub

    Private Sub NegacaoNota()
        ImgCheckNota.Visible = False
        ImgErrorNota.Visible = True
    End Sub

#End Region

#Region "ROTINAS DE  ALIMENTAÇÃO"

    ''' <summary>
    ''' Binds the combo to the taxpayer table, storing the code as the value and showing the name.
    ''' With zero rows the combo is left unbound.
    ''' </summary>
    Private Sub AlimentarComboContribuinte()
        Dim dt As DataTable

        dt = WebConfig.BuscarContribuintesWeb

        If dt.Rows.Count > 0 Then
            CmbContribuinte.DataSource = dt.DefaultView
            CmbContribuinte.ValueMember = "codigo"
            CmbContribuinte.DisplayMember = "nome"
        End If

    End Sub

    ''' <summary>
    ''' Only the first returned row is read. With no row, all four flags are shown as denied. For
    ''' example, code "15" with a row where only ITBI is True leaves just ChkITBI checked. CInt
    ''' throws on non-numeric or empty text, so callers must handle that.
    ''' </summary>
    Private Sub BuscarPermissoes()
        Dim dt_Permissoes As DataTable

        dt_Permissoes = WebConfig.BuscarPermissoes(CInt(TxtContribuinte.Text))

        If dt_Permissoes.Rows.Count > 0 Then

            With dt_Permissoes.Rows(0)
                ' Item returns Object, and each value is converted to Boolean on the call. A
                ' DBNull column makes that conversion throw.
                AlimentarPermissoes(.Item("ITBI"), .Item("Escrituracao"), .Item("EscrituracaoFinanceira"), .Item("NotaFiscal"))
            End With

        Else
            AlimentarPermissoes(False, False, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Sets each checkbox and also calls the icon routine directly, because CheckedChanged does not
    ''' fire when the checkbox already holds the new value.
    ''' </summary>
    Private Sub AlimentarPermissoes(ByVal itbi As Boolean, ByVal escrituracao As Boolean, ByVal escrituracao_financeira As Boolean, ByVal nota As Boolean)
        If itbi Then
            ChkITBI.Checked = True
            PermissaoITBI()
        Else
            ChkITBI.Checked = False
            NegacaoITBI()
        End If

        If escrituracao Then
            ChkEscrituracao.Checked = True
            PermissaoEscrituracao()
        Else
            ChkEscrituracao.Checked = False
            NegacaoEscrituracao()
        End If

        If escrituracao_financeira Then
            ChkEscrituracaoBancaria.Checked = True
            PermissaoEscrituracaoFinanceira()
        Else
            ChkEscrituracaoBancaria.Checked = False
            NegacaoEscrituracaoFinanceira()
        End If

        If nota Then
            ChkNotaFiscal.Checked = True
            PermissaoNota()
        Else
            ChkNotaFiscal.Checked = False
            NegacaoNota()
        End If
    End Sub

#End Region

#Region "EVENTOS"

    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp

        ' Delete clears the selection and resets the whole form to no taxpayer.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedValue = -1
            LimparCampos()
        End If

    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged

        Try

            ' Assigning the text box raises TxtContribuinte_TextChanged, which loads this
            ' taxpayer's permissions. Any exception here is ignored and leaves the text box
            ' unchanged.
            TxtContribuinte.Text = CStr(CmbContribuinte.SelectedValue)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged

        Try

            ' Same copy as in TextChanged, so a code reaches the text box on either event.
            TxtContribuinte.Text = CStr(CmbContribuinte.SelectedValue)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub FrmWeb_PermissaoUsuario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding the combo can raise its selection events, which write a code into the text box.
        ' Calling LimparCampos afterwards clears it, so the form opens with no taxpayer.
        AlimentarComboContribuinte()
        LimparCampos()

    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged

        Try

            If TxtContribuinte.Text = "" Then
                LimparCampos()
            End If

            ' With empty text, CInt in BuscarPermissoes raises and the Catch sets every permission
            ' to denied, so a failed lookup never leaves the previous taxpayer's permissions.
            BuscarPermissoes()

        Catch ex As Exception
            ' Also reached for non-numeric text such as "abc" and for any failure inside
            ' BuscarPermissoes or AlimentarPermissoes, so the checkboxes then show all four as
            ' denied.
            AlimentarPermissoes(False, False, False, False)
        End Try

    End Sub

    Private Sub TxtContribuinte_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.Leave

        Try

            ' Selects the combo item whose value matches the typed code. If the assignment throws,
            ' the form is reset.
            CmbContribuinte.SelectedValue = TxtContribuinte.Text

        Catch ex As Exception
            LimparCampos()
        End Try

    End Sub

    Private Sub ChkITBI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkITBI.CheckedChanged
        ' The four CheckedChanged handlers keep the icons matching the checkbox when the user
        ' toggles it.
        If ChkITBI.Checked Then
            PermissaoITBI()
        Else
            NegacaoITBI()
        End If

    End Sub

    Private Sub ChkEscrituracao_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkEscrituracao.CheckedChanged
        If ChkEscrituracao.Checked Then
            PermissaoEscrituracao()
        Else
            NegacaoEscrituracao()
        End If

    End Sub

    Private Sub ChkEscrituracaoBancaria_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkEscrituracaoBancaria.CheckedChanged
        If ChkEscrituracaoBancaria.Checked Then
            PermissaoEscrituracaoFinanceira()
        Else
            NegacaoEscrituracaoFinanceira()
        End If

    End Sub

    Private Sub ChkNotaFiscal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNotaFiscal.CheckedChanged
        If ChkNotaFiscal.Checked Then
            PermissaoNota()
        Else
            NegacaoNota()
        End If

    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Dim itbi As Boolean = False
        Dim escrituracao As Boolean = False
        Dim escrituracao_financeira As Boolean = False
        Dim nota As Boolean = False
        Dim usuario As Integer = WkCodUsuario
        Dim codigoContribuinte As Integer
        ' Stops before any data access when the text is not an integer, so the later CInt calls on
        ' the same text cannot fail on format.
        If Not Integer.TryParse(TxtContribuinte.Text, codigoContribuinte) Then
            MsgBox("Selecione um contribuinte válido.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The document is read from the taxpayer record and passed to both update and insert.
        Dim documento As String = CStr(WebConfig.BuscarDocumentoContribuinte(TxtContribuinte.Text))
        Dim result As Integer
        Dim podeSalvar As Boolean = True

        'Efetuando carga das booleanas
        If ChkITBI.Checked Then
            itbi = True
        End If

        If ChkEscrituracao.Checked Then
            escrituracao = True
        End If

        If ChkEscrituracaoBancaria.Checked Then
            escrituracao_financeira = True
        End If

        If ChkNotaFiscal.Checked Then
            nota = True
        End If

        Dim dt_contribuinte As DataTable

        ' A numeric taxpayer code must be in TxtContribuinte. It is checked at the start of this
        ' handler, which has no Try.
        dt_contribuinte = WebConfig.BuscarPermissoes(CInt(TxtContribuinte.Text))

        If dt_contribuinte.Rows.Count > 0 Then
            ' An existing row goes through the fiscal-registration check when any of the three
            ' dependent flags is requested now or already stored. Example: stored Escrituracao
            ' True and no fiscal registration means the check runs even if everything is now
            ' unchecked, and podeSalvar becomes False.
            If (escrituracao Or escrituracao_financeira Or nota) Or (dt_contribuinte.Rows(0).Item("Escrituracao") = True) Or (dt_contribuinte.Rows(0).Item("EscrituracaoFinanceira") = True) Or (dt_contribuinte.Rows(0).Item("NotaFiscal") = True) Then

                Dim dt_CadastroFiscal As DataTable

                dt_CadastroFiscal = WebConfig.BuscarCadastroFiscal(CInt(TxtContribuinte.Text))

                If dt_CadastroFiscal.Rows.Count = 0 Then
                    MsgBox("O contribuinte " & TxtContribuinte.Text & " não possui cadastro fiscal.", MsgBoxStyle.Critical)
                    ' ITBI does not depend on the fiscal registration, so only the other three
                    ' flags are forced to False. ITBI is still saved.
                    escrituracao = False
                    escrituracao_financeira = False
                    nota = False
                    podeSalvar = False
                End If

            End If

            ' The row exists, so it is updated with the possibly reduced flags.
            result = CInt(WebConfig.AtualizarPermissao(itbi, escrituracao, escrituracao_financeira, nota, usuario, documento, False))


        Else
            ' With no stored row, only the requested flags decide whether the fiscal registration
            ' is checked.
            If escrituracao Or escrituracao_financeira Or nota Then

                Dim dt_CadastroFiscal As DataTable

                dt_CadastroFiscal = WebConfig.BuscarCadastroFiscal(CInt(TxtContribuinte.Text))

                If dt_CadastroFiscal.Rows.Count = 0 Then
                    MsgBox("O contribuinte " & TxtContribuinte.Text & " não possui cadastro fiscal.", MsgBoxStyle.Critical)
                    escrituracao = False
                    escrituracao_financeira = False
                    nota = False
                    podeSalvar = False
                End If
            End If

            result = CInt(WebConfig.InserirPermissao(itbi, escrituracao, escrituracao_financeira, nota, usuario, documento, False))
        End If

        ' A return of 1 counts as success. podeSalvar False means the save succeeded with the
        ' three dependent flags removed. Any other value is reported as an error.
        If result = 1 And podeSalvar Then
            MsgBox("Permissões atualizadas com sucesso", MsgBoxStyle.Information)
        ElseIf result = 1 And podeSalvar = False Then
            MsgBox("As permissões que não necessitam de cadastro fiscal foram salvas.", MsgBoxStyle.Information)
        Else
            MsgBox("Erro ao tentar atualizar as permmissões.", MsgBoxStyle.Critical)
        End If

        ' Reloads from the database so the checkboxes show what was actually stored, including
        ' flags dropped for lack of a fiscal registration.
        BuscarPermissoes()

    End Sub
#End Region


End Class
