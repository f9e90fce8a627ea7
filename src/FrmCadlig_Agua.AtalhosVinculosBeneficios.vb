Partial Public Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to "S" by Button2_Click and Button3_Click whenever a property link is added to or
    ''' removed from GridItens; none of the handlers shown here set it back.
    ''' </summary>
    Private Wvinculo As String
    ''' <summary>
    ''' Set to "S" by Button6_Click and Button5_Click whenever a benefit is added to or removed from
    ''' GridBeneficios; none of the handlers shown here set it back.
    ''' </summary>
    Private Wbeneficio As String

    ''' <summary>
    ''' Maps Ctrl shortcuts to the record toolbar through PerformClick, which does nothing while a
    ''' button is disabled, so a shortcut only acts when its button could be clicked. Returning True
    ''' stops the key from reaching the focused control, so Ctrl+X and Ctrl+A no longer cut or
    ''' select all inside text boxes.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef m As Message, ByVal keyData As Keys) As Boolean
        ' Only exact key combinations match here. Any combination not listed, including Shift+Tab
        ' or Ctrl+Shift+N, falls to Case Else and is passed to the base class.
        Select Case keyData
            Case Keys.Control Or Keys.N
                BtNovo.PerformClick()
                Return True
            Case Keys.Control Or Keys.S
                BtSalvar.PerformClick()
                Return True
            Case Keys.Control Or Keys.X
                BtCancela.PerformClick()
                Return True
            Case Keys.Control Or Keys.A
                BtAlterar.PerformClick()
                Return True
            Case Keys.Control Or Keys.Up
                BtPrimeiro.PerformClick()
                Return True
            Case Keys.Control Or Keys.Left
                BtAnterior.PerformClick()
                Return True
            Case Keys.Control Or Keys.Right
                BtProximo.PerformClick()
                Return True
            Case Keys.Control Or Keys.Down
                BtUltimo.PerformClick()
                Return True
            ' Select Case True runs the first branch whose condition holds. Tab is swallowed on a
            ' ShapeContainer, on the form itself, or on a text box while BtNovo is enabled, so
            ' focus only moves through text boxes while a record is being edited.
            Case Keys.Tab
                Select Case True
                    Case TypeOf Me.ActiveControl Is Microsoft.VisualBasic.PowerPacks.ShapeContainer And keyData = Keys.Tab
                        Return True
                    Case TypeOf Me.ActiveControl Is Form And keyData = Keys.Tab
                        Return True
                    Case TypeOf Me.ActiveControl Is TextBox And keyData = Keys.Tab And BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select
            ' Arrow keys follow the same rule as Tab, minus the case for the form itself. They are
            ' swallowed on a ShapeContainer, and on text boxes while BtNovo is enabled, and passed
            ' to the base class otherwise.
            Case Keys.Up
                Select Case True
                    Case TypeOf Me.ActiveControl Is Microsoft.VisualBasic.PowerPacks.ShapeContainer And keyData = Keys.Up
                        Return True
                    Case TypeOf Me.ActiveControl Is TextBox And keyData = Keys.Up And BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select
            Case Keys.Down
                Select Case True
                    Case TypeOf Me.ActiveControl Is Microsoft.VisualBasic.PowerPacks.ShapeContainer And keyData = Keys.Down
                        Return True
                    Case TypeOf Me.ActiveControl Is TextBox And keyData = Keys.Down And BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select
            Case Keys.Left
                Select Case True
                    Case TypeOf Me.ActiveControl Is Microsoft.VisualBasic.PowerPacks.ShapeContainer And keyData = Keys.Left
                        Return True
                    Case TypeOf Me.ActiveControl Is TextBox And keyData = Keys.Left And BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select
            Case Keys.Right
                Select Case True
                    Case TypeOf Me.ActiveControl Is Microsoft.VisualBasic.PowerPacks.ShapeContainer And keyData = Keys.Right
                        Return True
                    Case TypeOf Me.ActiveControl Is TextBox And keyData = Keys.Right And BtNovo.Enabled = True
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(m, keyData)
                End Select
            Case Else
                Return MyBase.ProcessCmdKey(m, keyData)
        End Select
    End Function
#Region "Botoes da tela"
    Private Sub TxtData_Instalacao_Hidrometro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtData_Instalacao_Hidrometro.TextChanged

    End Sub

#End Region

#Region "Combos"
    ''' <summary>
    ''' Keeps the contributor code box in step with the combo as its text changes. Any error during
    ''' the copy is ignored, and the code box then keeps its previous value.
    ''' </summary>
    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

#Region "click"
    ''' <summary>
    ''' Same pattern for the street: the selected combo value is copied into TxtCod_Logradouro, and
    ''' errors are ignored.
    ''' </summary>
    Private Sub CmbLogradouro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogradouro.TextChanged
        Try
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception

        End Try
    End Sub


#End Region
#End Region

    Private Sub BtAdcContribuinte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdcContribuinte.Click
        FrmContribuinte.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs only when a connection is loaded. It writes the connection code and system value 1 into
    ''' the default instance of FrmImporta_PDF before showing it modally; FrmObservacoes is given
    ''' the same system value.
    ''' </summary>
    Private Sub importaPDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles importaPDF.Click
        If TxtCadastro.Text <> "" Then
            FrmImporta_PDF.txtCadastro.Text = TxtCadastro.Text
            FrmImporta_PDF.txtSistema.Text = 1
            FrmImporta_PDF.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' An empty result grid is ignored. Otherwise the record is loaded first, then the toolbar and
    ''' frame are reset with BotaoInicio, and only then is the search panel hidden to reveal the
    ''' loaded record.
    ''' </summary>
    Private Sub GridConsulta_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridConsulta.DoubleClick
        If GridView1.RowCount > 0 Then
            Carregar()
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Index 2 is the consumption tab. Without a saved record in browse mode the user is sent back
    ''' to the first tab. Otherwise the chart and the readings grid are refilled for the current
    ''' year and month on every click.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedIndex = 2 Then
            If BtNovo.Enabled = False Or TxtCadastro.Text = "" Then
                MsgBox("Favor Consultar/Gravar Cadastro para Consulta de Consumo")
                TabControl1.SelectedIndex = 0
            Else
                objCadLig_Agua.ALIMENTA_GRAFICO(TxtCadastro.Text, Now.Year, Now.Month)
                objCadLig_Agua.AlimentaGRIDLeitura(TxtCadastro.Text, Now.Year, Now.Month)
                DtGridConsumo.Enabled = True
            End If
        End If
    End Sub
#Region "validacao"
#Region "Imprimir"

    ''' <summary>
    ''' Opens the contributor search modally and moves the chosen code into both the code box and
    ''' the combo. An empty code, meaning nothing was picked, returns focus to TxtContribuinte.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click


        Dim F As FrmPesquisaContribuinte = New FrmPesquisaContribuinte
        Dim result As DialogResult = F.ShowDialog()
        Dim WcodContrib As String = F.codContrib

        If WcodContrib = Nothing Or WcodContrib = "" Then
            TxtContribuinte.Focus()
        Else
            ' When the search created a new contributor, the combo list is reloaded first;
            ' otherwise the new code would not be among the items and setting SelectedValue could
            ' not select it.
            If F.WNOVO = "S" Then
                objCadLig_Agua.AlimentaContribuinte()
            End If
            TxtContribuinte.Text = WcodContrib
            CmbContribuinte.SelectedValue = CInt(WcodContrib)
        End If

    End Sub

    ''' <summary>
    ''' Digit-only filter. SoNumeros returns 0 for a key to reject, and setting e.Handled keeps that
    ''' character out of the box. The same filter guards the other code and date boxes below.
    ''' </summary>
    Private Sub TxtEconomia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtEconomias.KeyPress
        Dim XCODIGO As Int16


        XCODIGO = Asc(e.KeyChar)

        XCODIGO = SoNumeros(XCODIGO)

        If XCODIGO = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastroImobiliario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastroImobiliario.KeyPress
        Dim XCODIGO As Int16


        XCODIGO = Asc(e.KeyChar)

        XCODIGO = SoNumeros(XCODIGO)

        If XCODIGO = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing the property code also clears the property fields that were loaded for it.
    ''' </summary>
    Private Sub TxtCadastroImobiliario_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroImobiliario.TextChanged
        If TxtCadastroImobiliario.Text = "" Then
            objCadLig_Agua.LimparImobiliario()
        End If
    End Sub

    ''' <summary>
    ''' Loads the property only when focus leaves a box that still has a code in it, so typing a
    ''' code does not trigger a lookup on every keystroke.
    ''' </summary>
    Private Sub TxtCadastroImobiliario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastroImobiliario.LostFocus
        If TxtCadastroImobiliario.Text <> "" Then

            objCadLig_Agua.CarregarCadImobiliario(TxtCadastroImobiliario.Text)
        End If


    End Sub

    ''' <summary>
    ''' Opens the linked-property search prefilled with the connection's data. The address is built
    ''' as code, dash, street, comma, number, for example "120-Main, 45".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim F As FrmPesquisaContribuinteVinculo = New FrmPesquisaContribuinteVinculo

        F.TxtCadastro.Text = TxtCadastro.Text
        F.TxtContribuinte.Text = TxtContribuinte.Text
        F.TxtNome.Text = CmbContribuinte.Text
        F.TxtEndereco.Text = TxtCod_Logradouro.Text & "-" & CmbLogradouro.Text & ", " & TxtNumero.Text
        F.LblOrigem.Text = "AGUA"
        F.LblDescricao.Text = "Cadastro Imobiliário"

        Dim result As DialogResult = F.ShowDialog()
        Dim WcodContrib As String = F.codContrib


        If WcodContrib = Nothing Or WcodContrib = "" Then
            TxtCadastroImobiliario.Focus()
        Else

            ' Setting Text from code does not raise LostFocus, so the property is loaded here
            ' explicitly after the code is set.
            TxtCadastroImobiliario.Text = WcodContrib
            objCadLig_Agua.CarregarCadImobiliario(TxtCadastroImobiliario.Text)
        End If

    End Sub

    ''' <summary>
    ''' Adding a link needs a loaded connection and a property whose code and address are both
    ''' filled. A property owned by a different contributor than the connection's is added only if
    ''' the user answers Yes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TxtCadastro.Text = "" Then
            MsgBox("Favor Selecionar uma Ligação!")
        Else
            If TxtCadastroImobiliario.Text = "" Or TxtEndImob.Text = "" Then
                MsgBox("Cadastro Imobiliário Inválido!")
                Return
            End If
            If TxtContriImob.Text <> TxtContribuinte.Text Then
                If MsgBox("Código do contribuinte do Imóvel selecionado diferente do contribuinte da Ligação, Deseja Continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return
                End If
            End If
            Wvinculo = "S"
            objCadLig_Agua.AdicionaItem(TxtCadastroImobiliario.Text, TxtEndImob.Text)

            ' Clearing the code raises TextChanged, which also clears the property fields, leaving
            ' the inputs ready for the next property.
            TxtCadastroImobiliario.Text = ""
            objCadLig_Agua.LimparImobiliario()
        End If

    End Sub

    ''' <summary>
    ''' Removes whichever linked property row is current and flags the link change.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If GridItens.Rows.Count > 0 Then
            Wvinculo = "S"
            GridItens.Rows.Remove(GridItens.CurrentRow)
        End If
    End Sub
#End Region
#End Region



    ''' <summary>
    ''' Street search, following the same pattern as the contributor search. A new street reloads
    ''' the combo before the value is selected, and focus then moves to the house number.
    ''' </summary>
    Private Sub btConsLogr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btConsLogr.Click
        Dim F As FrmPesquisaLogradouro = New FrmPesquisaLogradouro
        Dim result As DialogResult = F.ShowDialog()
        Dim WcodContrib As String = F.codContrib


        If WcodContrib = Nothing Or WcodContrib = "" Then
            CmbLogradouro.Focus()
        Else
            If F.WNOVO = "S" Then
                objCadLig_Agua.AlimentaLogradouro()
            End If
            TxtCod_Logradouro.Text = WcodContrib
            CmbLogradouro.SelectedValue = CInt(WcodContrib)
            TxtNumero.Focus()
        End If
    End Sub

    Private Sub BtObservacoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtObservacoes.Click
        If TxtCadastro.Text <> "" Then
            FrmObservacoes.TxtSistema.Text = 1
            FrmObservacoes.TxtCadastro.Text = TxtCadastro.Text
            FrmObservacoes.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' A buyer code means the name came from a lookup, so the name box is locked. An empty code
    ''' lets the user type a buyer name freely.
    ''' </summary>
    Private Sub TxtCodCompromissario_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodCompromissario.TextChanged
        If TxtCodCompromissario.Text <> "" Then
            TxtCompromissario.Enabled = False
        Else
            TxtCompromissario.Enabled = True
        End If
    End Sub

    Private Sub TxtCodCompromissario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodCompromissario.KeyPress
        Dim XCODIGO As Int16


        XCODIGO = Asc(e.KeyChar)

        XCODIGO = SoNumeros(XCODIGO)

        If XCODIGO = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up the buyer name for the typed code. An unknown code comes back as an empty name, so
    ''' the code is cleared, and through TextChanged the name box is enabled again for manual entry.
    ''' </summary>
    Private Sub TxtCodCompromissario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCodCompromissario.LostFocus
        If TxtCodCompromissario.Text <> "" Then
            TxtCompromissario.Text = objCadLig_Agua.BuscaNomeCompromissario(TxtCodCompromissario.Text)
            If TxtCompromissario.Text = "" Then
                TxtCodCompromissario.Text = ""
            End If
        End If
    End Sub
#Region "importacao"
    ''' <summary>
    ''' Picks the buyer through the contributor search. Setting the code locks the name box through
    ''' TextChanged, and the name is filled from the search result rather than by a lookup.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim F As FrmPesquisaContribuinte = New FrmPesquisaContribuinte
        Dim result As DialogResult = F.ShowDialog()
        Dim WcodContrib As String = F.codContrib
        Dim WnomeContrib As String = F.nomeContrib

        If WcodContrib = Nothing Or WcodContrib = "" Then
            TxtCodCompromissario.Focus()
        Else

            If F.WNOVO = "S" Then
                objCadLig_Agua.AlimentaContribuinte()
            End If
            TxtCodCompromissario.Text = WcodContrib
            TxtCompromissario.Text = WnomeContrib
        End If

    End Sub
#End Region
#Region "Menu Impressao"
    ''' <summary>
    ''' Printing is offered only for a loaded record in browse mode.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        If TxtCadastro.Text <> "" And BtNovo.Enabled = True Then
            FrmImpressao_Agua.TxtCadastroConsulta.Text = TxtCadastro.Text
            FrmImpressao_Agua.ShowDialog()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Date mask. When the text already holds 2 or 5 characters, a slash is appended before the
    ''' typed character is inserted, so eight digits produce nn/nn/nnnn.
    ''' </summary>
    Private Sub TxtData_Beneficio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtData_Beneficio.KeyPress
        Dim XCODIGO As Int16

        XCODIGO = Asc(e.KeyChar)

        XCODIGO = SoNumeros(XCODIGO)

        If XCODIGO = 0 Then
            e.Handled = True
        End If

        ' Backspace (code 8) is excluded so that deleting past a slash does not add it back, and a
        ' rejected key (code 0) adds none either.
        If (Len(TxtData_Beneficio.Text) = 2 Or Len(TxtData_Beneficio.Text) = 5) And XCODIGO <> 8 And XCODIGO <> 0 Then
            TxtData_Beneficio.Text = TxtData_Beneficio.Text & "/"
            ' Setting Text moves the caret, so it is put back at the end; the pending character
            ' then lands after the slash.
            TxtData_Beneficio.SelectionStart = Len(TxtData_Beneficio.Text) + 1
        End If
    End Sub

    Private Sub TxtData_Termino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtData_Termino.KeyPress
        Dim XCODIGO As Int16

        XCODIGO = Asc(e.KeyChar)

        XCODIGO = SoNumeros(XCODIGO)

        If XCODIGO = 0 Then
            e.Handled = True
        End If

        If (Len(TxtData_Termino.Text) = 2 Or Len(TxtData_Termino.Text) = 5) And XCODIGO <> 8 And XCODIGO <> 0 Then
            TxtData_Termino.Text = TxtData_Termino.Text & "/"
            TxtData_Termino.SelectionStart = Len(TxtData_Termino.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' When focus leaves, the box and its text are passed to CadSis.ValidaData; the start date box
    ''' below is handled the same way.
    ''' </summary>
    Private Sub TxtData_Termino_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtData_Termino.LostFocus
        CadSis.ValidaData(TxtData_Termino, TxtData_Termino.Text)
    End Sub

    Private Sub TxtData_Beneficio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtData_Beneficio.LostFocus
        CadSis.ValidaData(TxtData_Beneficio, TxtData_Beneficio.Text)
    End Sub

    Private Sub TxtCodigo_Beneficio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo_Beneficio.KeyPress
        Dim XCODIGO As Int16

        XCODIGO = Asc(e.KeyChar)

        XCODIGO = SoNumeros(XCODIGO)

        If XCODIGO = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Adding a benefit needs a code and a start date; the end date may be left empty. A code that
    ''' already appears in column 0 of GridBeneficios is refused.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If TxtCodigo_Beneficio.Text = "" Then
            MsgBox("Código do Benefício Inválido!")
            TxtCodigo_Beneficio.Focus()
            Return
        End If
        If TxtData_Beneficio.Text = "" Then
            MsgBox("Data do Benefício Inválida!")
            TxtData_Beneficio.Focus()
            Return
        End If

        For Each row As DataGridViewRow In GridBeneficios.Rows
            If row.Cells(0).Value = TxtCodigo_Beneficio.Text Then
                MsgBox("Erro - Código do Benefício Duplicado!")
                Exit Sub
            End If
        Next

        ' The row is added through the data object and logged as "I" plus the code, then the
        ' inputs are cleared. Removing a code and adding it again logs "E" followed by "I" for
        ' that code.
        Wbeneficio = "S"

        objCadLig_Agua.AdicionaItemBeneficio(TxtCodigo_Beneficio.Text, TxtDescricao.Text, TxtData_Beneficio.Text, TxtData_Termino.Text)
        Tbeneficios.Add("I" & TxtCodigo_Beneficio.Text)
        objCadLig_Agua.LimparBeneficio()


    End Sub

    ''' <summary>
    ''' The removal is logged before the row is removed, because after Remove the current row moves
    ''' to another benefit and its code would be logged instead.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If GridBeneficios.Rows.Count > 0 Then
            Wbeneficio = "S"
            Tbeneficios.Add("E" & GridBeneficios.CurrentRow.Cells(0).Value)
            GridBeneficios.Rows.Remove(GridBeneficios.CurrentRow)
        End If
    End Sub

    ''' <summary>
    ''' Delete clears the state selection by setting the index to -1, which is how the user leaves
    ''' the state empty; the city combo below does the same.
    ''' </summary>
    Private Sub CmbUfEntrega_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbUfEntrega.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbUfEntrega.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbCidadeEntrega_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCidadeEntrega.SelectedIndexChanged

    End Sub

    Private Sub CmbCidadeEntrega_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCidadeEntrega.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbCidadeEntrega.SelectedIndex = -1
        End If
    End Sub
End Class
