''' <summary>
''' Lets the user load items for the year typed in TxtExercicio into GridItens, tick which ones to
''' use, validate that selection and then generate a file from it. Every step goes through the one
''' shared objProtesto instance, which holds the grid data and selection between events. The buttons
''' have to be used in order: btConsultar loads the grid and turns on Button1, Button1 validates the
''' selection, and only a passing validation turns on btGerar. btGerar then checks several company
''' registration values, records an ID, uses that ID to generate the file and clears the form.
''' </summary>
Public Class FrmProtesto
    Protected objProtesto As New dbProtesto


    Private Sub FrmControleUsuario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objProtesto.DesmarcaTodos()

    End Sub

    Private Sub GridItens_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        Try
            objProtesto.contaSelecionado()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridItens_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        If GridItens.IsCurrentCellDirty Then
            ' Ticking a checkbox cell normally stays pending until the cell loses focus.
            ' Committing it here makes CellValueChanged fire right away, so the selection count
            ' updates with each click.
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
    Private Sub ch_sel_Click(sender As Object, e As EventArgs) Handles ch_sel.Click
        ' Everything is cleared first, so a tick marks every row and an untick leaves every row
        ' cleared.
        objProtesto.DesmarcaTodos()
        objProtesto.MarcarTodos(ch_sel.Checked)
    End Sub
    Private Sub btConsultar_Click(sender As Object, e As EventArgs) Handles btConsultar.Click
        objProtesto.alimentaGrid(TxtExercicio.Text)
        ch_sel.Checked = False
        GridItens.Enabled = True
        ch_sel.Enabled = True
        ' A new query drops any earlier validation, so btGerar stays off until Button1 passes
        ' again.
        btGerar.Enabled = False
        Button1.Enabled = True
    End Sub

    Private Sub btLimpar_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        TxtExercicio.Text = ""
        txtQtdeSelecionada.Text = ""
        TxtData.Value = Now
        GridItens.Rows.Clear()
        TxtExercicio.Focus()
    End Sub

    Private Sub btGerar_Click(sender As Object, e As EventArgs) Handles btGerar.Click
        Dim ibge As String = ""
        Dim nomepraca As String = ""
        Dim codigobp As String = ""
        Dim codProtesto As Integer = 1
        Dim Descmensagem As String = ""
        ' An empty or "0" selection count skips generation without any message.
        If txtQtdeSelecionada.Text <> "" And txtQtdeSelecionada.Text <> "0" Then
            If objProtesto.ValidaCampoCPFCNPJ <> "" Then
                MsgBox("Operação Cancelada!")
                Exit Sub
            End If

            ibge = objProtesto.BuscaIbge()
            ' The IBGE value must be exactly 7 characters, so a 5-character value such as "12345"
            ' stops generation here.
            If ibge = "" Or Len(ibge) <> 7 Then
                MsgBox("Favor Cadastrar Código IBGE do Município no Cadastro da Empresa!")
                Exit Sub
            End If

            nomepraca = objProtesto.BuscaNomePraca()
            If nomepraca = "" Then
                MsgBox("Favor cadastrar praça que o título deverá ser protestado! Menu: Cadastros/Empresa")
                Exit Sub
            End If
            ' A reply of "S" stops generation before any ID is recorded.
            If objProtesto.VerificaTransmitido() = "S" Then
                MsgBox("Alguma certidão selecionada ja consta como transmitida, operação cancelada!")
                Exit Sub
            End If

            codigobp = objProtesto.BuscaCodigoBP()
            If codigobp = "" Then
                MsgBox("Favor cadastrar Código de Compensação do Banco/Portador ou 999 para ambiente de testes! Menu: Cadastros/Empresa")
                Exit Sub
            End If


            ' The ID returned here is the one passed as text to GeraArquivo on the next line, so
            ' these two calls must stay in this order.
            codProtesto = objProtesto.GravarID(TxtData.Value.Date, nomepraca, ibge, codigobp)
            objProtesto.GeraArquivo(TxtData.Value.Date, CInt(txtQtdeSelecionada.Text), CStr(codProtesto), nomepraca, ibge, codigobp)

            ' Reuses the Limpar handler, which clears the inputs and the grid after the file is
            ' generated.
            btLimpar.PerformClick()
        End If
    End Sub

    Private Sub TxtExercicio_TextChanged(sender As Object, e As EventArgs) Handles TxtExercicio.TextChanged

    End Sub

    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        ' Validação de Números -- INICIO
        Dim cod As Short = Asc(e.KeyChar)
        ' SoNumeros returns 0 for any key it rejects, and setting e.Handled then blocks that
        ' character.
        cod = ValidaTextBox.SoNumeros(cod)
        If cod = 0 Then
            e.Handled = True
        End If
        ' Validação de Números -- FIM

    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Retorno As String = ""
        Dim Descmensagem As String = ""
        If txtQtdeSelecionada.Text = "" Or txtQtdeSelecionada.Text = "0" Then
            MsgBox("Nenhuma CDA selecionada para validação!")
            Exit Sub
        End If
        ' The grid is locked while validating, so the selection cannot change between the checks
        ' and generation.
        GridItens.Enabled = False
        Retorno = objProtesto.ValidarGeracao()
        If Retorno = "" Then
            ' An empty string means a check passed, so VerificaPagamento runs only after
            ' ValidarGeracao passes.
            Retorno = objProtesto.VerificaPagamento()
        End If
        If Retorno = "" Then
            MsgBox("Arquivo Validado!")
            btGerar.Enabled = True
            Button1.Enabled = False
            GridItens.Enabled = False
            ch_sel.Enabled = False

        Else
            ' When a check fails, the grid and select-all box are unlocked so the user can change
            ' the selection.
            GridItens.Enabled = True
            ch_sel.Enabled = True
        End If

    End Sub
End Class
