Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic.PowerPacks
Partial Public Class FrmCadastro_Iptu
    Inherits System.Windows.Forms.Form

#Region "Controle Dados"
    ''' <summary>
    ''' Lets only the keys that pass ValidaTextBox.SoNumeros reach the box. The character code goes
    ''' in, and a result of 0 marks the keystroke as handled, so the TextBox never inserts it. The
    ''' same pattern repeats for every code and value field below.
    ''' </summary>
    Private Sub TxtFrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFrente.KeyPress
        Dim key As Int16
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVlrVenalTerritorial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVlrVenalTerritorial.KeyPress
        Dim key As Int16
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtVlrVenalPredial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVlrVenalPredial.KeyPress
        Dim key As Int16
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim key As Int16
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub


#End Region

#Region "Botões"

    ''' <summary>
    ''' Maps Ctrl shortcuts onto the toolbar buttons through PerformClick, so each shortcut runs the
    ''' same handler as clicking that button. Returning True stops Windows Forms from processing the
    ''' key any further. For example, Ctrl+S arrives as Keys.Control Or Keys.S and runs BtSalvar's
    ''' click.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef m As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Control Or Keys.N
                Me.BtNovo.PerformClick()
                Return True

            Case Keys.Control Or Keys.S
                Me.BtSalvar.PerformClick()
                Return True

            Case Keys.Control Or Keys.X
                Me.BtCancela.PerformClick()
                Return True

            Case Keys.Control Or Keys.A
                Me.BtAlterar.PerformClick()
                Return True

            Case Keys.Control Or Keys.F
                Me.BtPrimeiro.PerformClick()
                Return True

            Case Keys.Control Or Keys.E
                Me.BtAnterior.PerformClick()
                Return True

            Case Keys.Control Or Keys.G
                Me.BtProximo.PerformClick()
                Return True

            Case Keys.Control Or Keys.H
                Me.BtUltimo.PerformClick()
                Return True


            ' keyData must equal exactly Keys.Tab here, so Shift+Tab falls into Case Else and
            ' returns False. Plain Tab is swallowed when focus is on a ShapeContainer or on the
            ' form itself, or on a TextBox while BtNovo is enabled. Otherwise the base class moves
            ' focus as usual.
            Case Keys.Tab
                Select Case True
                    Case TypeOf ActiveControl Is ShapeContainer And keyData = Keys.Tab
                        Return True
                    Case TypeOf ActiveControl Is Form And keyData = Keys.Tab
                        Return True
                    Case TypeOf ActiveControl Is TextBox And keyData = Keys.Tab And Me.BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select

            ' The four arrow cases follow one rule. The key is swallowed on a ShapeContainer, or
            ' on a TextBox while BtNovo is enabled, and otherwise goes to the base class.
            Case Keys.Up '- TECLA PARA CIMA
                Select Case True
                    Case TypeOf ActiveControl Is ShapeContainer And keyData = Keys.Up
                        Return True
                    Case TypeOf ActiveControl Is TextBox And keyData = Keys.Up And Me.BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select

            Case Keys.Down '- TECLA PARA BAIXO
                Select Case True
                    Case TypeOf ActiveControl Is ShapeContainer And keyData = Keys.Down
                        Return True
                    Case TypeOf ActiveControl Is TextBox And keyData = Keys.Down And Me.BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select

            Case Keys.Left '- TECLA PARA ESQUERDA
                Select Case True
                    Case TypeOf ActiveControl Is ShapeContainer And keyData = Keys.Left
                        Return True
                    Case TypeOf ActiveControl Is TextBox And keyData = Keys.Left And Me.BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select

            Case Keys.Right '- TECLA PARA DIREITA
                Select Case True
                    Case TypeOf ActiveControl Is ShapeContainer And keyData = Keys.Right
                        Return True
                    Case TypeOf ActiveControl Is TextBox And keyData = Keys.Right And Me.BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select

            ' Any other key combination is passed to the base implementation.
            Case Else
                Return MyBase.ProcessCmdKey(m, keyData)
        End Select
    End Function

#End Region

#Region "Guia Territoriais"

    ''' <summary>
    ''' Each text change hands the box to TextBoxMoeda, which shows the total value as currency.
    ''' txtValorReferência uses the same routine.
    ''' </summary>
    Private Sub TxtVenalTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVenalTotal.TextChanged
        TextBoxMoeda(TxtVenalTotal)
    End Sub

#End Region

#Region "Observacoes"
    Private Sub btObservacoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btObservacoes.Click


        ' Notes can only be opened for a loaded registration. With an empty code the click does
        ' nothing. The notes form is shown modally, so this form waits until it closes.
        If TxtCadastro.Text <> "" Then
            FrmObservacoes.TxtSistema.Text = 2    '' O sistema sempre sera 2 por ser sobre IPTU
            FrmObservacoes.TxtCadastro.Text = TxtCadastro.Text
            FrmObservacoes.ShowDialog()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Pre-fills the deed lot from the inscription lot only when the deed lot is still empty, so a
    ''' value the user typed is never overwritten. For example, inscription "12" with an empty deed
    ''' field gives "12". If the deed field already holds "14", it is left as "14".
    ''' </summary>
    Private Sub TxtLote_Escritura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles TxtLote_Escritura.GotFocus

        If TxtLote_Inscricao.Text <> "" And TxtLote_Escritura.Text = "" Then
            TxtLote_Escritura.Text = TxtLote_Inscricao.Text
        End If

    End Sub

    Private Sub TxtLote_Escritura_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLote_Escritura.TextChanged

    End Sub

    Private Sub PainelConsulta_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PainelConsulta.Paint

    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged

    End Sub

#Region "Objetos Consultar"
    ''' <summary>
    ''' Applies the same digit filter to the consultation code box. Unlike the neighbouring
    ''' handlers, it carries no Handles clause.
    ''' </summary>
    Private Sub TxtConsCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Int16
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
#End Region

    Private Sub TxtSocio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSocio.KeyPress
        Dim key As Int16
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' When focus leaves a non-empty partner code, that code is pushed into CmbSocio.SelectedValue
    ''' so the combo shows the matching partner.
    ''' </summary>
    Private Sub TxtSocio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSocio.LostFocus

        If TxtSocio.Text <> "" Then
            CmbSocio.SelectedValue = CInt(Val(TxtSocio.Text))
        End If

    End Sub

    ''' <summary>
    ''' Emptying the partner code pushes -1 into CmbSocio.SelectedValue, so the combo no longer
    ''' keeps the earlier partner.
    ''' </summary>
    Private Sub TxtSocio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSocio.TextChanged

        If TxtSocio.Text = "" Then
            CmbSocio.SelectedValue = -1
        End If

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub

    Private Sub GridItens_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub CmbCodigo_Isencao_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCodigo_Isencao.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user picks an item, not when code sets the
    ''' selection. Loading a record therefore never raises the exemption prompt. On Yes, the request
    ''' form gets the current registration code and opens modelessly.
    ''' </summary>
    Private Sub CmbCodigo_Isencao_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CmbCodigo_Isencao.SelectionChangeCommitted

        If CmbCodigo_Isencao.Text <> "" Then

            If MsgBox("Deseja Emitir Requerimento de Isenção?", vbYesNo) = vbYes Then
                FrmRequerimento.TxtCadastro.Text = TxtCadastro.Text
                FrmRequerimento.Show()
            End If

        End If

    End Sub

    Private Sub CmbLogradouro_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogradouro.SelectedValueChanged
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolBotoes_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolBotoes.ItemClicked

    End Sub

#Region "Relatorio Cadastro"

    ''' <summary>
    ''' Passes the same registration code as both the start and the end of the report range, so the
    ''' report covers only this registration for the chosen exercise year. The report form is
    ''' centred, shown modelessly and brought to the front.
    ''' </summary>
    Private Sub btFichaCadastro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFichaCadastro.Click

        If TxtCadastro.Text <> "" Then

            FrmRelCadastroImobiliario.TxtExercicio.Text = TxtExercicio.Text
            FrmRelCadastroImobiliario.TxtCodigoIni.Text = TxtCadastro.Text
            FrmRelCadastroImobiliario.TxtCodigoFin.Text = TxtCadastro.Text
            FrmRelCadastroImobiliario.StartPosition = FormStartPosition.CenterScreen
            FrmRelCadastroImobiliario.Show()
            FrmRelCadastroImobiliario.Focus()

        End If


    End Sub

#End Region

    ''' <summary>
    ''' Copies the selected taxpayer's name and code into the compromissary fields. Nothing happens
    ''' when the taxpayer combo is empty.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click

        If CmbContribuinte.Text <> "" Then

            TxtCompromissario.Text = CmbContribuinte.Text
            TxtCodigoCompromissario.Text = TxtContribuinte.Text

        End If

    End Sub

    ''' <summary>
    ''' Mirrors the combo's selected value into the taxpayer code box. If reading or converting
    ''' SelectedValue throws, the box is cleared instead of keeping a stale code.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged

        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception
            TxtContribuinte.Text = ""
        End Try

    End Sub

    ''' <summary>
    ''' The street code box is filled first because both loader calls read it, together with the
    ''' exercise year. CarregaSecao and CarregaFace run only when a code came through. Any exception
    ''' from either step is caught and ignored, so typing in the combo never raises an error to the
    ''' user.
    ''' </summary>
    Private Sub CmbLogradouro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogradouro.TextChanged

        Try

            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue

            If TxtCod_Logradouro.Text <> "" Then
                objCadastro_Iptu.CarregaSecao(TxtExercicio.Text, TxtCod_Logradouro.Text)
                objCadastro_Iptu.CarregaFace(TxtExercicio.Text, TxtCod_Logradouro.Text)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtAdcContribuinte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdcContribuinte.Click

        FrmContribuinte.ShowDialog()

    End Sub

    Private Sub importaPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles importaPDF.Click


        If TxtCadastro.Text <> "" Then
            FrmImporta_PDF.txtCadastro.Text = Me.TxtCadastro.Text
            FrmImporta_PDF.txtSistema.Text = 2
            FrmImporta_PDF.ShowDialog()
        End If


    End Sub

    ''' <summary>
    ''' Acts only when the consultation grid view has rows. Carregar loads the record, then
    ''' BotaoInicio resets the toolbar and frame. After that the search panel is hidden and the
    ''' duplicate and notes buttons are enabled for the loaded record.
    ''' </summary>
    Private Sub GridConsulta_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridConsulta.DoubleClick
        If Me.GridView1.RowCount > 0 Then
            Call Carregar()
            Call BotaoInicio(ToolBotoes, Frame)
            Me.btObservacoes.Enabled = True
            Me.PainelConsulta.Visible = False
            Me.btDuplicar.Enabled = True
            Me.btObservacoes.Enabled = True
        End If
        Exit Sub
    End Sub

    Private Sub GridConsulta_Click(sender As Object, e As EventArgs) Handles GridConsulta.Click
    End Sub

    Private Sub TxtCodigoCompromissario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigoCompromissario.KeyPress

        Dim key As Int16
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Looks up the name for the typed compromissary code. An empty result also clears the code, so
    ''' an unmatched code is never left behind. For example, typing a code that returns "" leaves
    ''' both boxes blank.
    ''' </summary>
    Private Sub TxtCodigoCompromissario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodigoCompromissario.LostFocus

        If TxtCodigoCompromissario.Text <> "" Then

            TxtCompromissario.Text = objCadastro_Iptu.BuscaNomeCompromissario(TxtCodigoCompromissario.Text)

            If TxtCompromissario.Text = "" Then
                TxtCodigoCompromissario.Text = ""
            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the history dialog for the current registration and passes the street text as its
    ''' location.
    ''' </summary>
    Private Sub btHistoricoContribuinte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btHistoricoContribuinte.Click

        If TxtCadastro.Text <> "" Then

            FrmIptuHistoricoContribuinte.TxtCadastro.Text = TxtCadastro.Text
            FrmIptuHistoricoContribuinte.TxtLocalizacao.Text = CmbLogradouro.Text
            FrmIptuHistoricoContribuinte.ShowDialog()

        End If

    End Sub

    Private Sub txtValorReferência_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorReferência.TextChanged
        TextBoxMoeda(txtValorReferência)
    End Sub

    ''' <summary>
    ''' Despite its name, this button opens the taxpayer search dialog. An empty or Nothing code
    ''' means the search ended without a choice, and focus returns to the taxpayer code box.
    ''' Otherwise, when the dialog reports WNOVO = "S", AlimentaContribuinte runs before the code is
    ''' selected in the combo. Only then is the code written to both the box and the combo.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim f As New FrmPesquisaContribuinte

        Dim drf As DialogResult
        drf = f.ShowDialog()

        Dim codContrib As String = f.codContrib

        If codContrib = Nothing Or codContrib = "" Then
            Me.TxtContribuinte.Focus()
        Else

            If f.WNOVO = "S" Then

                objCadastro_Iptu.AlimentaContribuinte()

            End If

            Me.TxtContribuinte.Text = codContrib
            Me.CmbContribuinte.SelectedValue = CInt(Val(codContrib))
        End If
        f.Dispose()
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' Prepares the link search with the current registration, taxpayer and an address built as
        ' code-street, number. For example, code 15, street "Rua A" and number 120 give "15-Rua A,
        ' 120". The origin and description labels are fixed for this screen.
        Dim f As New FrmPesquisaContribuinteVinculo

        f.TxtCadastro.Text = TxtCadastro.Text
        f.TxtContribuinte.Text = TxtContribuinte.Text
        f.TxtNome.Text = CmbContribuinte.Text
        f.TxtEndereco.Text = TxtCod_Logradouro.Text + "-" + CmbLogradouro.Text + ", " + TxtNumero.Text
        f.LblOrigem.Text = "IPTU"
        f.LblDescricao.Text = "Cadastro Agua\Esgoto"

        Dim drf As DialogResult
        drf = f.ShowDialog()

        Dim codContrib As String = f.codContrib
        f.Dispose()

        ' A returned code becomes the property-registration code and is loaded at once. Without a
        ' code, focus simply returns to that box.
        If codContrib = Nothing Or codContrib = "" Then
            Me.TxtCadastroImobiliario.Focus()
        Else

            Me.TxtCadastroImobiliario.Text = codContrib
            objCadastro_Iptu.CarregarCadImobiliario(TxtCadastroImobiliario.Text)
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected link row only when the grid has rows, and marks Wvinculo so the change
    ''' is recorded in the form's state.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If GridVinculo.Rows.Count > 0 Then
            Wvinculo = "S"
            GridVinculo.Rows.Remove(GridVinculo.CurrentRow)
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Checks run in order: a loaded registration first, then a property code with a loaded
    ''' address, then confirmation if the two taxpayers differ. Any failed check leaves the link
    ''' list and Wvinculo untouched.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If TxtCadastro.Text = "" Then
            MsgBox("Favor Selecionar uma Ligação!")
            Exit Sub
        End If

        If TxtCadastroImobiliario.Text = "" Or TxtEndImob.Text = "" Then
            MsgBox("Cadastro Imobiliário Inválido!")
            Exit Sub
        Else

            If TxtContriImob.Text <> TxtContribuinte.Text Then
                If MsgBox("Código do contribuinte da ligação selecionada diferente do contribuinte do imovel, Deseja Continuar?", vbYesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' After the item is added, the property code is cleared. That clear also fires the
            ' TextChanged handler, which calls LimparImobiliario, before the explicit call that
            ' follows.
            Wvinculo = "S"
            objCadastro_Iptu.AdicionaItem(TxtCadastroImobiliario.Text, TxtEndImob.Text)
            TxtCadastroImobiliario.Text = ""
            objCadastro_Iptu.LimparImobiliario()
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Clearing the property code also clears the property data that was loaded for it. This keeps
    ''' the address and taxpayer shown from pointing at a code that is no longer entered.
    ''' </summary>
    Private Sub TxtCadastroImobiliario_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroImobiliario.TextChanged

        If TxtCadastroImobiliario.Text = "" Then
            objCadastro_Iptu.LimparImobiliario()
        End If

    End Sub

    ''' <summary>
    ''' The property data is loaded when focus leaves a non-empty code, not on every keystroke, so
    ''' partial codes are not looked up.
    ''' </summary>
    Private Sub TxtCadastroImobiliario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroImobiliario.LostFocus

        If TxtCadastroImobiliario.Text <> "" Then
            objCadastro_Iptu.CarregarCadImobiliario(TxtCadastroImobiliario.Text)
        End If

    End Sub

    Private Sub TxtCadastroImobiliario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroImobiliario.KeyPress

        Dim key As Int16
        key = Asc(e.KeyChar)
        key = ValidaTextBox.SoNumeros(key)
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Follows the same pattern as the taxpayer search but for streets, and reads the chosen code
    ''' from the dialog's codContrib. When WNOVO is "S", AlimentaLogradouro runs before the code is
    ''' selected in the combo. Focus then moves on to the house number.
    ''' </summary>
    Private Sub btConsLogr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btConsLogr.Click
        Dim f As New FrmPesquisaLogradouro

        Dim drf As DialogResult
        drf = f.ShowDialog()

        Dim codLogrador As String = f.codContrib

        If codLogrador = Nothing Or codLogrador = "" Then
            Me.CmbLogradouro.Focus()
        Else

            If f.WNOVO = "S" Then

                objCadastro_Iptu.AlimentaLogradouro()

            End If

            Me.TxtCod_Logradouro.Text = codLogrador
            Me.CmbLogradouro.SelectedValue = CInt(Val(codLogrador))
            TxtNumero.Focus()
        End If
        f.Dispose()
    End Sub

    Private Sub TxtCodigoCompromissario_TextChanged(sender As Object, e As EventArgs) Handles TxtCodigoCompromissario.TextChanged

    End Sub

#Region "Tabela Antiga"

    ''' <summary>
    ''' Only the exact text "outro" enables CmbBice. Any other classification disables it and blanks
    ''' its text, so a value cannot stay in it under a different classification.
    ''' </summary>
    Private Sub CmbClassiImovel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbClassiImovel.SelectedIndexChanged
        If Me.CmbClassiImovel.Text = "outro" Then
            Me.CmbBice.Enabled = True
        Else
            Me.CmbBice.Enabled = False
            Me.CmbBice.Text = ""
        End If
    End Sub

    Private Sub CmbBice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbBice.SelectedIndexChanged

    End Sub
#End Region

End Class
