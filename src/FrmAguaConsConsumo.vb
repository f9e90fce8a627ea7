''' <summary>
''' A Windows form for picking a contribuinte and one of its cadastros, then querying or printing
''' consumption for an exercício. TxtContribuinte and CmbContribuinte mirror each other. A typed
''' code is checked through objAguaConsConsumo and selects the combo entry, and any combo change
''' writes the selected value back to the box. While TxtCadastro is empty and a contribuinte code is
''' set, ListaCadastros is cleared and shown; picking an item fills TxtCadastro and hides it again.
''' Both buttons require cadastro and exercício before running the query or the report.
''' </summary>
Public Class FrmAguaConsConsumo

    ''' <summary>
    ''' Single data object that every lookup, list fill, form reset and the consumption query goes
    ''' through.
    ''' </summary>
    Protected objAguaConsConsumo As New dbAguaConsConsumo

    Private Sub TxtContribuinte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtContribuinte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' SoNumeros returning 0 marks a key to reject, and setting Handled keeps it out of the
        ' box.
        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtContribuinte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.LostFocus
        Dim wcontribuinte As String

        If TxtContribuinte.Text <> "" Then

            wcontribuinte = objAguaConsConsumo.BuscaContribuinte(CInt(TxtContribuinte.Text))

            ' An empty string from BuscaContribuinte counts as found. Selecting the combo by value
            ' then raises the combo handlers, which write the value back into TxtContribuinte.
            If wcontribuinte = "" Then
                CmbContribuinte.SelectedValue = CInt(TxtContribuinte.Text)
            Else

                MsgBox("Contribuinte não Cadastrado!")
                TxtContribuinte.Text = ""
                TxtContribuinte.Focus()

            End If

        End If

    End Sub

    Private Sub TxtContribuinte_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtContribuinte.TextChanged
        If TxtContribuinte.Text = "" Then
            ' Clearing the code also drops the combo selection and the cadastro, so no stale pair
            ' is left behind.
            CmbContribuinte.SelectedValue = -1
            TxtCadastro.Text = ""
        End If
    End Sub

    Private Sub CmbContribuinte_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbContribuinte.SelectedIndexChanged
        Try
            ' Exceptions from reading SelectedValue are swallowed, so a selection with no usable
            ' value leaves the box unchanged.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmAguaConsConsumo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loads the contribuinte choices, then resets the form through the data object.
        objAguaConsConsumo.AlimentaContribuinte()

        objAguaConsConsumo.Limpar()

        ' The label text changes only when the system flag is exactly "Sim".
        If CadSis.WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If

    End Sub

    Private Sub TxtCadastro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.GotFocus
        ' Entering an empty TxtCadastro with a contribuinte set rebuilds and shows the cadastro
        ' list, as TextChanged does below.
        If TxtCadastro.Text = "" And TxtContribuinte.Text <> "" Then
            ListaCadastros.Items.Clear()
            objAguaConsConsumo.BuscaCadastroContribuinte(CDbl(TxtContribuinte.Text))
            ListaCadastros.Visible = True
        End If
    End Sub

    Private Sub TxtCadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCadastro.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        KeyAscii = CShort(ValidaTextBox.SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.LostFocus
        Dim wcadastro As String

        wcadastro = ""

        If TxtCadastro.Text <> "" Then

            wcadastro = objAguaConsConsumo.BuscaCadastro(CDbl(TxtCadastro.Text))

            ' BuscaCadastro returns "Erro" when nothing matches. Otherwise the returned
            ' contribuinte code selects the combo entry, which fills TxtContribuinte.
            If wcadastro <> "Erro" Then
                CmbContribuinte.SelectedValue = CInt(wcadastro)
            Else

                MsgBox("Cadastro Não Encontrado!")
                CmbContribuinte.SelectedValue = -1
                TxtContribuinte.Text = ""

            End If

        End If

        ' Once a cadastro is typed, the helper list is hidden.
        If TxtCadastro.Text <> "" And ListaCadastros.Visible Then
            ListaCadastros.Visible = False
        End If

    End Sub

    Private Sub TxtCadastro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCadastro.TextChanged
        If TxtCadastro.Text = "" And TxtContribuinte.Text <> "" Then
            ListaCadastros.Items.Clear()
            objAguaConsConsumo.BuscaCadastroContribuinte(CDbl(TxtContribuinte.Text))
            ListaCadastros.Visible = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Obrigatório!")
            Exit Sub
        End If

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If


        ' Exercício, cadastro and the checkbox state (the consumption mode) go to the data object,
        ' which runs the query.
        objAguaConsConsumo.ConsultaConsumo(CInt(TxtExercicio.Text), CDbl(TxtCadastro.Text), CkConsumo.Checked)

    End Sub

    Private Sub ListaCadastros_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListaCadastros.SelectedIndexChanged
        Dim wselecionado As String = ""
        Dim windice As Integer = 0

        windice = ListaCadastros.SelectedIndex
        If windice >= 0 Then
            wselecionado = ListaCadastros.Items(windice)

            ' Items are expected to look like "123 - text". InStr is 1-based, so for that item x =
            ' 5 - 2 = 3, and Mid(…, 1, 3) gives "123", dropping the space before the dash.
            Dim x As Integer = InStr(wselecionado, "-")

            x = x - 2

            wselecionado = Mid(wselecionado, 1, x)
            TxtCadastro.Text = wselecionado
            ' Focus moves on to the exercício, the next required field.
            TxtExercicio.Focus()

            ListaCadastros.Visible = False
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If TxtCadastro.Text = "" Then
            MsgBox("Cadastro Obrigatório!")
            Exit Sub
        End If

        If TxtExercicio.Text = "" Then
            MsgBox("Exercício Obrigatório!")
            Exit Sub
        End If

        Dim report As New Stimulsoft.Report.StiReport
        report.Load(CadSis.wk_caminho_rel + "\rel_consumo_agua.mrt")
        ' The template's own connections are removed and replaced by one named fonte_dados using
        ' CadSis.rel_caminho. The report therefore reads from the configured database.
        report.Dictionary.Databases.Clear()
        report.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", CadSis.rel_caminho, False))
        report.Dictionary.Variables("usuario").Value = CadSis.WkCodUsuario & "-" & CadSis.WkUsuario
        report("cadastro") = TxtCadastro.Text
        report("exercicio") = TxtExercicio.Text
        report("tipo") = CkConsumo.Checked()
        ' The variables are set before Compile, so the compiled report uses these values when
        ' shown.
        report.Compile()
        report.Show()
    End Sub

    Private Sub CmbContribuinte_TextChanged(sender As Object, e As EventArgs) Handles CmbContribuinte.TextChanged
        Try
            ' Same mirroring as SelectedIndexChanged, covering text changes in the combo.
            TxtContribuinte.Text = CmbContribuinte.SelectedValue
        Catch ex As Exception

        End Try
    End Sub

End Class
