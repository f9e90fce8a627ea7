''' <summary>
''' Collects debt-lookup filters and hands them, with the chosen status and update options, to the
''' single objConsulta_Parc object, which does all querying, grid filling and clearing for the form.
''' The contributor code box and contributor combo mirror each other through their change handlers.
''' The status radio buttons decide whether the update group (date, correction, fine, interest) is
''' enabled. Detail and print both act on results already in GridItens, so a search must run first.
''' At load, a value placed in the hidden TxtConsulta before the form loads preselects that system
''' and resolves the contributor from the registration field.
''' </summary>
Public Class FrmConsulta_Parc

    ''' <summary>
    ''' Created with the form and shared by every handler below, so lookups, search, detail,
    ''' clearing and printing all work on the same instance.
    ''' </summary>
    Protected objConsulta_Parc As New dbConsulta_Parc()

    Private Sub TxtContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress

        ' The same filter is repeated for each numeric box: the typed character's code goes
        ' through ValidaTextBox.SoNumeros, and a result of 0 marks the key as handled so it never
        ' reaches the textbox.
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles TxtContribuinte.LostFocus
        Dim WkNumero As String
        If Not TxtContribuinte.Text = ("") Then
            ' CInt is safe here only because the KeyPress filter keeps the box numeric; an empty
            ' result from BuscaContribuinte is taken as found, and any other text rejects the
            ' number.
            WkNumero = objConsulta_Parc.BuscaContribuinte(CInt(TxtContribuinte.Text))
            If WkNumero = ("") Then
                ' Selecting the matching combo item fires the combo's change handlers, which write
                ' the same value back into this textbox.
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ("")
                TxtContribuinte.Focus()
            End If
        End If
    End Sub
    Private Sub TxtContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = ("") Then
            ' Clearing the code box also clears the combo selection, so the two never disagree
            ' when the code is erased.
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub
    Private Sub CmbContribuinte_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' Releasing Delete clears both the combo and the code box together.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ("")
        End If
    End Sub


    Private Sub CmbContribuinte_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Any exception while copying SelectedValue into the textbox is swallowed and leaves
            ' the textbox unchanged.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch eAle As Exception
            Return
        End Try
    End Sub
    Private Sub TxtAno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCodSubDivida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The search runs on the UI thread, so Refresh forces the loading picture to paint before
        ' the blocking call and again to erase it afterwards.
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()
        ' The seventh argument is always 0, since the form has no field for it; the three radio
        ' states and three update checkboxes are passed even when the update group is disabled.
        objConsulta_Parc.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, 0, TxtCodSubDivida.Text, RaTodos.Checked, RaPago.Checked, RaReceber.Checked, TxtVencimento.Text, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked)
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub

    Private Sub CmbSistema_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1

        End If
    End Sub

    Private Sub RaReceber_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RaReceber.CheckedChanged
        GroupAtualiza.Enabled = True
        LblDebito.Text = "Débitos em Aberto"
    End Sub

    Private Sub RaPago_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RaPago.CheckedChanged
        GroupAtualiza.Enabled = False
        LblDebito.Text = "Débitos Pagos"
    End Sub

    Private Sub RaTodos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RaTodos.CheckedChanged
        GroupAtualiza.Enabled = False
        LblDebito.Text = "Débitos em Aberto/Pagos"
    End Sub

    Private Sub CmbSistema_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbSistema.SelectedIndexChanged

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        objConsulta_Parc.Limpar()
        PainelDetalhar.Visible = False
        TxtContribuinte.Focus()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' Works as a toggle: the first click loads and shows the detail panel, the next one hides
        ' it.
        If PainelDetalhar.Visible = False Then
            Dim WkSistema As Integer
            Dim WkCadastro As Double
            Dim WkAno As Integer
            Dim WkMes As Integer
            Dim WkParcela As Integer
            Dim Wkdivida As Integer
            Dim Wksubdivida As Integer
            ' With no rows there is no current row to read, so nothing is loaded and the panel
            ' stays hidden.
            If GridItens.Rows.Count > 0 Then
                ' Cells are read by column name from the selected row and implicitly converted to
                ' the declared numeric types before being passed to AlimentaDetalhes.
                WkSistema = GridItens.CurrentRow.Cells("sistema").Value
                WkCadastro = GridItens.CurrentRow.Cells("cadastro").Value
                WkAno = GridItens.CurrentRow.Cells("ano").Value
                WkMes = GridItens.CurrentRow.Cells("mes").Value
                WkParcela = GridItens.CurrentRow.Cells("parcela").Value
                Wkdivida = GridItens.CurrentRow.Cells("cddivida").Value
                Wksubdivida = GridItens.CurrentRow.Cells("cdsubdivida").Value
                objConsulta_Parc.AlimentaDetalhes(WkSistema, WkCadastro, WkAno, WkMes, WkParcela, Wkdivida, Wksubdivida)
                PainelDetalhar.Visible = True
            End If
        Else
            PainelDetalhar.Visible = False
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim WkBalcao As String = ""
        Dim WkCorrecao As String = ""
        Dim WkMulta As String = ""
        Dim WkJuros As String = ""
        If GridItens.Rows.Count > 0 Then
            ' The current user's previous report data is deleted before GravaExtrato writes the
            ' new extract, so the report only sees this run's rows.
            objConsulta_Parc.DeletaDados(CadSis.WkCodUsuario)
            WkBalcao = objConsulta_Parc.GravaExtrato(TxtVencimento.Text)
            ' GravaExtrato returns the text "Erro" on failure; any other value is later converted
            ' with CInt and used as the generation code parameter.
            If Not WkBalcao = ("Erro") Then
                Dim rel As New Stimulsoft.Report.StiReport
                rel.Load(CadSis.wk_caminho_rel & "\rel_consulta_geral.mrt")
                ' The data sources saved in the report file are replaced with a single SQL source
                ' named fonte_dados built from CadSis.rel_caminho.
                rel.Dictionary.Databases.Clear()
                rel.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
                rel.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
                If RaTodos.Checked = True Then
                    rel.Dictionary.Variables("tipo_consulta").Value = "Todos"
                End If
                If RaPago.Checked = True Then
                    rel.Dictionary.Variables("tipo_consulta").Value = "Pago"
                End If
                ' Only the open-debts option fills the atualizado variable; for example, Correção
                ' and Juros checked and Multa unchecked give "Corre: S Multa: N Juros: S" followed
                ' by the update date.
                If RaReceber.Checked = True Then
                    If ChCorrecao.Checked = True Then
                        WkCorrecao = "S"
                    Else
                        WkCorrecao = "N"
                    End If
                    If ChMulta.Checked = True Then
                        WkMulta = "S"
                    Else
                        WkMulta = "N"
                    End If
                    If ChJuros.Checked = True Then
                        WkJuros = "S"
                    Else
                        WkJuros = "N"
                    End If
                    rel.Dictionary.Variables("tipo_consulta").Value = "à Receber"
                    rel.Dictionary.Variables("atualizado").Value = "Corre: " & WkCorrecao & " Multa: " & WkMulta & " Juros: " & WkJuros & "   Valot Atualizado até: " & TxtVencimento.Text
                End If
                ' The user code and generation code passed here let the report pick out the rows
                ' written by GravaExtrato.
                rel("wuser") = CadSis.WkCodUsuario
                rel("wcodigogeracao") = CInt(WkBalcao)

                ' The report must be compiled after its variables and parameters are set and
                ' before it is shown.
                rel.Compile()
                rel.Show()
            Else
                MsgBox("Erro na geração do relatório!")
            End If
        Else
            MsgBox("Dívida Não Encontrada!")
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCadastro.LostFocus
        Dim wkcontribuinte As Integer
        ' Both a system and a registration number are needed; a result of 0 is treated as no match
        ' and leaves the contributor fields untouched.
        If CmbSistema.Text <> ("") And TxtCadastro.Text <> ("") Then
            wkcontribuinte = objConsulta_Parc.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text))
            If wkcontribuinte <> 0 Then
                TxtContribuinte.Text = wkcontribuinte
                CmbContribuinte.SelectedValue = wkcontribuinte
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMes_LostFocus(sender As Object, e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' Text that CDbl cannot convert, including an empty box, raises an exception that the
            ' empty Catch swallows, so the box is left as is; values such as 0 or 13 are cleared
            ' with a message.
            If CDbl(TxtMes.Text) < 1 OrElse CDbl(TxtMes.Text) > 12 OrElse CDbl(TxtMes.Text) = 0 Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", MsgBoxStyle.Information)
            End If
        Catch
        End Try

    End Sub

    Private Sub FrmConsulta_Parc_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim WkNumero As Integer
        ' The combos are filled before any SelectedValue assignment below so the value can match a
        ' list item.
        objConsulta_Parc.AlimentaContribuinte()
        objConsulta_Parc.AlimentaSistema()
        If TxtConsulta.Text = ("") Then
            objConsulta_Parc.Limpar()
        Else
            CmbSistema.SelectedValue = CInt(TxtConsulta.Text)
            objConsulta_Parc.Limpar1()
            RaReceber.Checked = True
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True
            ' CDbl assumes TxtCadastro holds numeric text after Limpar1 runs; it throws on
            ' anything else.
            WkNumero = objConsulta_Parc.BuscaContribuinteCadastro(CInt(CmbSistema.SelectedValue), CDbl(TxtCadastro.Text))
            If WkNumero <> 0 Then
                TxtContribuinte.Text = WkNumero
                CmbContribuinte.SelectedValue = WkNumero
            End If
            ' Clearing the hidden field means a later load without a new value goes through the
            ' plain Limpar path.
            TxtConsulta.Text = ""
        End If
    End Sub
    Private Sub CmbContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Mirrors the SelectedIndexChanged handler, so text typed into the combo also updates
            ' the code box, with failures swallowed the same way.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch eAle As Exception
            Return
        End Try
    End Sub


End Class
