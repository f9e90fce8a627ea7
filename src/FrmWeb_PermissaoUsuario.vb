''' <summary>
''' Lets staff choose a taxpayer by code or by name and set four web permissions. Each permission
''' has a check box and a pair of icons, and the box and icons are kept in step.
''' </summary>
Public Class FrmWeb_PermissaoUsuario

    ''' <summary>
    ''' One data-access object, created with the form, used for every lookup, insert and update
    ''' below.
    ''' </summary>
    Private WebConfig As New dbWebConfigs

    ''' <summary>
    ''' Resets everything to "nothing selected, all denied". Clearing the text box raises
    ''' TxtContribuinte_TextChanged, which calls back into this method once. The second Clear
    ''' changes nothing, so no further event fires.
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
    ''' Each check/error icon pair sits at the same spot in Panel2, so each Permissao/Negacao pair
    ''' shows exactly one of the two. The same pattern repeats for Escrituracao,
    ''' EscrituracaoFinanceira and Nota.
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

    ''' <summary>
    ''' Binds only when rows exist, so an empty result leaves the combo unbound. ValueMember
    ''' "codigo" is what SelectedValue returns and what the selection handlers copy into
    ''' TxtContribuinte.
    ''' </summary>
    Private Sub AlimentarComboContribuinte()
        Dim Tbl As DataTable

        Tbl = WebConfig.BuscarContribuintesWeb

        If Tbl.Rows.Count > 0 Then
            CmbContribuinte.DataSource = Tbl.DefaultView
            CmbContribuinte.ValueMember = "codigo"
            CmbContribuinte.DisplayMember = "nome"
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored permissions for the code in TxtContribuinte. CInt throws on empty or
    ''' non-numeric text. Only the first row is used.
    ''' </summary>
    Private Sub BuscarPermissoes()
        Dim Query As DataRow
        Dim Tbl As DataTable

        Tbl = WebConfig.BuscarPermissoes(CInt(TxtContribuinte.Text))

        If Tbl.Rows.Count > 0 Then
            Query = Tbl.Rows(0)
            AlimentarPermissoes(Query.Item("ITBI"), Query.Item("Escrituracao"), Query.Item("EscrituracaoFinanceira"), Query.Item("NotaFiscal"))
        Else
            ' With no stored row, every box is cleared and its icon set to denied.
            AlimentarPermissoes(False, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Setting Checked raises CheckedChanged only when the value actually changes. The explicit
    ''' Permissao/Negacao calls make the icons correct even when the box already held that value.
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

    ''' <summary>
    ''' Delete in the combo drops the selection and resets the whole screen.
    ''' </summary>
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbContribuinte.KeyUp
        If e.KeyCode = Keys.Delete Then
            '   Deletar combo e limpar campos
            CmbContribuinte.SelectedValue = -1
            Call LimparCampos()
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected code into the text box, which raises TxtContribuinte_TextChanged and
    ''' reloads permissions. Any exception from the assignment is discarded.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The combo is filled first so that LimparCampos runs last. That reset undoes any row the
    ''' binding left selected, so the screen opens with no taxpayer chosen.
    ''' </summary>
    Private Sub FrmWeb_PermissaoUsuario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AlimentarComboContribuinte()
        Call LimparCampos()
    End Sub

    ''' <summary>
    ''' Runs on every change, including each typed character. Empty text clears the screen, and
    ''' BuscarPermissoes then throws on CInt(""); the Catch absorbs that and sets every permission
    ''' to denied, so a failed lookup never leaves the previous taxpayer's permissions on screen.
    ''' </summary>
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As EventArgs) Handles TxtContribuinte.TextChanged

        Try
            If TxtContribuinte.Text = "" Then
                Call LimparCampos()
            End If

            Call BuscarPermissoes()

        Catch ex As Exception
            AlimentarPermissoes(False, False, False, False)
        End Try


    End Sub

    ''' <summary>
    ''' Pushes the typed code back to the combo so both controls show the same taxpayer. If the
    ''' assignment fails, the screen is reset.
    ''' </summary>
    Private Sub TxtContribuinte_Leave(sender As Object, e As EventArgs) Handles TxtContribuinte.Leave
        Try
            CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))
        Catch ex As Exception
            Call LimparCampos()
        End Try
    End Sub

    ''' <summary>
    ''' These four handlers keep each icon pair matching its box, for user clicks and for changes
    ''' made in code alike.
    ''' </summary>
    Private Sub ChkITBI_CheckedChanged(sender As Object, e As EventArgs) Handles ChkITBI.CheckedChanged
        If ChkITBI.Checked Then
            PermissaoITBI()
        Else
            NegacaoITBI()
        End If
    End Sub

    Private Sub ChkEscrituracao_CheckedChanged(sender As Object, e As EventArgs) Handles ChkEscrituracao.CheckedChanged
        If ChkEscrituracao.Checked Then
            PermissaoEscrituracao()
        Else
            NegacaoEscrituracao()
        End If
    End Sub

    Private Sub ChkEscrituracaoBancaria_CheckedChanged(sender As Object, e As EventArgs) Handles ChkEscrituracaoBancaria.CheckedChanged
        If ChkEscrituracaoBancaria.Checked Then
            PermissaoEscrituracaoFinanceira()
        Else
            NegacaoEscrituracaoFinanceira()
        End If
    End Sub

    Private Sub ChkNotaFiscal_CheckedChanged(sender As Object, e As EventArgs) Handles ChkNotaFiscal.CheckedChanged
        If ChkNotaFiscal.Checked Then
            PermissaoNota()
        Else
            NegacaoNota()
        End If
    End Sub

    ''' <summary>
    ''' Reads the four boxes, updates the existing row or inserts a new one, reports the outcome,
    ''' then reloads from the database so the screen shows what was stored.
    ''' </summary>
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click

        Dim Tbl As DataTable
        Dim permissao_itbi As Boolean = False
        Dim permissao_escrituracao As Boolean = False
        Dim permissao_escrituracao_financeira As Boolean = False
        Dim permissao_nota As Boolean = False
        ' The code of the logged-in staff user, sent with the save.
        Dim usuario As Integer = CadSis.WkCodUsuario
        Dim Execucao As Integer
        Dim STATUS As Boolean = True

        If Not Integer.TryParse(TxtContribuinte.Text, Nothing) Then
            MsgBox("Selecione um contribuinte válido.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim documento As String = WebConfig.BuscarDocumentoContribuinte(TxtContribuinte.Text)

        '   Definir permissões
        If ChkITBI.Checked Then permissao_itbi = True
        If ChkEscrituracao.Checked Then permissao_escrituracao = True
        If ChkEscrituracaoBancaria.Checked Then permissao_escrituracao_financeira = True
        If ChkNotaFiscal.Checked Then permissao_nota = True

        '   Checar se contribuinte já possui permissões existentes
        Tbl = WebConfig.BuscarPermissoes(CInt(TxtContribuinte.Text))

        If Tbl.Rows.Count > 0 Then

            ' For an existing row, the fiscal check runs if any of the three fiscal permissions is
            ' being granted or is already stored as granted. Example: stored Escrituracao = True
            ' and all boxes unchecked still triggers the check.
            If permissao_escrituracao Or permissao_escrituracao_financeira Or permissao_nota Or Tbl.Rows(0).Item("Escrituracao") = True Or Tbl.Rows(0).Item("EscrituracaoFinanceira") = True Or Tbl.Rows(0).Item("NotaFiscal") = True Then
                Dim tblFiscal As DataTable = WebConfig.BuscarCadastroFiscal(CInt(TxtContribuinte.Text))

                ' Without a fiscal registration, the three fiscal permissions are forced to False
                ' and STATUS marks a partial save, so ITBI is still written.
                If Not tblFiscal.Rows.Count > 0 Then
                    MsgBox("O contribuinte " & TxtContribuinte.Text & " não possui cadastro fiscal.", MsgBoxStyle.Critical)
                    permissao_escrituracao = False
                    permissao_escrituracao_financeira = False
                    permissao_nota = False
                    STATUS = False
                End If

            End If

            '   Atualizar as permissões já existentes
            Execucao = WebConfig.AtualizarPermissao(permissao_itbi, permissao_escrituracao, permissao_escrituracao_financeira, permissao_nota, usuario, documento, False)
        Else

            ' A new row has nothing stored yet, so only the requested fiscal permissions trigger
            ' the check.
            If permissao_escrituracao Or permissao_escrituracao_financeira Or permissao_nota Then
                Dim tblFiscal As DataTable = WebConfig.BuscarCadastroFiscal(CInt(TxtContribuinte.Text))

                If Not tblFiscal.Rows.Count > 0 Then
                    MsgBox("O contribuinte " & TxtContribuinte.Text & " não possui cadastro fiscal.", MsgBoxStyle.Critical)
                    permissao_escrituracao = False
                    permissao_escrituracao_financeira = False
                    permissao_nota = False
                    STATUS = False
                End If

            End If

            '   Inserir as novas permissões (caso não existam as atualizar)
            Execucao = WebConfig.InserirPermissao(permissao_itbi, permissao_escrituracao, permissao_escrituracao_financeira, permissao_nota, usuario, documento, False)

        End If


        ' Only a return of 1 counts as saved. STATUS then chooses between the full-success message
        ' and the partial one; any other value reports an error.
        If Execucao = 1 And STATUS = True Then
            MsgBox("Permissões atualizadas com sucesso", MsgBoxStyle.Information)
        ElseIf Execucao = 1 And Not STATUS = True Then
            MsgBox("As permissões que não necessitam de cadastro fiscal foram salvas.", MsgBoxStyle.Information)
        Else
            MsgBox("Erro ao tentar atualizar as permmissões.", MsgBoxStyle.Critical)
        End If

        '   Atualizar exibição
        Call BuscarPermissoes()

    End Sub


End Class
