' Lets the user search water service orders, tick some of them in a grid and close the ticked ones
' with one conclusion date and observation. The search button sends the five header filters to
' objAguaOS.BuscaOS and binds the returned table to the grid, setting up columns by position. The
' "select all" box and MarcarDivida write the first column of every grid row. The close button
' then reads each row's "Seleção" and "id" values and calls objAguaOS.EncerrarOS for each ticked
' row, then clears the form. A loading splash is shown around both database actions and is closed
' on every exit path.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen


Public Class FrmAguaOSEncerramento

    ''' <summary>
    ''' A single data-access instance serves both the search and the close handlers for as long as
    ''' the form is open.
    ''' </summary>
    Protected objAguaOS As dbAguaOS = New dbAguaOS()

    ''' <summary>
    ''' Loops over row handles 0 to DataRowCount - 1 and writes the first column (index 0) of each
    ''' underlying DataRow. Rows hidden by a grid filter are not in that count, so they keep their
    ''' state. With no data bound the count is 0 and nothing changes.
    ''' </summary>
    Public Sub MarcarDivida(ByVal grid1 As GridView, ByVal marcar As Boolean)
        Dim i As Integer = 0
        For i = 0 To grid1.DataRowCount - 1
            If marcar Then
                Dim row As DataRow = grid1.GetDataRow(i)
                row.Item(0) = True
            Else
                Dim row As DataRow = grid1.GetDataRow(i)
                row.Item(0) = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the filter boxes and unbinds the grid. Afterwards the close loop finds no rows until
    ''' a new search is run.
    ''' </summary>
    Public Sub LimparCabecalho()
        txtOS.Clear()
        txtDataAbertura.Clear()
        txtServico.Clear()
        txtContribuinte.Clear()
        txtCadastro.Clear()
        GridConsulta.DataSource = Nothing
        GridConsulta.DataMember = Nothing
    End Sub

    ''' <summary>
    ''' Resets the closing inputs: the observation becomes empty and the conclusion date becomes
    ''' today with no time part.
    ''' </summary>
    Public Sub LimparInfoOS()
        txtObservacao.Clear()
        txtDataConclusao.Value = Date.Now().Date
    End Sub


    Private Sub txtDataAbertura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataAbertura.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        ' SoNumeros decides which keys are allowed. A result of 0 is treated as a rejected key and
        ' swallowed on the next line.
        tecla = SoNumeros(tecla)

        If tecla = 0 Then e.Handled = True

        ' Adds the slash when 2 or 5 characters are already typed and the key is neither backspace
        ' (8) nor rejected (0). For example, "12" plus "0" becomes "12/0", building dd/mm/yyyy
        ' within MaxLength 10.
        If (Len(txtDataAbertura.Text) = 2 Or Len(txtDataAbertura.Text) = 5) And tecla <> 8 And tecla <> 0 Then
            txtDataAbertura.Text = txtDataAbertura.Text & "/"
            txtDataAbertura.SelectionStart = Len(txtDataAbertura.Text) + 1
        End If
    End Sub

    Private Sub txtOS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOS.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        tecla = SoNumeros(tecla)

        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub txtServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtServico.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        tecla = SoNumeros(tecla)

        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub txtContribuinte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContribuinte.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        tecla = SoNumeros(tecla)

        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub txtCadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCadastro.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        tecla = SoNumeros(tecla)

        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub txtDataAbertura_LostFocus(sender As Object, e As EventArgs) Handles txtDataAbertura.LostFocus
        ' An empty box is accepted and left as is. Anything else must parse with IsDate, or it is
        ' erased and focus goes back so the user can type it again.
        If txtDataAbertura.Text <> "" Then
            If Not IsDate(txtDataAbertura.Text) Then
                MsgBox("Data Inválida!")
                txtDataAbertura.Text = ""
                txtDataAbertura.Focus()
            End If
        End If
    End Sub

    Private Sub BtnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        ' The splash is shown before the query runs, and DoEvents lets it paint before the UI
        ' thread blocks on the database call.
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Application.DoEvents()

        Try

            ' All five filters are passed as raw text, including empty ones. Blank filters and the
            ' date format are left to BuscaOS.
            Dim tb_os As DataTable = objAguaOS.BuscaOS(txtDataAbertura.Text, txtOS.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text)

            ' The setup below uses column positions 0 to 19, so the returned table must have at
            ' least 20 columns in that order. Fewer columns makes Columns(n) throw, and the Catch
            ' closes the splash and shows the error.
            If tb_os.Rows.Count > 0 Then

                GridConsulta.DataSource = tb_os
                GridConsulta.DataMember = tb_os.ToString
                GridView1.ClearColumnsFilter()
                GridView1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
                GridView1.OptionsFind.ClearFindOnClose = True
                GridView1.OptionsView.ColumnAutoWidth = False

                GridView1.Columns(0).Caption = "Status"
                GridView1.Columns(0).Width = 80
                GridView1.Columns(0).Visible = True
                ' Only column 0 can be edited, so the checkbox-like status column is the one thing
                ' the user can change in a row.
                GridView1.Columns(0).OptionsColumn.AllowEdit = True
                GridView1.Columns(0).OptionsFilter.AllowAutoFilter = False

                GridView1.Columns(1).Caption = "N.º OS"
                GridView1.Columns(1).Width = 40
                GridView1.Columns(1).Visible = True
                GridView1.Columns(1).OptionsColumn.AllowEdit = False

                GridView1.Columns(2).Caption = "Data Abertura"
                GridView1.Columns(2).Width = 80
                GridView1.Columns(2).Visible = True
                GridView1.Columns(2).OptionsColumn.AllowEdit = False

                GridView1.Columns(3).Caption = "Ocorrência"
                GridView1.Columns(3).Width = 60
                GridView1.Columns(3).Visible = True
                GridView1.Columns(3).OptionsColumn.AllowEdit = False

                GridView1.Columns(4).Caption = ""
                GridView1.Columns(4).Width = 100
                GridView1.Columns(4).Visible = True
                GridView1.Columns(4).OptionsColumn.AllowEdit = False

                GridView1.Columns(5).Caption = "Serviço"
                GridView1.Columns(5).Width = 50
                GridView1.Columns(5).Visible = True
                GridView1.Columns(5).OptionsColumn.AllowEdit = False

                GridView1.Columns(6).Caption = "Descrição Serviço"
                GridView1.Columns(6).Width = 100
                GridView1.Columns(6).Visible = True
                GridView1.Columns(6).OptionsColumn.AllowEdit = False

                GridView1.Columns(7).Caption = "Cód. Requerente"
                GridView1.Columns(7).Width = 70
                GridView1.Columns(7).Visible = True
                GridView1.Columns(7).OptionsColumn.AllowEdit = False

                GridView1.Columns(8).Caption = "Requerente"
                GridView1.Columns(8).Width = 150
                GridView1.Columns(8).Visible = True
                GridView1.Columns(8).OptionsColumn.AllowEdit = False

                GridView1.Columns(9).Caption = "Cadastro"
                GridView1.Columns(9).Width = 70
                GridView1.Columns(9).Visible = True
                GridView1.Columns(9).OptionsColumn.AllowEdit = False

                GridView1.Columns(10).Caption = "Valor"
                GridView1.Columns(10).Width = 50
                GridView1.Columns(10).Visible = True
                GridView1.Columns(10).OptionsColumn.AllowEdit = False

                GridView1.Columns(11).Caption = "Parcelas"
                GridView1.Columns(11).Width = 50
                GridView1.Columns(11).Visible = True
                GridView1.Columns(11).OptionsColumn.AllowEdit = False

                GridView1.Columns(12).Caption = "Ano Início"
                GridView1.Columns(12).Width = 50
                GridView1.Columns(12).Visible = True
                GridView1.Columns(12).OptionsColumn.AllowEdit = False

                GridView1.Columns(13).Caption = "Mês Início"
                GridView1.Columns(13).Width = 50
                GridView1.Columns(13).Visible = True
                GridView1.Columns(13).OptionsColumn.AllowEdit = False

                ' Columns 14, 17 and 18 stay bound but hidden. Their values remain readable
                ' through the row even though they are not displayed.
                GridView1.Columns(14).Visible = False
                GridView1.Columns(14).OptionsColumn.AllowEdit = False

                GridView1.Columns(15).Caption = "Previsão Conclusão"
                GridView1.Columns(15).Width = 80
                GridView1.Columns(15).Visible = True
                GridView1.Columns(15).OptionsColumn.AllowEdit = False

                GridView1.Columns(16).Caption = "Data Liberação"
                GridView1.Columns(16).Width = 80
                GridView1.Columns(16).Visible = True
                GridView1.Columns(16).OptionsColumn.AllowEdit = False

                GridView1.Columns(17).Visible = False
                GridView1.Columns(17).OptionsColumn.AllowEdit = False

                GridView1.Columns(18).Visible = False
                GridView1.Columns(18).OptionsColumn.AllowEdit = False

                GridView1.Columns(19).Caption = "Observações"
                GridView1.Columns(19).Width = 150
                GridView1.Columns(19).Visible = True
                GridView1.Columns(19).OptionsColumn.AllowEdit = False

                Application.DoEvents()
                ' The splash is closed on each of the three exits (results, no results, error) and
                ' always before any MsgBox, so the dialog is not left behind the loading form.
                SplashScreenManager.CloseForm()
            Else
                Application.DoEvents()
                SplashScreenManager.CloseForm()

                ' The grid is unbound when nothing is found, so rows from an earlier search cannot
                ' be ticked and closed by mistake.
                GridConsulta.DataSource = Nothing
                GridConsulta.DataMember = Nothing

                MsgBox("Ordem de serviço não encontrada!")
                Exit Sub
            End If

        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.CloseForm()
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    Private Sub ChTodos_Click(sender As Object, e As EventArgs) Handles ChTodos.Click
        ' Passes the box's state as it is after the click, so checking ticks every visible row and
        ' unchecking clears them.
        MarcarDivida(GridView1, ChTodos.Checked)
    End Sub

    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        Application.DoEvents()

        Try
            Dim i As Integer
            For i = 0 To GridView1.DataRowCount - 1

                ' Reads the field named "Seleção", while MarcarDivida writes column index 0 of the
                ' row. Both must refer to the same column for "select all" to affect which orders
                ' are closed.
                If GridView1.GetRowCellValue(i, "Seleção") = True Then

                    Dim NumOS As Integer = CInt(GridView1.GetRowCellValue(i, "id"))

                    ' Every ticked order gets the same conclusion date and observation. If one
                    ' call throws, the loop stops there and orders already closed stay closed, and
                    ' the form is not cleared.
                    objAguaOS.EncerrarOS(NumOS, txtDataConclusao.Value, txtObservacao.Text)

                End If

            Next

            Application.DoEvents()
            SplashScreenManager.CloseForm()
            MsgBox("Ordem(s) de serviço(s) encerrada(s) com sucesso!")

            ' Both clears run only after the whole loop succeeds. This unbinds the grid, so closed
            ' orders are not shown with stale status until a new search.
            LimparCabecalho()
            LimparInfoOS()
        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.CloseForm()
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the search side. The conclusion date and observation typed for closing are kept.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
        LimparCabecalho()
    End Sub

    ''' <summary>
    ''' Resets only the closing inputs. The search results and the ticks in the grid are kept.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        LimparInfoOS()
    End Sub

    Private Sub FrmAguaOSEncerramento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
