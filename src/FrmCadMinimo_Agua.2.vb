''' <summary>
''' Maintains minimum water consumption records, keyed by exercise and consumption quantity, on a
''' toolbar-driven form that hands all data work to one dbCadMinimo_Agua instance. Each button
''' handler sets the Status field, passes the toolbar and Frame to CadSis to switch button states,
''' and calls the data object to clear, save, delete, navigate or load. Saving checks the two key
''' boxes, runs a duplicate-key check only in new mode, and passes all twelve text boxes as strings.
''' A search panel fills DtGrid from TxtParam, and double-clicking a row loads it back. KeyPress
''' handlers filter keystrokes through ValidaTextBox.SoNumeros, and TextChanged handlers pass each
''' value box to Utils.TextBoxMoeda.
''' </summary>
Public Class FrmCadMinimo_Agua
    ''' <summary>
    ''' One data object lives as long as the form, and every handler works through it.
    ''' </summary>
    Protected objCadMinimo_Agua As New dbCadMinimo_Agua
    ''' <summary>
    ''' Edit mode is "N" after Novo and "A" after Alterar. It is empty at start and after Cancela.
    ''' BtSalvar reads it only to decide whether to run the duplicate check.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' New-record mode makes the next save check for a duplicate key before writing.
        Status = "N"
        objCadMinimo_Agua.limpar()
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' Puts the cursor in the first key box so typing can start at once.
        Me.TxtExercicio.Select()

    End Sub

    ''' <summary>
    ''' Checks the two key boxes, checks for duplicates when needed, then writes all twelve boxes.
    ''' Any exception from the data calls is caught and shown, and the toolbar is left in its
    ''' current state.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try
            ' Exercise and quantity are both required. An empty box stops the save and moves focus
            ' back to it. A box holding only spaces passes this test.
            If Me.TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                Me.TxtExercicio.Focus()
                Exit Sub
            End If

            If Me.TxtQuantidade.Text = "" Then
                MsgBox("Informe a quantidade de consumo!", MsgBoxStyle.Critical)
                Me.TxtQuantidade.Focus()
                Exit Sub
            End If

            With objCadMinimo_Agua

                ' In alter mode or with an empty Status, this check is skipped and Gravar runs
                ' directly with whatever keys the boxes hold.
                If Status = "N" Then
                    ' A count above zero means a record with this exercise and quantity already
                    ' exists. The save stops and the form stays in new mode.
                    If .VerificaChave(Me.TxtExercicio.Text, Me.TxtQuantidade.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                ' Values go in as raw strings in a fixed order: the two keys, then the agua boxes
                ' (resid, comercial, industrial, outros), then the esgoto boxes in the same order,
                ' then hidrometro and expediente.
                .Gravar(Me.TxtExercicio.Text, Me.TxtQuantidade.Text, Me.TxtValor_agua_resid.Text, _
                        Me.TxtValor_agua_comercial.Text, Me.TxtValor_agua_industrial.Text, Me.TxtValor_agua_outros.Text, Me.TxtValor_esgoto_resid.Text, Me.TxtValor_esgoto_comercial.Text, Me.TxtValor_esgoto_industrial.Text, Me.TxtValor_esgoto_outros.Text, Me.TxtValor_hidrometro.Text, Me.TxtValor_expediente.Text)

                MsgBox("Consumo mínimo salvo com sucesso!")

                ' This point is reached only after a write that did not throw. The toolbar returns
                ' to its start state and the record is cleared.
                CadSis.BotaoInicio(ToolBotoes, Frame)
                objCadMinimo_Agua.limpar()
            End With
        Catch ex As Exception
            ' The exception text is shown on its own line. Status is not changed, so the user can
            ' correct the values and save again.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Alter mode only requires TxtExercicio to be non-empty. TxtQuantidade is not checked here.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If Me.TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
            Me.TxtExercicio.Select()
        End If
    End Sub
    ''' <summary>
    ''' Loads the record for the grid's selected row and is called from the grid double-click.
    ''' Errors are turned into a generic message.
    ''' </summary>
    Sub Carregar()
        Try
            Dim linha As Integer
            ' GetFirstRow returns -1 when no row is selected, and the next test then does nothing.
            linha = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                With objCadMinimo_Agua
                    ' Val reads the leading number of each cell's text, so "2024" becomes 2024 and
                    ' text that does not start with a digit becomes 0. The first two cells form
                    ' the key pair passed to Carregar.
                    .Carregar(Val(Me.DtGrid.Rows(linha).Cells(0).Value), Val(Me.DtGrid.Rows(linha).Cells(1).Value))
                End With
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try
    End Sub
    ''' <summary>
    ''' Deleting needs both key boxes filled. Using And here evaluates both comparisons, which has
    ''' no side effects.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If Me.TxtExercicio.Text <> "" And Me.TxtQuantidade.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The key comes from the text boxes, so they must still show the record being
                ' deleted.
                objCadMinimo_Agua.DeletaRegistro(Me.TxtExercicio.Text, Me.TxtQuantidade.Text)
                objCadMinimo_Agua.limpar()

            End If
            ' This call sits outside the confirmation block, so the toolbar resets even when the
            ' user answers No.
            CadSis.BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    ''' <summary>
    ''' Leaves any edit mode, clears the record and restores the start toolbar without saving.
    ''' </summary>
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objCadMinimo_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This runs for BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCadMinimo_Agua.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Takes no key, unlike the previous and next handlers, which pass the displayed exercise and
    ''' quantity.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCadMinimo_Agua.MoveUltimo()
    End Sub

    ''' <summary>
    ''' Passes the displayed key pair as text. Nothing happens when the exercise box is empty.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If Me.TxtExercicio.Text <> "" Then
            objCadMinimo_Agua.moveanterior(Me.TxtExercicio.Text, Me.TxtQuantidade.Text)

        End If

    End Sub

    ''' <summary>
    ''' Uses the same guard as BtAnterior, and moveproximo receives the current exercise and
    ''' quantity.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If Me.TxtExercicio.Text <> "" Then
            objCadMinimo_Agua.moveproximo(Me.TxtExercicio.Text, Me.TxtQuantidade.Text)

        End If
    End Sub

    ''' <summary>
    ''' Toggles the search panel. Opening it clears old grid columns, places the panel at a fixed
    ''' spot, switches the toolbar to search state and focuses TxtParam. Closing it restores the
    ''' start toolbar.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If Me.PainelConsulta.Visible = False Then
            Me.DtGrid.Columns.Clear()
            Me.PainelConsulta.Top = 30
            Me.PainelConsulta.Left = 8
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            Me.PainelConsulta.Visible = True
            Me.TxtParam.Select()


        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            Me.PainelConsulta.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the search by giving the grid and the raw TxtParam text to AlimentaGrid. Pressing Enter
    ''' in TxtParam also lands here.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        objCadMinimo_Agua.AlimentaGrid(Me.DtGrid, Me.TxtParam.Text)

    End Sub

    ''' <summary>
    ''' Loads the chosen row, then resets the toolbar and hides the search panel.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
        Me.PainelConsulta.Visible = False
    End Sub

    ''' <summary>
    ''' Every opening starts with a cleared record and the start toolbar. Status keeps its initial
    ''' empty value.
    ''' </summary>
    Private Sub FrmCadMinimo_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCadMinimo_Agua.limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' Asc gives the key's character code. A result of 0 from SoNumeros sets Handled, which
        ' drops the keystroke before it reaches the box.
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQuantidade.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Each value box is passed to Utils.TextBoxMoeda on every text change, including changes made
    ''' by code.
    ''' </summary>
    Private Sub TxtValor_agua_resid_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_agua_resid.TextChanged
        Utils.TextBoxMoeda(TxtValor_agua_resid)
    End Sub
    Private Sub TxtValor_agua_comercial_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_agua_comercial.TextChanged
        Utils.TextBoxMoeda(TxtValor_agua_comercial)
    End Sub

    Private Sub TxtValor_agua_industrial_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_agua_industrial.TextChanged
        Utils.TextBoxMoeda(TxtValor_agua_industrial)
    End Sub

    Private Sub TxtValor_agua_outros_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_agua_outros.TextChanged
        Utils.TextBoxMoeda(TxtValor_agua_outros)
    End Sub

    Private Sub TxtValor_esgoto_resid_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_esgoto_resid.TextChanged
        Utils.TextBoxMoeda(TxtValor_esgoto_resid)
    End Sub

    Private Sub TxtValor_esgoto_comercial_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_esgoto_comercial.TextChanged
        Utils.TextBoxMoeda(TxtValor_esgoto_comercial)
    End Sub

    Private Sub TxtValor_esgoto_industrial_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_esgoto_industrial.TextChanged
        Utils.TextBoxMoeda(TxtValor_esgoto_industrial)
    End Sub

    Private Sub TxtValor_esgoto_outros_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_esgoto_outros.TextChanged
        Utils.TextBoxMoeda(TxtValor_esgoto_outros)
    End Sub

    Private Sub TxtValor_hidrometro_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_hidrometro.TextChanged
        Utils.TextBoxMoeda(TxtValor_hidrometro)
    End Sub

    Private Sub TxtValor_expediente_TextChanged(sender As Object, e As EventArgs) Handles TxtValor_expediente.TextChanged
        Utils.TextBoxMoeda(TxtValor_expediente)
    End Sub

    ''' <summary>
    ''' Value boxes use the same SoNumeros filter as the key boxes, so only accepted keystrokes are
    ''' typed in before TextBoxMoeda sees the text.
    ''' </summary>
    Private Sub TxtValor_agua_resid_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_resid.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_agua_comercial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_comercial.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_agua_industrial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_industrial.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_agua_outros_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_outros.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_esgoto_resid_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_resid.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_esgoto_comercial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_comercial.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_esgoto_industrial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_industrial.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_esgoto_outros_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_outros.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_hidrometro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_hidrometro.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_expediente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_expediente.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The search parameter uses the same keystroke filter as the key boxes.
    ''' </summary>
    Private Sub TxtParam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode

            Case Keys.Enter
                ' PerformClick runs Button1's handler, so Enter gives the same search as a mouse
                ' click.
                Button1.PerformClick()

        End Select
    End Sub

End Class
