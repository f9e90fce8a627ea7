''' <summary>
''' Runs the excess-consumption rate screen: toolbar clicks set a one-letter Status, check the key
''' text boxes, and pass every read, write, delete and move to objCadExcesso_Agua, whose record key
''' is exercício plus minimum and maximum quantity. Toolbar and Frame state is switched through
''' BotaoInicio, BotaoNovoAlterar and BotaoPesquisa, always given ToolBotoes and Frame. Saving
''' checks for duplicates only when Status is "N", so BtNovo or BtAlterar decides which path
''' BtSalvar takes. Searching shows PainelConsulta over Frame, fills DtGrid from TxtParam, and a
''' double-click loads the chosen row back.
''' </summary>
Public Class FrmCadExcesso_Agua

    'objetos publicos e privados
    Protected objCadExcesso_Agua As New dbCadExcesso_Agua
    ''' <summary>
    ''' Holds "N" after BtNovo, "A" after BtAlterar and "" after BtCancela; BtSalvar reads it to
    ''' decide whether to run the duplicate check.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        ' Marks the next save as an insert, which turns on the VerificaChave check in BtSalvar.
        Status = "N"
        objCadExcesso_Agua.limpar()
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        TxtExercicio.Select()
    End Sub
    ''' <summary>
    ''' Checks the three key boxes in order and stops at the first empty one, so only one message
    ''' shows per click.
    ''' </summary>
    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click
        Try

            If TxtExercicio.Text = "" Then
                MsgBox("Informe o exercício!", MsgBoxStyle.Critical)
                TxtExercicio.Focus()
                Exit Sub
            End If

            If TxtQtdMinima.Text = "" Then
                MsgBox("Informe a quantidade mínima de consumo!", MsgBoxStyle.Critical)
                TxtQtdMinima.Focus()
                Exit Sub
            End If

            If TxtQtdMaxima.Text = "" Then
                MsgBox("Informe a quantidade máxima de consumo!", MsgBoxStyle.Critical)
                TxtQtdMaxima.Focus()
                Exit Sub
            End If

            ' Every conversion below runs inside the Try, so bad text ends in the "Erro na
            ' Gravação!" message rather than an unhandled exception.
            With objCadExcesso_Agua
                'EFETUANDO UMA DUPLA VERIFICACAO
                If Status = "N" Then
                    ' The key sent here is all three boxes, so two bands of the same year that
                    ' share a minimum but differ in maximum count as different records. A
                    ' ten-digit quantity such as 9999999999 fits MaxLength 10 but is above
                    ' 2147483647, so CInt throws OverflowException and control goes to the Catch.
                    If .VerificaChave(CInt(TxtExercicio.Text), CInt(TxtQtdMinima.Text), CInt(TxtQtdMaxima.Text)) > 0 Then

                        MsgBox("Registro Duplicado!")
                        ' Leaves Status at "N" and the fields as typed, so the user can edit the
                        ' key and save again.
                        Exit Sub
                    End If
                End If

                'salvando registro


                .Gravar(CInt(TxtExercicio.Text), CInt(TxtQtdMinima.Text), CInt(TxtQtdMaxima.Text), CDec(TxtValor_agua_resid.Text), CDec(TxtValor_agua_comercial.Text), CDec(TxtValor_agua_industrial.Text), CDec(TxtValor_agua_outros.Text), CDec(TxtValor_esgoto_resid.Text), CDec(TxtValor_esgoto_comercial.Text), CDec(TxtValor_esgoto_industrial.Text), CDec(TxtValor_esgoto_outros.Text))
                MsgBox("Cadastro salvo com sucesso!", MsgBoxStyle.Information)
                ' The eight rates go through CDec, which parses with the current culture; under a
                ' comma-decimal culture "1.234,56" becomes 1234.56.
                BotaoInicio(Me.ToolBotoes, Me.Frame)
                ' Clearing comes after BotaoInicio, so the form is back in its idle toolbar state
                ' before the fields are emptied.
                objCadExcesso_Agua.limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" + vbCrLf + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only TxtExercicio is checked, so edit mode opens even when the quantity boxes are empty.
    ''' </summary>
    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        If TxtExercicio.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        ' With "A", BtSalvar goes straight to Gravar without the duplicate check.
        Status = "A"
        BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)
        TxtExercicio.Select()
    End Sub

    ''' <summary>
    ''' Reads the key of the first selected grid row and asks objCadExcesso_Agua to load that
    ''' record.
    ''' </summary>
    Sub Carregar()
        Dim linha As Integer
        Try
            ' GetFirstRow returns -1 when no row is selected, which the next test uses to do
            ' nothing.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                ' Cells 0, 1 and 2 are passed in that order as the key. Val turns each cell value
                ' into a number and yields 0 for text that does not start with digits, so "2010"
                ' gives 2010 and "abc" gives 0.
                objCadExcesso_Agua.Carregar(Val(DtGrid.Rows(linha).Cells(0).Value), Val(DtGrid.Rows(linha).Cells(1).Value), Val(DtGrid.Rows(linha).Cells(2).Value))


            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try

    End Sub
    ''' <summary>
    ''' All three key boxes must be filled, because DeletaRegistro takes the full exercício, minimum
    ''' and maximum key.
    ''' </summary>
    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If TxtExercicio.Text <> "" And TxtQtdMinima.Text <> "" And TxtQtdMaxima.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    objCadExcesso_Agua.DeletaRegistro(CInt(TxtExercicio.Text), CInt(TxtQtdMinima.Text), CInt(TxtQtdMaxima.Text))
                    objCadExcesso_Agua.limpar()
                Catch ex As Exception
                    MsgBox("Erro na Exclusão!" + vbCrLf + ex.Message)
                End Try
            End If
            ' Runs whether the user answered Yes or No, so the toolbar goes back to its idle state
            ' either way.
            BotaoInicio(Me.ToolBotoes, Me.Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        ' Clearing Status here means a later save without BtNovo skips the duplicate check.
        Status = ""
        objCadExcesso_Agua.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub
    ''' <summary>
    ''' Runs on BtPrimeiro clicks and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        objCadExcesso_Agua.MovePrimeiro()
    End Sub
    ''' <summary>
    ''' Runs on BtUltimo clicks and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        objCadExcesso_Agua.MoveUltimo()
    End Sub
    ''' <summary>
    ''' Runs on BtAnterior clicks; the step back is taken from the current exercício and minimum
    ''' quantity only, and the maximum box is not sent.
    ''' </summary>
    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click
        If TxtExercicio.Text = "" Then Exit Sub
        objCadExcesso_Agua.moveanterior(CInt(TxtExercicio.Text), CInt(TxtQtdMinima.Text))
    End Sub
    ''' <summary>
    ''' Runs on BtProximo clicks and steps forward from the current exercício and minimum quantity.
    ''' </summary>
    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click
        If TxtExercicio.Text = "" Then Exit Sub
        objCadExcesso_Agua.moveproximo(CInt(TxtExercicio.Text), CInt(TxtQtdMinima.Text))
    End Sub

    ''' <summary>
    ''' Acts as a toggle: the first click opens the search panel and the second closes it and
    ''' restores the idle toolbar.
    ''' </summary>
    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clears the columns so that AlimentaGrid builds them again for each search.
            DtGrid.Columns.Clear()
            ' At design time the panel sits at (8, 383), below the 364-pixel-high client area;
            ' moving it to (8, 30) puts it exactly over Frame, which has the same 656 by 326 size.
            PainelConsulta.Top = 30
            PainelConsulta.Left = 8
            BotaoPesquisa(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = True
            TxtParam.Select()
        Else
            BotaoInicio(Me.ToolBotoes, Me.Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' TxtParam is sent as typed, including when it is empty.
        objCadExcesso_Agua.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    ''' <summary>
    ''' Loads the selected row, then closes the panel the same way the second BtPesquisar click
    ''' does.
    ''' </summary>
    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
        PainelConsulta.Visible = False
    End Sub

    ''' <summary>
    ''' Starts with empty fields and the idle toolbar, so a record only appears after navigation or
    ''' a search.
    ''' </summary>
    Private Sub FrmCadExcesso_Agua_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCadExcesso_Agua.limpar()
        BotaoInicio(Me.ToolBotoes, Me.Frame)
    End Sub

    ''' <summary>
    ''' SoNumeros returns 0 for keys it rejects, and setting Handled drops that keystroke; the same
    ''' pattern is used for every numeric box below.
    ''' </summary>
    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQtdMinima.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TextChanged fires for code changes as well as typing, so every value set by limpar or a load
    ''' also passes through TextBoxMoeda.
    ''' </summary>
    Private Sub TxtValor_agua_resid_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_agua_resid.TextChanged
        TextBoxMoeda(TxtValor_agua_resid)
    End Sub
    Private Sub TxtValor_agua_comercial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_agua_comercial.TextChanged
        TextBoxMoeda(TxtValor_agua_comercial)
    End Sub
    Private Sub TxtValor_agua_industrial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_agua_industrial.TextChanged
        TextBoxMoeda(TxtValor_agua_industrial)
    End Sub
    Private Sub TxtValor_agua_outros_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_agua_outros.TextChanged
        TextBoxMoeda(TxtValor_agua_outros)
    End Sub
    Private Sub TxtValor_esgoto_resid_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_resid.TextChanged
        TextBoxMoeda(TxtValor_esgoto_resid)
    End Sub
    Private Sub TxtValor_esgoto_comercial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_comercial.TextChanged
        TextBoxMoeda(TxtValor_esgoto_comercial)
    End Sub
    Private Sub TxtValor_esgoto_industrial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_industrial.TextChanged
        TextBoxMoeda(TxtValor_esgoto_industrial)
    End Sub
    Private Sub TxtValor_esgoto_outros_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor_esgoto_outros.TextChanged
        TextBoxMoeda(TxtValor_esgoto_outros)
    End Sub
    Private Sub TxtQtdMaxima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQtdMaxima.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The rate boxes get the same key filter as the key boxes, so typing is limited to what
    ''' SoNumeros accepts while TextBoxMoeda handles the display.
    ''' </summary>
    Private Sub TxtValor_agua_resid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_resid.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_agua_comercial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_comercial.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_agua_industrial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_industrial.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_agua_outros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_agua_outros.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_esgoto_resid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_resid.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_esgoto_comercial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_comercial.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_esgoto_industrial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_industrial.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtValor_esgoto_outros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor_esgoto_outros.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParam.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as clicking Consultar.
    ''' </summary>
    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub
End Class
