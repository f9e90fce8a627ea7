' Runs a cancellation screen. The user narrows a search by contributor, system, registration,
' year, month, installment and debt codes, Button1 runs the query calls, and Button3 walks the
' checked rows of GridItens to issue cancellations. All data work goes through the one
' objCancelamentoParametros instance, which receives control values as plain arguments. Button1
' tags each run with a random number, shown in TxtRetorno, and passes that same number to
' DeletaDados, ConsultaDivida and DeletaDivida in that order. TxtContribuinte and CmbContribuinte
' keep each other in step through their change handlers, and grid checkbox edits are committed at
' once so SomarValorGrid reruns.
Imports System
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DBD = Arrecadacao.CadSis
Imports BO = Arrecadacao.Bibliotecas.Bibliotecas
Imports BO1 = Arrecadacao.Bibliotecas.Bibliotecas1
Imports RALDELIO.Database
Imports RALDELIO.Basico

Public Class FrmCancelamentoParametros
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared helper used by every handler below; it is created with the form, so its state lasts
    ''' as long as the form does.
    ''' </summary>
    Protected objCancelamentoParametros As New dbCancelamentoParametros

    ''' <summary>
    ''' ValidaTextBox.SoNumeros decides per keystroke; a 0 result is treated as rejected and setting
    ''' Handled discards the character. The other numeric boxes repeat this exact filter.
    ''' </summary>
    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        ' An empty box skips the lookup entirely, so tabbing out of a blank field never shows the
        ' message.
        If TxtContribuinte.Text <> "" Then
            Dim contribuinte As String
            contribuinte = objCancelamentoParametros.BuscaContribuinte(TxtContribuinte.Text)
            ' An empty string from BuscaContribuinte selects the matching combo entry; any
            ' non-empty result shows the message, clears the box and puts focus back.
            If contribuinte = "" Then
                CmbContribuinte.SelectedValue = TxtContribuinte.Text
            Else
                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()
            End If
        End If
        Exit Sub
    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        ' Clearing the code also drops the combo selection, so the two controls never show
        ' different contributors.
        If TxtContribuinte.Text = "" Then
            CmbContribuinte.SelectedValue = -1
        End If
    End Sub

    Private Sub CmbContribuinte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbContribuinte.KeyUp
        ' Delete empties both controls; setting Text to "" also raises TextChanged above, which
        ' resets SelectedValue to -1.
        If e.KeyCode = Keys.Delete Then
            CmbContribuinte.SelectedIndex = -1
            TxtContribuinte.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        ' SelectedValue can be Nothing or unconvertible while the list is changing, so any error
        ' is swallowed and the box keeps its text.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TxtAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAno.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtParcela.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCodSubDivida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodSubDivida.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The three Alimenta calls run before any SelectedValue assignment below.
    ''' </summary>
    Private Sub FrmCancelamentoParametros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim contribInt As Integer
        objCancelamentoParametros.AlimentaMotivo()
        objCancelamentoParametros.AlimentaContribuinte()
        objCancelamentoParametros.AlimentaSistema()
        ' An empty TxtConsulta gives the normal start through Limpar; otherwise its text selects
        ' the system, Limpar1 is used, and correction, fine and interest are all checked.
        If TxtConsulta.Text = "" Then
            objCancelamentoParametros.Limpar()
        Else
            CmbSistema.SelectedValue = TxtConsulta.Text
            objCancelamentoParametros.Limpar1()
            ChCorrecao.Checked = True
            ChMulta.Checked = True
            ChJuros.Checked = True
            contribInt = objCancelamentoParametros.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            ' A 0 result is treated as no contributor found and leaves both contributor controls
            ' untouched.
            If contribInt <> 0 Then
                TxtContribuinte.Text = contribInt
                CmbContribuinte.SelectedValue = contribInt
            End If
            ' TxtConsulta is cleared after use; Load is the only handler here that reads it.
            TxtConsulta.Text = ""
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim WkConsultaCorrigido As String = ""
        ' Both checks end the handler before the random key is drawn or anything is deleted.
        If CmbMotivo_Cancelamento.Text = "" Then
            MsgBox("Favor Selecionar Motivo do Cancelamento!")
            Exit Sub
        End If
        ' A system is required only when grouping is on; with grouping off an empty system is
        ' passed through as is.
        If ChAgrupar.Checked = True And CmbSistema.Text = "" Then
            MsgBox("Favor Selecionar um Sistema!")
            Exit Sub
        End If

        Dim rnd As Random = New Random()
        Dim rndInt As Integer = 0
        ' Next(999) yields 0 to 998; with DBD.WkCodUsuario it keys this run's data for
        ' DeletaDados, ConsultaDivida and DeletaDivida.
        rndInt = rnd.Next(999)
        TxtRetorno.Text = CStr(rndInt)

        ' Frame stays disabled after this handler returns; only Button2 enables it again.
        Me.Frame.Enabled = False
        ' An unchecked ChCorrigido passes "valor" as the first DeletaDivida argument, a checked
        ' one passes "".
        If ChCorrigido.Checked = False Then
            WkConsultaCorrigido = "valor"
        Else
            WkConsultaCorrigido = ""
        End If

        PictureCarregando.Visible = True
        ' Refresh forces the loading image to paint, since the calls that follow run on the UI
        ' thread before control returns to the message loop.
        PictureCarregando.Refresh()

        'apaga a temp
        objCancelamentoParametros.DeletaDados(DBD.WkCodUsuario, rndInt)
        ' The two literal False values fill fixed parameters of ConsultaDivida; the last argument
        ' is the same rndInt just given to DeletaDados.
        objCancelamentoParametros.ConsultaDivida(TxtContribuinte.Text, CmbSistema.SelectedValue, TxtCadastro.Text, TxtCadastroFinal.Text, TxtAno.Text, TxtMes.Text, TxtParcela.Text, TxtCodDivida.Text, TxtCodSubDivida.Text, False, False, chAtualizar.Checked, TxtVencimento.Text, ChCorrecao.Checked, ChMulta.Checked, ChJuros.Checked, chdivida.Checked, TxtValor.Text, rndInt)

        ' The text "0,00" passes 0; any other text goes through CDec, so a value like "150,00"
        ' passes 150 under a culture that uses a comma as the decimal separator.
        If TxtValor.Text <> "0,00" Then
            objCancelamentoParametros.DeletaDivida(WkConsultaCorrigido, CDec(TxtValor.Text), rndInt, ChAgrupar.Checked)
        Else
            objCancelamentoParametros.DeletaDivida(WkConsultaCorrigido, 0, rndInt, ChAgrupar.Checked)
        End If
        objCancelamentoParametros.SomarValorGrid()
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub

    Private Sub CmbSistema_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSistema.KeyUp
        ' Delete clears the system choice, the value Button1 checks when grouping is on.
        If e.KeyCode = Keys.Delete Then
            CmbSistema.SelectedIndex = -1
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Undoes the lock set by Button1 and resets the fields through Limpar before returning
        ' focus to the contributor box.
        Frame.Enabled = True
        objCancelamentoParametros.Limpar()
        TxtContribuinte.Focus()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim Msg As String = ""
        Dim dblContribuinte As Double = 0
        Dim sistemaInt As Integer = 0
        Dim dblCadastro As Double = 0

        If MsgBox("Confirma Cancelamento dos Registros Selecionados nada data de " & Now(), vbYesNo) = vbNo Then
            Exit Sub
        End If

        ' Msg starts as the not-found text and is cleared on the first checked row, so if rows
        ' exist but none is checked the user still sees that message.
        If GridItens.Rows.Count > 0 Then
            Msg = "Nenhum Registro Encontrado para o Cancelamento!"
            PictureCarregando.Visible = True
            PictureCarregando.Refresh()
            For Each oGridItensRow As DataGridViewRow In GridItens.Rows
                If oGridItensRow.Cells("seleciona").Value = True Then
                    Msg = ""
                    dblContribuinte = oGridItensRow.Cells("contribuinte").Value
                    sistemaInt = oGridItensRow.Cells("sistema").Value
                    dblCadastro = oGridItensRow.Cells("cadastro").Value
                    ' With grouping on only the contributor, date and reason are passed, so
                    ' sistema and cadastro read above go unused for that call; each checked row
                    ' still triggers one call.
                    If ChAgrupar.Checked = True Then
                        objCancelamentoParametros.GerarCancelamento(dblContribuinte, TxtVencimento.Value.Date, CmbMotivo_Cancelamento.SelectedValue)
                    Else
                        objCancelamentoParametros.GerarCancelamentoCadastro(dblContribuinte, sistemaInt, dblCadastro, TxtVencimento.Value.Date, CmbMotivo_Cancelamento.SelectedValue)
                    End If
                End If
            Next
            PictureCarregando.Visible = False
            PictureCarregando.Refresh()
        Else
            Msg = "Nenhum Registro Encontrado para o Cancelamento!"
        End If
        If Msg = "" Then
            MsgBox("Cancelamento Efetuado com Sucesso!")
            ' Button3 is disabled only after a successful run; the failure path leaves it enabled.
            Button3.Enabled = False
        Else
            MsgBox(Msg)
        End If
    End Sub
    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        Dim contribInt As Integer
        ' Both the system and the registration are needed for the lookup; with either blank the
        ' contributor is left as typed.
        If CmbSistema.Text <> "" And TxtCadastro.Text <> "" Then
            contribInt = objCancelamentoParametros.BuscaContribuinteCadastro(CmbSistema.SelectedValue, TxtCadastro.Text)
            If contribInt <> 0 Then
                TxtContribuinte.Text = contribInt
                CmbContribuinte.SelectedValue = contribInt
            End If
        End If
    End Sub

    Private Sub TxtMes_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMes.LostFocus
        Try
            ' CDbl throws on empty or non-numeric text; the empty Catch then leaves the box
            ' unchanged. A value such as 13 clears the box and shows the range message.
            If ((CDbl(TxtMes.Text) < 1) OrElse (CDbl(TxtMes.Text) > 12)) OrElse (CDbl(TxtMes.Text) = 0) Then
                TxtMes.Clear()
                MsgBox("Mês inválido, valores de meses válidos de 1 à 12", vbInformation)
            End If
        Catch

        End Try
    End Sub


    Private Sub GridItens_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridItens.CurrentCellDirtyStateChanged
        ' CommitEdit pushes a checkbox toggle into the cell right away, so CellValueChanged fires
        ' and the total updates without the user leaving the cell.
        If GridItens.IsCurrentCellDirty Then
            GridItens.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub ch_sel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch_sel.Click
        ' Passes the header checkbox state to MarcarTodos, which receives the same value for every
        ' row.
        objCancelamentoParametros.MarcarTodos(ch_sel.Checked)
    End Sub

    Private Sub TxtValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtValor.KeyPress
        ' Keystrokes are filtered here, while TextChanged hands the whole box to
        ' Utils.TextBoxMoeda; Button1 compares whatever text that routine leaves with "0,00".
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtValor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtValor.TextChanged
        Call Utils.TextBoxMoeda(TxtValor)
    End Sub

    Private Sub CmbContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.TextChanged
        ' Mirrors the SelectedIndexChanged handler so typing in the combo also refreshes the code
        ' box; conversion errors are ignored.
        Try
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ChAgrupar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChAgrupar.CheckedChanged

    End Sub

    Private Sub GridItens_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub

    Private Sub GridItens_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridItens.CellMouseDoubleClick

    End Sub

    Private Sub GridItens_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridItens.CellValueChanged
        ' Recomputes the grid total after every cell change; any exception is swallowed so an edit
        ' never stops on an error.
        Try
            objCancelamentoParametros.SomarValorGrid()
        Catch ex As Exception

        End Try
    End Sub
End Class
