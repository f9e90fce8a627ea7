Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraSplashScreen.SplashScreenManager
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Lets staff narrow open service orders with the header filters, loads the matches into
''' GridConsulta, and closes every ticked row using the note and date from the lower group. Column 0
''' of the table returned by objAguaOS.BuscaOS carries the tick. MarcarDivida writes it by index and
''' btnAtualizar_Click reads it by the name Seleção, so both must refer to the same column.
''' </summary>
Public Class FrmAguaOSEncerramento

    '-------------------------- variaveis -------------------------------
    Protected objAguaOS As dbAguaOS = New dbAguaOS

    '-------------------------- Funcoes ----------------------------------
    Sub MarcarDivida(ByVal grid1 As GridView, ByVal marcar As Boolean)
        ' DataRowCount counts only the data rows the view currently shows. With a value typed in
        ' the auto filter row, only the matching orders are ticked or unticked, since row handles
        ' 0 to DataRowCount - 1 map to those rows.
        For i As Integer = 0 To grid1.DataRowCount - 1
            If marcar Then
                Dim row As DataRow = grid1.GetDataRow(i)
                ' The value goes straight into the bound DataRow, so the Status column redraws and
                ' btnAtualizar_Click sees the change with no further step.
                row(0) = True
            Else
                Dim row As DataRow = grid1.GetDataRow(i)
                row(0) = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets only the search filters and the result grid. The note and completion date in the
    ''' lower group are kept, so a new search can reuse them.
    ''' </summary>
    Sub LimparCabecalho()
        txtOS.Clear()
        txtDataAbertura.Clear()
        txtServico.Clear()
        txtContribuinte.Clear()
        txtCadastro.Clear()

        'limpando consulta
        GridConsulta.DataSource = Nothing
        ' With no data source the view has zero data rows, so MarcarDivida and the close loop in
        ' btnAtualizar_Click then do nothing.
        GridConsulta.DataMember = Nothing
    End Sub

    Sub LimparInfoOS()
        txtObservacao.Clear()
        ' Date.Now.Date drops the time, so the picker holds today at midnight rather than the
        ' current clock time.
        txtDataConclusao.Value = Date.Now.Date
    End Sub

    ''' <summary>
    ''' Each key goes through ValidaTextBox.SoNumeros, and a result of 0 swallows the key. The
    ''' slashes of a 2/2/4-digit date are added automatically, which fits MaxLength 10.
    ''' </summary>
    Private Sub txtDataAbertura_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataAbertura.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If

        ' Once the text holds two or five characters, a slash is appended before the pending key
        ' is inserted. For example, text 12 plus key 0 gives 12/0, and text 12/05 plus key 2 gives
        ' 12/05/2. 8 is backspace, which is excluded so that deleting does not add a slash back;
        ' a key rejected above (0) adds none either.
        If (Len(txtDataAbertura.Text) = 2 Or Len(txtDataAbertura.Text) = 5) And ch <> 8 And ch <> 0 Then
            txtDataAbertura.Text = txtDataAbertura.Text & "/"
            ' Assigning Text puts the caret back at the start, so it is moved to the end.
            ' Otherwise the pending digit would land in front of the existing text.
            txtDataAbertura.SelectionStart = Len(txtDataAbertura.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as the date box; MaxLength limits the order number to 4 digits.
    ''' </summary>
    Private Sub txtOS_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtOS.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key filter; the service code is at most 2 digits.
    ''' </summary>
    Private Sub txtServico_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtServico.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key filter; the taxpayer code is at most 5 digits.
    ''' </summary>
    Private Sub txtContribuinte_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtContribuinte.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same key filter; the property record is at most 5 digits.
    ''' </summary>
    Private Sub txtCadastro_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadastro.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty box is left as it is. Any other text that IsDate rejects is wiped and focus is
    ''' returned, so the user must retype it before moving on.
    ''' </summary>
    Private Sub txtDataAbertura_LostFocus(sender As Object, e As System.EventArgs) Handles txtDataAbertura.LostFocus
        If txtDataAbertura.Text <> "" Then
            If Not IsDate(txtDataAbertura.Text) Then
                MsgBox("Data Inválida!")
                txtDataAbertura.Text = ""
                txtDataAbertura.Focus()
            End If
        End If
    End Sub

    Private Sub BtnPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btnPesquisar.Click
        ' The wait form is shown before the query, and DoEvents lets it paint. Every path below
        ' closes it exactly once, before any message box appears.
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        System.Windows.Forms.Application.DoEvents()
        Try

            Dim dtConsulta As DataTable
            ' All five filters go to BuscaOS as raw text, empty ones included. The formatting
            ' below depends on the column order of the returned table.
            dtConsulta = objAguaOS.BuscaOS(txtDataAbertura.Text, txtOS.Text, txtServico.Text, txtContribuinte.Text, txtCadastro.Text)

            ' Every column setting below works by position 0 to 19, so the table must have at
            ' least 20 columns. A shorter table throws and lands in the Catch, which closes the
            ' wait form and shows the error.
            If dtConsulta.Rows.Count > 0 Then

                GridConsulta.DataSource = dtConsulta
                GridConsulta.DataMember = dtConsulta.ToString
                GridView1.ClearColumnsFilter()
                GridView1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
                GridView1.OptionsFind.ClearFindOnClose = True
                '(define que a coluna possa deixar com tamanho menor que o especificado no grid

                GridView1.OptionsView.ColumnAutoWidth = False ' this removes autosizing
                'Formatando Grid

                GridView1.Columns(0).Caption = "Status"
                GridView1.Columns(0).Width = 80
                GridView1.Columns(0).Visible = True
                ' Column 0 is the only one that accepts edits, which makes the tick the one value
                ' a user can change in the grid; every other column below is read-only.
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

                ' Hidden columns 14, 17 and 18 stay in the data source, and GetRowCellValue can
                ' still read them by field name.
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

                System.Windows.Forms.Application.DoEvents()
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

            Else
                System.Windows.Forms.Application.DoEvents()
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

                'limpando consulta
                GridConsulta.DataSource = Nothing
                ' Unbinding here drops the rows of the previous search, so orders from an older
                ' search cannot be closed after a search that found nothing.
                GridConsulta.DataMember = Nothing

                MsgBox("Ordem de serviço não encontrada!")
                Exit Sub
            End If

        Catch ex As Exception
            System.Windows.Forms.Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' WinForms flips Checked before raising Click, so this passes the new state. Because ChTodos
    ''' starts checked, the first click unticks every shown row.
    ''' </summary>
    Private Sub ChTodos_Click(sender As Object, e As System.EventArgs) Handles ChTodos.Click
        MarcarDivida(GridView1, ChTodos.Checked)
    End Sub

    Private Sub btnAtualizar_Click(sender As System.Object, e As System.EventArgs) Handles btnAtualizar.Click
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
        System.Windows.Forms.Application.DoEvents()
        Try

            ' Every ticked row is closed with the same completion date and note, through one
            ' EncerrarOS call per order, in grid order.
            For i As Integer = 0 To GridView1.DataRowCount - 1
                If GridView1.GetRowCellValue(i, "Seleção") = True Then
                    Dim idOS As Integer = GridView1.GetRowCellValue(i, "id")
                    ' If a call throws, the loop stops at that row and the Catch skips the
                    ' clearing steps, so the grid and the inputs stay as they were.
                    objAguaOS.EncerrarOS(idOS, txtDataConclusao.Value, txtObservacao.Text)
                End If
            Next

            System.Windows.Forms.Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

            MsgBox("Ordem(s) de serviço(s) encerrada(s) com sucesso!")

            ' Clearing after success unbinds the closed orders, so pressing Finalizar OS again
            ' cannot resubmit them; a new search is needed first.
            LimparCabecalho() 'Limpando consulta
            LimparInfoOS() 'Limpando informações de conclusão da OS

        Catch ex As Exception
            System.Windows.Forms.Application.DoEvents()
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            MsgBox("Erro: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the search side is reset; the note and completion date are kept.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnLimpar.Click
        LimparCabecalho()
    End Sub

    ''' <summary>
    ''' The button captioned Limpar resets only the note and completion date, leaving the search
    ''' results and their ticks in place.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        LimparInfoOS()
    End Sub

    Private Sub FrmAguaOSEncerramento_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub

End Class
