' Event handlers for a property-tax (IPTU) registration form that keep code boxes and their combo
' boxes in step, launch related forms, and pass loading and clearing work to objCadastro_Iptu.
' Each code box and its combo feed each other: editing a code sets the combo's SelectedValue, and
' a combo text change writes its SelectedValue back into the code box. Several buttons act only
' when TxtCadastro holds a registration, and they pass that code into the form they open. Changes
' to the linked-property grid set Wvinculo to "S".
Partial Public Class FrmCadastro_Iptu
    Inherits System.Windows.Forms.Form

#Region "Eventos Basicos"

    ''' <summary>
    ''' Opens the observations dialog modally, but only when a registration is loaded. The system
    ''' code 2 is the same value that importaPDF_Click marks as IPTU.
    ''' </summary>
    Private Sub btObservacoes_Click(sender As System.Object, e As System.EventArgs) Handles btObservacoes.Click
        If TxtCadastro.Text <> "" Then
            ' The integer 2 is implicitly converted to the string "2".
            FrmObservacoes.TxtSistema.Text = 2
            FrmObservacoes.TxtCadastro.Text = TxtCadastro.Text

            FrmObservacoes.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Copies the inscription lot into the deed lot on entry only while the deed lot is empty, so a
    ''' value the user typed is never overwritten.
    ''' </summary>
    Private Sub TxtLote_Escritura_GotFocus(sender As Object, e As System.EventArgs) Handles TxtLote_Escritura.GotFocus
        If TxtLote_Inscricao.Text <> "" And TxtLote_Escritura.Text = "" Then
            TxtLote_Escritura.Text = TxtLote_Inscricao.Text
        End If
    End Sub

    Private Sub TxtLote_Escritura_TextChanged(sender As Object, e As System.EventArgs) Handles TxtLote_Escritura.TextChanged

    End Sub

    Private Sub PainelConsulta_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PainelConsulta.Paint

    End Sub

    Private Sub TxtCadastro_TextChanged(sender As Object, e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

    Private Sub TxtConsCadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' A zero result from SoNumeros marks the key as rejected, and setting e.Handled keeps that
        ' character out of the box.
        Dim KeyAscii As Short = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TxtConsCadastro_TextChanged(sender As Object, e As System.EventArgs)
    End Sub
#End Region

    Private Sub TxtSocio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSocio.KeyPress
        Dim KeyAscii As Short = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A partner code typed in the box selects its combo entry only when focus leaves, not on every
    ''' keystroke.
    ''' </summary>
    Private Sub TxtSocio_LostFocus(sender As Object, e As System.EventArgs) Handles TxtSocio.LostFocus
        If TxtSocio.Text <> "" Then
            CmbSocio.SelectedValue = TxtSocio.Text
        End If
    End Sub

    Private Sub TxtSocio_TextChanged(sender As Object, e As System.EventArgs) Handles TxtSocio.TextChanged
        ' Emptying the code also clears the combo by assigning -1 as its selected value, so a
        ' stale partner does not stay selected.
        If TxtSocio.Text = "" Then
            CmbSocio.SelectedValue = -1
        End If
    End Sub


    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub CmbCodigo_Isencao_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbCodigo_Isencao.SelectedIndexChanged


    End Sub



    ''' <summary>
    ''' SelectionChangeCommitted fires only on a user's choice, not on programmatic changes, so
    ''' loading a record does not trigger the prompt. The requirement form opens non-modally with
    ''' the current registration code.
    ''' </summary>
    Private Sub CmbCodigo_Isencao_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles CmbCodigo_Isencao.SelectionChangeCommitted
        If CmbCodigo_Isencao.Text <> "" Then
            If MsgBox("Deseja Emitir Requerimento de Isenção?", MsgBoxStyle.YesNo) = vbYes Then
                FrmRequerimento.TxtCadastro.Text = TxtCadastro.Text
                FrmRequerimento.Show()
            End If
        End If
    End Sub


    Private Sub CmbLogradouro_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CmbLogradouro.SelectedValueChanged

        Try

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ToolBotoes_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolBotoes.ItemClicked

    End Sub


    Private Sub btFichaCadastro_Click(sender As System.Object, e As System.EventArgs) Handles btFichaCadastro.Click
        If TxtCadastro.Text <> "" Then
            ' The same registration goes into both the start and end codes, so the report range
            ' covers exactly this one property for the current exercise.
            FrmRelCadastroImobiliario.TxtExercicio.Text = TxtExercicio.Text

            FrmRelCadastroImobiliario.TxtCodigoIni.Text = TxtCadastro.Text
            FrmRelCadastroImobiliario.TxtCodigoFin.Text = TxtCadastro.Text
            FrmRelCadastroImobiliario.StartPosition = FormStartPosition.CenterScreen
            FrmRelCadastroImobiliario.Show()
            FrmRelCadastroImobiliario.Focus()
        End If
    End Sub


    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' Copies the current contributor's name and code into the compromissary fields.
        If CmbContribuinte.Text <> "" Then
            TxtCompromissario.Text = CmbContribuinte.Text
            TxtCodigoCompromissario.Text = TxtContribuinte.Text
        End If
    End Sub


    Private Sub CmbContribuinte_TextChanged(sender As Object, e As System.EventArgs) Handles CmbContribuinte.TextChanged
        ' If the combo's SelectedValue cannot be converted to text, the exception is caught and
        ' the code box is emptied instead.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            TxtContribuinte.Text = ""
        End Try
    End Sub


    Private Sub CmbLogradouro_TextChanged(sender As Object, e As System.EventArgs) Handles CmbLogradouro.TextChanged
        ' Writes the chosen street's code, then reloads the section and face lists for the current
        ' exercise and that street. Any exception is swallowed, so a failed load leaves the form
        ' unchanged and shows no message.
        Try
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue

            If TxtCod_Logradouro.Text <> "" Then
                objCadastro_Iptu.CarregaSecao(TxtExercicio.Text, TxtCod_Logradouro.Text)
                objCadastro_Iptu.CarregaFace(TxtExercicio.Text, TxtCod_Logradouro.Text)
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtAdcContribuinte_Click(sender As System.Object, e As System.EventArgs) Handles BtAdcContribuinte.Click

        ' Opens the contributor form modally; nothing here refreshes the contributor combo
        ' afterwards.
        FrmContribuinte.ShowDialog()

    End Sub

    Private Sub importaPDF_Click(sender As System.Object, e As System.EventArgs) Handles importaPDF.Click

        If TxtCadastro.Text <> "" Then
            FrmImporta_PDF.txtCadastro.Text = TxtCadastro.Text
            FrmImporta_PDF.txtSistema.Text = 2 'aqui inseri o sistema que sera 2 = IPTU
            FrmImporta_PDF.ShowDialog()
        End If


    End Sub


    Private Sub GridConsulta_DoubleClick(sender As Object, e As System.EventArgs) Handles GridConsulta.DoubleClick
        ' Acts only when the search grid has rows. Carregar fills the form first, then BotaoInicio
        ' resets the toolbar and frame, and the search panel is hidden so the loaded record shows.
        If GridView1.RowCount > 0 Then
            Carregar()
            CadSis.BotaoInicio(ToolBotoes, Frame)
            btObservacoes.Enabled = True
            PainelConsulta.Visible = False
            btDuplicar.Enabled = True
            btObservacoes.Enabled = True
        End If
    End Sub

    Private Sub GridConsulta_Click(sender As Object, e As System.EventArgs) Handles GridConsulta.Click

    End Sub

    Private Sub TxtCodigoCompromissario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoCompromissario.KeyPress
        Dim KeyAscii As Short = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty name from BuscaNomeCompromissario means the code matched no one, so the code is
    ''' cleared as well, leaving no code without a name.
    ''' </summary>
    Private Sub TxtCodigoCompromissario_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCodigoCompromissario.LostFocus
        If TxtCodigoCompromissario.Text <> "" Then
            TxtCompromissario.Text = objCadastro_Iptu.BuscaNomeCompromissario(TxtCodigoCompromissario.Text)
            If TxtCompromissario.Text = "" Then
                TxtCodigoCompromissario.Text = ""
            End If
        End If

    End Sub


    Private Sub btHistoricoContribuinte_Click(sender As System.Object, e As System.EventArgs) Handles btHistoricoContribuinte.Click

        ' Passes the registration and the street text to the contributor history dialog.
        If TxtCadastro.Text <> "" Then
            FrmIptuHistoricoContribuinte.TxtCadastro.Text = TxtCadastro.Text
            FrmIptuHistoricoContribuinte.TxtLocalizacao.Text = CmbLogradouro.Text

            FrmIptuHistoricoContribuinte.ShowDialog()
        End If

    End Sub


    Private Sub txtValorReferência_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtValorReferência.TextChanged
        ' Reformats the box as currency on every change.
        Utils.TextBoxMoeda(txtValorReferência)
    End Sub

    ''' <summary>
    ''' Opens the contributor search, not a print routine. An empty or Nothing code means nothing
    ''' was chosen, so focus returns to the contributor code.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click

        Dim f = New FrmPesquisaContribuinte
        Dim R = f.ShowDialog
        Dim Codigo = f.codContrib
        If Codigo = Nothing Or Codigo = "" Then
            TxtContribuinte.Focus()
        Else
            ' When the search flags a new contributor, AlimentaContribuinte runs before the code
            ' is selected, so the combo's list is refreshed before its SelectedValue is set.
            If f.WNOVO = "S" Then
                objCadastro_Iptu.AlimentaContribuinte()
            End If
            TxtContribuinte.Text = Codigo
            CmbContribuinte.SelectedValue = Codigo
        End If
        ' The form is disposed only after codContrib and WNOVO have been read.
        f.Dispose()
    End Sub



    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Dim f = New FrmPesquisaContribuinteVinculo
        f.TxtCadastro.Text = TxtCadastro.Text
        f.TxtContribuinte.Text = TxtContribuinte.Text
        f.TxtNome.Text = CmbContribuinte.Text
        ' The address is composed as "code-street, number", for example "15-Main St, 120".
        f.TxtEndereco.Text = TxtCod_Logradouro.Text & "-" & CmbLogradouro.Text & ", " & TxtNumero.Text
        f.LblOrigem.Text = "IPTU"
        f.LblDescricao.Text = "Cadastro Agua\Esgoto"

        Dim R = f.ShowDialog
        Dim Codigo = f.codContrib
        ' Codigo is read before Dispose, so releasing the form here does not lose the result.
        f.Dispose()
        If Codigo = Nothing Or Codigo = "" Then
            TxtCadastroImobiliario.Focus()
        Else
            TxtCadastroImobiliario.Text = Codigo
            ' Loads the chosen registration's data into the link fields right away, without
            ' waiting for TxtCadastroImobiliario to lose focus.
            objCadastro_Iptu.CarregarCadImobiliario(TxtCadastroImobiliario.Text)
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Removes the selected link row and sets Wvinculo to "S" to mark the link list as changed.
        If GridVinculo.Rows.Count > 0 Then
            Wvinculo = "S"
            GridVinculo.Rows.Remove(GridVinculo.CurrentRow)
        End If

    End Sub


    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' The checks run in order: a registration must be loaded, then the linked registration and
        ' its address must be present. A contributor mismatch only asks for confirmation and does
        ' not block.
        If TxtCadastro.Text = "" Then
            MsgBox("Favor Selecionar uma Ligação!")
            Exit Sub
        End If
        If TxtCadastroImobiliario.Text = "" Or TxtEndImob.Text = "" Then
            MsgBox("Cadastro Imobiliário Inválido!")
            Exit Sub
        End If
        If TxtContriImob.Text <> TxtContribuinte.Text Then
            If MsgBox("Código do contribuinte da ligação selecionada diferente do contribuinte do imovel, Deseja Continuar?", MsgBoxStyle.YesNo) = vbNo Then
                Exit Sub
            End If
        End If

        Wvinculo = "S"
        ' Wvinculo is set before AdicionaItem appends the registration and address to the link
        ' list.
        objCadastro_Iptu.AdicionaItem(TxtCadastroImobiliario.Text, TxtEndImob.Text)
        ' Emptying the box fires TxtCadastroImobiliario_TextChanged, which also calls
        ' LimparImobiliario before the explicit call below.
        TxtCadastroImobiliario.Text = ""
        objCadastro_Iptu.LimparImobiliario()

    End Sub

    Private Sub TxtCadastroImobiliario_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtCadastroImobiliario.TextChanged
        ' Clearing the linked registration code clears the fields that depend on it.
        If TxtCadastroImobiliario.Text = "" Then
            objCadastro_Iptu.LimparImobiliario()
        End If

    End Sub

    Private Sub TxtCadastroImobiliario_LostFocus(sender As Object, e As System.EventArgs) Handles TxtCadastroImobiliario.LostFocus
        ' Looks up the linked registration only when focus leaves the box and it holds a code.
        If TxtCadastroImobiliario.Text <> "" Then
            objCadastro_Iptu.CarregarCadImobiliario(TxtCadastroImobiliario.Text)
        End If
    End Sub

    Private Sub TxtCadastroImobiliario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroImobiliario.KeyPress
        Dim KeyAscii As Short = ValidaTextBox.SoNumeros(Asc(e.KeyChar))
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub btConsLogr_Click(sender As System.Object, e As System.EventArgs) Handles btConsLogr.Click

        ' Follows the same pattern as the contributor search. A new street triggers
        ' AlimentaLogradouro before the combo selects the code, and focus moves to the house
        ' number once a street is chosen.
        Dim f = New FrmPesquisaLogradouro
        Dim R = f.ShowDialog
        Dim Codigo = f.codContrib
        If Codigo = Nothing Or Codigo = "" Then
            CmbLogradouro.Focus()
        Else
            If f.WNOVO = "S" Then
                objCadastro_Iptu.AlimentaLogradouro()
            End If
            TxtCod_Logradouro.Text = Codigo
            CmbLogradouro.SelectedValue = Codigo
            TxtNumero.Focus()
        End If
        f.Dispose()
    End Sub

    Private Sub TxtCodigoCompromissario_TextChanged(sender As Object, e As System.EventArgs) Handles TxtCodigoCompromissario.TextChanged

    End Sub
End Class
