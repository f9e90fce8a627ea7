''' <summary>
''' The form maintains rows keyed by an exercise year and a CmbTributo value, and it routes every
''' load, save, delete and grid refill through the one dbItens_Iptu instance in objItens_Iptu.
''' Control flows through button enablement. On load, and after each save or delete, Panel1 is
''' disabled and only Button2 is enabled. Button2 opens the panel for a new entry, and a grid
''' double-click loads a row and enables Button1 and BtDeletar. Button1 calls GravarTabelaAlteracao
''' and reopens the panel, so BtIncluir then saves. Leaving TxtExercicio refreshes the tributo list
''' and the grid for that year.
''' </summary>
Public Class FrmItens_Iptu
    ''' <summary>
    ''' This instance is created with the form and shared by every handler, so all data calls go
    ''' through it.
    ''' </summary>
    Protected objItens_Iptu As New dbItens_Iptu

    Public Sub Carregar()
        Try

            ' GetFirstRow returns -1 when no row is selected, and the check below then skips the
            ' load entirely.
            Dim linhaSelecionada As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If (linhaSelecionada > -1) Then

                ' Val reads the leading number of each cell and returns 0 for empty or non-numeric
                ' text, so a blank cell sends 0 instead of throwing. For example, cell texts "15"
                ' and "3" pass 15 and 3.
                objItens_Iptu.Carregar(CInt(Val(DtGrid.Rows(linhaSelecionada).Cells(0).Value)), CInt(Val(DtGrid.Rows(linhaSelecionada).Cells(1).Value)))

            End If

        Catch ex As Exception

            ' Any exception raised during the load is swallowed after this message, so the caller
            ' continues as if the load finished.
            MsgBox("Erro na Consulta, Informar Nortec Sistemas")

        End Try
    End Sub

    ''' <summary>
    ''' The same handler saves both new rows and confirmed updates, and VerificaChave decides which
    ''' of the two paths runs.
    ''' </summary>
    Private Sub BtIncluir_Click(sender As Object, e As EventArgs) Handles BtIncluir.Click


        ' VB's And evaluates all four string comparisons with no short circuit, which is harmless
        ' here because none of them can throw.
        If TxtExercicio.Text <> "" And CmbTributo.Text <> "" And CmbTipo.Text <> "" And CmbItem.Text <> "" Then

            If Me.cmbVR.Text = "S" Then

                ' Empty quantity text becomes "0" here, so that the CInt on the next check has
                ' text it can convert.
                If Me.txtQtdeUfm.Text = "" Then Me.txtQtdeUfm.Text = 0

                ' Each rule applies to only one tributo value. Value 1 requires a non-zero
                ' quantity and value 2 requires a non-zero percentage, and any other value passes
                ' unchecked.
                If CmbTributo.SelectedValue = 1 And CInt(txtQtdeUfm.Text) = 0 Then

                    MsgBox("Para o funcionamento correto do calculo, digite um valor para Qtde. UFM", vbCritical)
                    Me.txtQtdeUfm.Select()
                    Exit Sub

                End If

                ' OrElse keeps Convert.ToDecimal from running on empty text. Text that parses to 0
                ' is rejected the same way as empty text.
                If CmbTributo.SelectedValue = 2 And (txtPercentualUfm.Text = "" OrElse Convert.ToDecimal(txtPercentualUfm.Text) = 0) Then

                    MsgBox("Para o funcionamento correto do calculo, digite um valor para Percentual UFM", vbCritical)
                    Me.txtPercentualUfm.Select()
                    Exit Sub

                End If

            End If

            ' A count above zero for this year and tributo is treated as an existing key, and zero
            ' or less saves directly.
            Select Case objItens_Iptu.VerificaChave(CInt(TxtExercicio.Text), CmbTributo.SelectedValue)

                Case Is > 0

                    ' No is the default button, so Enter declines the update. Declining saves
                    ' nothing and leaves the fields and buttons unchanged.
                    Select Case MsgBox("Registro duplicado! Deseja realizar a alteração?", vbYesNo + vbDefaultButton2)

                        Case vbYes

                            ' The first character of CmbTipo is converted with CInt, so an entry
                            ' like "2 - ..." passes 2. The type text must therefore start with a
                            ' digit.
                            objItens_Iptu.Gravar(TxtExercicio.Text,
                                                 CmbTributo.SelectedValue,
                                                 CInt(Mid(CmbTipo.Text, 1, 1)),
                                                 CmbItem.Text,
                                                 TxtValor.Text,
                                                 TxtOperador_Calculo.Text,
                                                 CmbTabela_Calculo.Text,
                                                 TxtValorPredial.Text,
                                                 TxtPontoIptu.Text,
                                                 CmbUfm.Text,
                                                 cmbVR.Text,
                                                 txtQtdeUfm.Text,
                                                 txtPercentualUfm.Text)

                            ' The grid is refilled for the saved year before the fields are
                            ' cleared. The buttons are then reset to the same idle state that the
                            ' form load sets.
                            objItens_Iptu.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
                            objItens_Iptu.limpar()

                            Panel1.Enabled = False
                            Button2.Enabled = True
                            Button1.Enabled = False
                            BtIncluir.Enabled = False
                            BtDeletar.Enabled = False
                            TxtExercicio.Focus()

                    End Select

                Case Else

                    ' This call and the reset below must stay identical to the confirmed-update
                    ' branch, because both represent the same save.
                    objItens_Iptu.Gravar(TxtExercicio.Text,
                                         CmbTributo.SelectedValue,
                                         CInt(Mid(CmbTipo.Text, 1, 1)),
                                         CmbItem.Text,
                                         TxtValor.Text,
                                         TxtOperador_Calculo.Text,
                                         CmbTabela_Calculo.Text,
                                         TxtValorPredial.Text,
                                         TxtPontoIptu.Text,
                                         CmbUfm.Text,
                                         cmbVR.Text,
                                         txtQtdeUfm.Text,
                                         txtPercentualUfm.Text)

                    objItens_Iptu.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
                    objItens_Iptu.limpar()

                    Panel1.Enabled = False
                    Button2.Enabled = True
                    Button1.Enabled = False
                    BtIncluir.Enabled = False
                    BtDeletar.Enabled = False
                    TxtExercicio.Focus()

            End Select

        Else
            MsgBox("Favor preencher todos os campos para inclusão!", MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' limpar runs before Carregar so values from a previously shown row do not linger. A non-empty
    ''' CmbTributo afterwards is taken as the sign that a row was loaded.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick

        objItens_Iptu.limpar()
        Carregar()
        If CmbTributo.Text <> "" Then
            Panel1.Enabled = False
            Button1.Enabled = True
            Button2.Enabled = True
            BtDeletar.Enabled = True
            BtIncluir.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Deletion uses the key in TxtExercicio and CmbTributo, so it acts on whatever those controls
    ''' hold, normally the row loaded by a double-click.
    ''' </summary>
    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click

        If TxtExercicio.Text <> "" And CmbTributo.Text <> "" Then

            Select Case MsgBox("Deseja deletar registro selecionado?", vbYesNo + vbDefaultButton2)

                Case vbYes

                    ' GravarTabelaAlteracao runs with the same key before DeletaRegistro, while
                    ' the row still exists.
                    objItens_Iptu.GravarTabelaAlteracao(TxtExercicio.Text, CmbTributo.SelectedValue)
                    objItens_Iptu.DeletaRegistro(TxtExercicio.Text, CmbTributo.SelectedValue)
                    objItens_Iptu.AlimentaGrid(DtGrid, CInt(TxtExercicio.Text))
                    objItens_Iptu.limpar()

                    Panel1.Enabled = False
                    Button2.Enabled = True
                    Button1.Enabled = False
                    BtIncluir.Enabled = False
                    BtDeletar.Enabled = False
                    TxtExercicio.Focus()

            End Select

        Else
            MsgBox("Registro não encontrado para exclusão!", MsgBoxStyle.OkOnly)
        End If

    End Sub

    Private Sub FrmItens_Iptu_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        objItens_Iptu.AlimentaItem()
        objItens_Iptu.limpar()
        ' The year box is preset from CadSis.WkExercicio, but the tributo list and grid only load
        ' when the box later loses focus.
        TxtExercicio.Text = CadSis.WkExercicio

        Panel1.Enabled = False
        Button2.Enabled = True
        Button1.Enabled = False
        BtIncluir.Enabled = False
        BtDeletar.Enabled = False

    End Sub

    Private Sub TxtValor_TextChanged(sender As Object, e As EventArgs) Handles TxtValor.TextChanged
        ' Reformatting runs on every text change, including changes made by code such as limpar.
        Utils.TextBoxMoedaDecimal(TxtValor)
    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress

        ' Each keystroke code goes through the filter, and a result of 0 marks it as rejected.
        ' Setting Handled then keeps that character out of the box.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorPredial_TextChanged(sender As Object, e As EventArgs) Handles TxtValorPredial.TextChanged
        Utils.TextBoxMoedaDecimal(TxtValorPredial)
    End Sub

    Private Sub TxtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValor.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtValorPredial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtValorPredial.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtOperador_Calculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtOperador_Calculo.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' This box uses the SoOperadores filter instead of SoNumeros, with the same rule that 0
        ' means rejected.
        KeyAscii = ValidaTextBox.SoOperadores(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub CmbTributo_GotFocus(sender As Object, e As EventArgs) Handles CmbTributo.GotFocus
    End Sub

    Private Sub CmbTributo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTributo.KeyUp
        ' The Delete key leaves the combo with no selected item, so BtIncluir's required-field
        ' check can then refuse the save.
        If e.KeyCode = Keys.Delete Then
            CmbTributo.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbTabela_Calculo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTabela_Calculo.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbTabela_Calculo.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbTipo_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbTipo.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbTipo.SelectedIndex = -1
        End If
    End Sub

    Private Sub CmbItem_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbItem.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmbItem.SelectedIndex = -1
        End If
    End Sub

    Private Sub TxtPontoIptu_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPontoIptu.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmbVR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbVR.SelectedIndexChanged

        ' Only "S" enables the UFM fields, and the BtIncluir checks apply only in that case.
        If Me.cmbVR.Text = "S" Then

            Me.txtQtdeUfm.Enabled = True
            Me.txtPercentualUfm.Enabled = True

        Else

            ' Any other choice clears both boxes before disabling them, so quantities typed under
            ' "S" are not passed to Gravar.
            Me.txtQtdeUfm.Clear()
            Me.txtPercentualUfm.Clear()

            Me.txtQtdeUfm.Enabled = False
            Me.txtPercentualUfm.Enabled = False

        End If

    End Sub

    Private Sub txtQtdeUfm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQtdeUfm.KeyPress

        Dim keyAscii As Short = Asc(e.KeyChar)
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtPercentualUfm_TextChanged(sender As Object, e As EventArgs) Handles txtPercentualUfm.TextChanged
        ' The percentage uses TextBoxMoeda, while TxtValor and TxtValorPredial use
        ' TextBoxMoedaDecimal.
        Utils.TextBoxMoeda(txtPercentualUfm)
    End Sub

    Private Sub txtPercentualUfm_Click(sender As Object, e As EventArgs) Handles txtPercentualUfm.Click
        Utils.TextBoxMoeda(txtPercentualUfm)
    End Sub

    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus

        ' An empty year skips the refresh, so the grid keeps the rows of the previously entered
        ' year.
        If TxtExercicio.Text <> "" Then

            objItens_Iptu.AlimentaTributo(TxtExercicio.Text)
            objItens_Iptu.AlimentaGrid(DtGrid, TxtExercicio.Text)

        End If

    End Sub

    Private Sub TxtExercicio_SystemColorsChanged(sender As Object, e As EventArgs) Handles TxtExercicio.SystemColorsChanged

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' The fields are cleared before the panel opens, so a new entry starts empty. Enabling
        ' only BtIncluir makes the save the sole way out besides reloading from the grid.
        objItens_Iptu.limpar()

        Panel1.Enabled = True
        CmbTributo.Focus()

        BtIncluir.Enabled = True
        Button2.Enabled = False
        Button1.Enabled = False
        BtDeletar.Enabled = False

    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' GravarTabelaAlteracao is called with the loaded key before any field changes. The later
        ' save goes through BtIncluir, where VerificaChave finds the existing key and asks for
        ' confirmation.
        objItens_Iptu.GravarTabelaAlteracao(TxtExercicio.Text, CmbTributo.SelectedValue)
        Panel1.Enabled = True

        Button2.Enabled = False
        Button1.Enabled = False
        BtIncluir.Enabled = True
        BtDeletar.Enabled = False

    End Sub

End Class
