''' <summary>
''' A form for keeping debit and credit parameter records for each system, working through the data
''' object in objDebitoCredito. On load it fills the system list and the grid. Double-clicking a
''' grid row loads that record into the fields. Save and Delete write through the same object and
''' then call Limpar, which clears the fields and reloads the grid. The Delete button is enabled
''' only while txtID holds the id of a loaded record.
''' </summary>
Public Class FrmDebitoCredito_Parametros
    ''' <summary>
    ''' Every query and write on the form goes through this one shared instance.
    ''' </summary>
    Protected objDebitoCredito As New dbDebitoCredito

    Private Sub Limpar()
        txtID.Clear()
        pnSistema.SelectedIndex = -1
        txtVencimentoInicial.Value = Date.Now.Date
        txtVencimentoFinal.Value = Date.Now.Date
        pnDebito.SelectedIndex = -1
        pnCredito.SelectedIndex = -1
        txtObservacoes.Clear()

        ' The grid is reloaded here so that changes made by Save or Delete show up at once.
        AlimentarGrid(DtGrid)
        ' This must run after txtID.Clear so that Delete ends up disabled.
        AtivarBotaoDeletarDropSistema()
    End Sub
    Private Sub AlimentarSistema(pnSistema As ComboBox)
        Dim dt As DataTable

        dt = objDebitoCredito.BuscarSistemas()

        ' Binding to DefaultView makes SelectedValue return the "codigo" column, which Save casts
        ' to Integer.
        pnSistema.DataSource = dt.DefaultView
        pnSistema.DisplayMember = "coluna12"
        pnSistema.ValueMember = "codigo"
        ' Binding a data source selects the first item, so this resets the list to no system,
        ' which Save's validation then rejects.
        pnSistema.SelectedIndex = -1
    End Sub
    Private Sub AlimentarCampos(id As Integer)
        Dim dt As DataTable

        ' Only the first returned row is used; if no rows come back, the form is cleared instead.
        dt = objDebitoCredito.BuscarUltimo(id)

        If dt.Rows.Count > 0 Then
            txtID.Text = dt.Rows(0).Item("id")
            pnSistema.SelectedValue = dt.Rows(0).Item("sistema")
            txtVencimentoInicial.Value = dt.Rows(0).Item("vencimento_inicial")
            txtVencimentoFinal.Value = dt.Rows(0).Item("vencimento_final")
            ' "S" maps to "SIM" and any other value to "NÃO"; Save later takes the first character
            ' back, giving "S" or "N".
            pnDebito.SelectedItem = If(dt.Rows(0).Item("debito") = "S", "SIM", "NÃO")
            pnCredito.SelectedItem = If(dt.Rows(0).Item("credito") = "S", "SIM", "NÃO")
            txtObservacoes.Text = dt.Rows(0).Item("observacoes")
        Else
            Limpar()
        End If
    End Sub
    Private Sub AlimentarCampos()
        Dim linha As Integer

        Try
            ' GetFirstRow returns -1 when no row is selected, and then nothing is loaded.
            linha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If linha > -1 Then
                ' The id is read from the hidden first column. Val followed by CInt turns a
                ' non-numeric cell into 0.
                AlimentarCampos(CInt(Val(DtGrid.Rows(linha).Cells(0).Value)))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub AlimentarGrid(grid As DataGridView)
        Dim dt As DataTable

        dt = objDebitoCredito.BuscarTodos()

        With grid
            ' The columns are set up by position, so they depend on the column order BuscarTodos
            ' returns; column 0 must stay the id that AlimentarCampos reads.
            .DataSource = dt.DefaultView
            .Columns(0).HeaderText = "id"
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Sistema"
            .Columns(1).Width = 50
            .Columns(2).HeaderText = "Venc. Inicial"
            .Columns(3).HeaderText = "Venc. Final"
            .Columns(4).HeaderText = "Débito"
            .Columns(4).Width = 50
            .Columns(5).HeaderText = "Crédito"
            .Columns(5).Width = 50
            .Columns(6).Visible = False
            .Columns(7).HeaderText = "Usuário Cadastrado"
            .Columns(7).Width = 130
            .Columns(8).HeaderText = "Data Cadastro"
        End With
    End Sub
    Private Sub AtivarBotaoDeletarDropSistema()
        If txtID.Text <> "" Then
            btnDeletar.Enabled = True
        Else
            btnDeletar.Enabled = False
        End If
    End Sub

    Private Sub pnSistema_KeyUp(sender As Object, e As KeyEventArgs) Handles pnSistema.KeyUp
        ' Pressing Delete clears the selection, so Save will ask for a value again.
        If e.KeyCode = Keys.Delete Then pnSistema.SelectedIndex = -1
    End Sub
    Private Sub pnDebito_KeyUp(sender As Object, e As KeyEventArgs) Handles pnDebito.KeyUp
        If e.KeyCode = Keys.Delete Then pnDebito.SelectedIndex = -1
    End Sub
    Private Sub pnCredito_KeyUp(sender As Object, e As KeyEventArgs) Handles pnCredito.KeyUp
        If e.KeyCode = Keys.Delete Then pnCredito.SelectedIndex = -1
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        AlimentarCampos()
        AtivarBotaoDeletarDropSistema()
    End Sub
    Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        Limpar()
    End Sub

    Private Sub FrmDebitoCredito_Parametros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AlimentarSistema(pnSistema)
        AlimentarGrid(DtGrid)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Dim ok, execute As Boolean
        Dim identificador, consultaSistema, consulta As Integer

        ' The form is disabled during the save so a second click cannot start another save; Finally
        ' re-enables it after every branch, a database error included.
        Me.Enabled = False
        Try

            If pnSistema.SelectedIndex = -1 Then
                MsgBox("Selecione o sistema", MsgBoxStyle.Critical)
                pnSistema.Select()
            ElseIf txtVencimentoInicial.Value.Date > txtVencimentoFinal.Value.Date Then
                MsgBox("O período final não pode ser menor que o inicial", MsgBoxStyle.Critical)
                txtVencimentoFinal.Select()
            ElseIf pnDebito.SelectedIndex = -1 Then
                MsgBox("Selecione uma opção para débito", MsgBoxStyle.Critical)
                pnDebito.Select()
            ElseIf pnCredito.SelectedIndex = -1 Then
                MsgBox("Selecione uma opção para crédito", MsgBoxStyle.Critical)
                pnCredito.Select()
            Else
                ok = False
                execute = False

                identificador = 0
                consultaSistema = 0
                consulta = 0


                ' Substring(0, 1) reduces "SIM" or "NÃO" to "S" or "N". A nonzero result means an
                ' identical record already exists.
                identificador = objDebitoCredito.BuscarID(CInt(pnSistema.SelectedValue), txtVencimentoInicial.Value.Date, txtVencimentoFinal.Value.Date, pnDebito.SelectedItem.ToString.Substring(0, 1), pnCredito.SelectedItem.ToString.Substring(0, 1), txtObservacoes.Text)


                If identificador = 0 Then

                    If txtID.Text <> "" Then

                        consultaSistema = objDebitoCredito.BuscarSistema(CInt(txtID.Text))

                        ' If the loaded record keeps its system, it is deleted and then rewritten.
                        ' Otherwise the record already stored for the newly chosen system is
                        ' removed, if there is one.
                        If consultaSistema = pnSistema.SelectedValue Then
                            objDebitoCredito.Deletar(CInt(txtID.Text))
                        Else
                            consulta = objDebitoCredito.BuscarPorSistema(CInt(pnSistema.SelectedValue))

                            If consulta > 0 Then
                                objDebitoCredito.Deletar(consulta)
                            End If
                        End If

                    Else

                        ' With no record loaded, any existing record for the chosen system is
                        ' deleted first, so the new row takes its place.
                        consulta = objDebitoCredito.BuscarPorSistema(CInt(pnSistema.SelectedValue))

                        If consulta > 0 Then
                            objDebitoCredito.Deletar(consulta)
                        End If

                    End If

                    ' Gravar receives Date.Now as the registration timestamp.
                    identificador = objDebitoCredito.Gravar(CInt(pnSistema.SelectedValue), txtVencimentoInicial.Value.Date, txtVencimentoFinal.Value.Date, pnDebito.SelectedItem.ToString.Substring(0, 1), pnCredito.SelectedItem.ToString.Substring(0, 1), txtObservacoes.Text, Date.Now)

                    Limpar()

                Else
                    ' An identical record exists, so nothing is written and the form is only
                    ' reset.
                    MsgBox("Operação concluída")
                    Limpar()
                End If
            End If

        Finally
            Me.Enabled = True
        End Try
    End Sub
    Private Sub btnDeletar_Click(sender As Object, e As EventArgs) Handles btnDeletar.Click
        If txtID.Text = "" Then
            MsgBox("Por favor, selecione um registro já cadastrado.", MsgBoxStyle.Critical)
        Else
            ' Deletes the loaded record. Limpar then refreshes the grid and disables Delete again.
            objDebitoCredito.Deletar(CInt(txtID.Text))
            Limpar()
        End If
    End Sub
End Class
