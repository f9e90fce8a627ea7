' Maintains street records (logradouros) in a Windows form, including the list of neighbourhoods
' and CEPs tied to each street. The Status field sets the mode: "N" for a new record, "A" for an
' edit and empty when idle. The save and delete handlers check it and reset it. The neighbourhood
' grid is bound to the in-memory table dtBairros, which is rebuilt empty on new, cancel, save and
' delete, and replaced by objLogradouroBairro.Listar when a street is loaded or navigated to. On
' save, the whole table goes to objLogradouro.Gravar together with the street fields.
Imports Arrecadacao.Utilitarios
Imports MySql.Data.MySqlClient
Imports System.Linq
Imports System.ComponentModel

Public Class FrmLogradouro
    Protected objLogradouro As New dbLogradouro
    Protected objLogradouroBairro As New dbLogradouroBairro
    ''' <summary>
    ''' Holds the editing mode: "N" while creating, "A" while altering, "" otherwise. BtSalvar runs
    ''' duplicate checks only for "N" and passes Status = "N" to Gravar.
    ''' </summary>
    Private Status As String = ""
    ''' <summary>
    ''' Backs bairroGridControl, so rows added or removed here show in the grid after RefreshData.
    ''' It is replaced, not cleared, by CriarDataTableBairros and CarregarBairros.
    ''' </summary>
    Private dtBairros As New DataTable

    Private Sub FrmLogradouro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The table is built before the grid is configured, so the column lookups in
        ' ConfigurarGridBairros find the bound columns.
        CriarDataTableBairros()
        objLogradouro.limpar()

        CadSis.BotaoInicio(ToolBotoes, Frame)
        CadSis.ZebrarGrid(DtGrid)
        ConfigurarGridBairros()
    End Sub

    ''' <summary>
    ''' Builds a new empty table with the same four columns that the save path expects and rebinds
    ''' the grid to it, dropping any unsaved neighbourhood rows.
    ''' </summary>
    Private Sub CriarDataTableBairros()
        dtBairros = New DataTable
        dtBairros.Columns.Add("codigo", GetType(Integer))
        dtBairros.Columns.Add("codigo_logradouro", GetType(Integer))
        dtBairros.Columns.Add("bairro", GetType(String))
        dtBairros.Columns.Add("cep", GetType(String))

        bairroGridControl.DataSource = dtBairros
        ConfigurarGridBairros()
    End Sub
    ''' <summary>
    ''' Makes the neighbourhood grid read-only, so rows can change only through the add and remove
    ''' buttons. It also hides the two key columns and labels the visible ones.
    ''' </summary>
    Private Sub ConfigurarGridBairros()
        bairroGridView.OptionsView.ShowGroupPanel = False
        bairroGridView.OptionsFind.ClearFindOnClose = True
        bairroGridView.OptionsView.ColumnAutoWidth = True
        bairroGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        bairroGridView.OptionsBehavior.Editable = False
        bairroGridView.OptionsBehavior.ReadOnly = True

        ' Columns may not exist yet when the grid has not built them from its data source, so each
        ' lookup is checked for Nothing before use.
        If bairroGridView.Columns.Count > 0 Then
            If Not bairroGridView.Columns("codigo") Is Nothing Then bairroGridView.Columns("codigo").Visible = False
            If Not bairroGridView.Columns("codigo_logradouro") Is Nothing Then bairroGridView.Columns("codigo_logradouro").Visible = False

            If Not bairroGridView.Columns("bairro") Is Nothing Then
                bairroGridView.Columns("bairro").Caption = "Bairro"
                bairroGridView.Columns("bairro").Width = 250
            End If

            If Not bairroGridView.Columns("cep") Is Nothing Then
                bairroGridView.Columns("cep").Caption = "CEP"
                bairroGridView.Columns("cep").Width = 100
            End If
        End If
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objLogradouro.limpar()

        ' A fresh table is needed so neighbourhoods from the previously shown street are not saved
        ' under the new code.
        CriarDataTableBairros()

        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        TxtCodigo.Text = objLogradouro.CodigoAutomatico().ToString
        TxtCodigo.Focus()
    End Sub

    Private Sub btnAdicionarBairro_Click(sender As Object, e As EventArgs) Handles btnAdicionarBairro.Click
        Try
            Dim bairro As String = TxtBairro.Text.Trim()
            Dim cep As String = TxtCep.Text.Trim()

            If bairro = "" Then
                MsgBox("Informe o bairro!", MsgBoxStyle.Critical)
                TxtBairro.Focus()
                Exit Sub
            End If

            ' Accepts the CEP with or without its hyphen: "12345-678" becomes "12345678", which
            ' passes the 8-character rule. An empty CEP is allowed and stored as DBNull.
            cep = cep.Replace("-", "").Trim()
            If cep <> "" AndAlso cep.Length <> 8 Then
                MsgBox("Informe um CEP válido!", MsgBoxStyle.Critical)
                TxtCep.Focus()
                Exit Sub
            End If

            If cep <> "" Then
                If objLogradouroBairro.ValidarCep(cep) = False Then
                    MsgBox("CEP inválido! Verifique o CEP informado.", MsgBoxStyle.Exclamation)
                    TxtCep.Focus()
                    Exit Sub
                End If
            End If

            ' Rejects a neighbourhood already in the list, comparing trimmed names ordinal and
            ' case-insensitively, so "Centro" and "centro " clash. Rows in Deleted state are
            ' skipped.
            For Each row As DataRow In dtBairros.Rows
                If row.RowState = DataRowState.Deleted Then Continue For

                If String.Equals(row("bairro").ToString.Trim, bairro, StringComparison.OrdinalIgnoreCase) Then
                    MsgBox("Este bairro já foi informado para o logradouro!", MsgBoxStyle.Exclamation)
                    TxtBairro.Focus()
                    Exit Sub
                End If
            Next

            Dim row1 As DataRow = dtBairros.NewRow()
            ' Every row added here starts with codigo 0.
            row1("codigo") = 0

            ' When the code box is empty or not numeric (for example, before a code is generated),
            ' the street code on the row falls back to 0.
            If IsNumeric(TxtCodigo.Text) Then
                row1("codigo_logradouro") = Convert.ToInt32(TxtCodigo.Text)
            Else
                row1("codigo_logradouro") = 0
            End If

            row1("bairro") = bairro

            If cep <> "" Then
                ' Re-inserts the hyphen for storage: "12345678" becomes "12345-678". This is safe
                ' because the length was already checked as exactly 8.
                row1("cep") = cep.Substring(0, 5) & "-" & cep.Substring(5, 3)
            Else
                row1("cep") = DBNull.Value
            End If

            dtBairros.Rows.Add(row1)

            bairroGridView.RefreshData()

            TxtBairro.Clear()
            TxtCep.Clear()
            TxtBairro.Focus()

        Catch ex As Exception
            MsgBox("Erro ao adicionar bairro!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            If TxtNome.Text.Trim = "" Then
                MsgBox("Informe o nome!", MsgBoxStyle.Critical)
                TxtNome.Focus()
                Exit Sub
            End If

            Dim codigo As Integer
            ' The code must parse as an Integer. Text that is too large or non-numeric stops the
            ' save here rather than inside Gravar.
            If Not Integer.TryParse(TxtCodigo.Text.Trim, codigo) Then
                MsgBox("Código do logradouro inválido!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If

            ' Duplicate checks apply only to new records. An existing code blocks the save
            ' outright, while a matching name only asks for confirmation, with No as the default
            ' button.
            If Status = "N" Then
                If objLogradouro.VerificaChave(codigo) > 0 Then
                    MsgBox("Registro Duplicado!", MsgBoxStyle.Exclamation)
                    Exit Sub
                ElseIf objLogradouro.VerificaChaveNome(TxtNome.Text.Trim) > 0 Then
                    If MsgBox("Existe um Logradouro Cadastrado com essa Descrição, deseja continuar?",
                              MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Confirmação") = MsgBoxResult.No Then Exit Sub
                End If
            End If

            ' The last argument tells Gravar whether this is a new record. The current dtBairros,
            ' including every added row, is sent along.
            objLogradouro.Gravar(codigo, TxtTipo.Text.Trim, TxtNome.Text.Trim, dtBairros, Status = "N")

            MsgBox("Logradouro salvo com sucesso!", MsgBoxStyle.Information)

            ' After a successful save the form returns to its idle state with an empty
            ' neighbourhood list, as it does after delete and cancel.
            Status = ""
            objLogradouro.limpar()
            CriarDataTableBairros()
            CadSis.BotaoInicio(ToolBotoes, Frame)
            TxtCodigo.Focus()

        Catch ex As Exception
            MsgBox("Erro na gravação!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' Only an empty code box is rejected. Otherwise the form enters edit mode without checking
        ' that the code exists.
        If TxtCodigo.Text.Trim = "" Then
            MsgBox("Registro não encontrado para alteração!", MsgBoxStyle.Exclamation)
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    ''' <summary>
    ''' Loads the street whose code is in the first cell of the first selected search-grid row, then
    ''' fetches its neighbourhoods. With no selection or a non-numeric cell it does nothing.
    ''' </summary>
    Private Sub Carregar()
        Try
            Dim rowIndex = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If rowIndex < 0 Then Exit Sub

            Dim codigo As Integer
            If Not Integer.TryParse(DtGrid.Rows(rowIndex).Cells(0).Value.ToString, codigo) Then Exit Sub

            objLogradouro.Carregar(codigo)
            CarregarBairros(codigo)

        Catch ex As Exception
            MsgBox("Erro na consulta!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces dtBairros with the table from Listar and rebinds the grid. Any unsaved rows in the
    ''' old table are discarded.
    ''' </summary>
    Private Sub CarregarBairros(codigo As Integer)
        Try
            dtBairros = objLogradouroBairro.Listar(codigo)
            bairroGridControl.DataSource = dtBairros
            ConfigurarGridBairros()

        Catch ex As Exception
            MsgBox("Erro ao carregar os bairros!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        Try
            If TxtCodigo.Text.Trim = "" Then
                MsgBox("Registro não encontrado para exclusão!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim codigo As Integer
            If Not Integer.TryParse(TxtCodigo.Text.Trim, codigo) Then
                MsgBox("Código inválido!", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Confirmation comes before the link checks, so the user may confirm and still be
            ' blocked by one of the three checks below.
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmação") = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Each check stops the delete when the count is above zero. They run in this order, so
            ' only the first blocking kind of record is reported.
            If objLogradouro.VerificaLogradouroAGUA(codigo) > 0 Then
                MsgBox("Consta cadastro de Ligação vinculado nesse código de logradouro!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If objLogradouro.VerificaLogradouroIPTU(codigo) > 0 Then
                MsgBox("Consta cadastro de IPTU vinculado nesse código de logradouro!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If objLogradouro.VerificaLogradouroFISCAL(codigo) > 0 Then
                MsgBox("Consta cadastro FISCAL vinculado nesse código de logradouro!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            objLogradouro.DeletaRegistro(codigo)

            MsgBox("Logradouro excluído com sucesso!", MsgBoxStyle.Information)

            Status = ""
            objLogradouro.limpar()
            CriarDataTableBairros()
            CadSis.BotaoInicio(ToolBotoes, Frame)

        Catch ex As Exception
            MsgBox("Erro na exclusão!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objLogradouro.limpar()
        CriarDataTableBairros()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Each navigation button relies on the move call updating TxtCodigo, then reloads the
    ''' neighbourhoods for whatever code that box holds afterwards.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objLogradouro.MovePrimeiro()

        Dim n As Integer = 0
        If Integer.TryParse(TxtCodigo.Text, n) Then
            CarregarBairros(Convert.ToInt32(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objLogradouro.MoveUltimo()

        If TxtCodigo.Text <> "" Then
            CarregarBairros(Convert.ToInt32(TxtCodigo.Text))
        End If
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Previous and Next need a numeric current code as the starting point for the move, so an
        ' empty or non-numeric box does nothing.
        If TxtCodigo.Text = "" Then Exit Sub

        Dim n As Integer
        If Integer.TryParse(TxtCodigo.Text, n) Then
            objLogradouro.MoveAnterior(n)

            If TxtCodigo.Text <> "" Then
                CarregarBairros(Convert.ToInt32(TxtCodigo.Text))
            End If
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text = "" Then Exit Sub

        Dim n As Integer
        If Integer.TryParse(TxtCodigo.Text, n) Then
            objLogradouro.MoveProximo(n)

            If TxtCodigo.Text <> "" Then
                CarregarBairros(Convert.ToInt32(TxtCodigo.Text))
            End If
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        ' Toggles the search panel. Opening it clears the old result columns and positions the
        ' panel, and closing it restores the idle toolbar.
        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The search is by code when OptCodigo is checked, otherwise by description, using the
        ' trimmed search text.
        objLogradouro.AlimentaGrid(DtGrid, TxtParam.Text.Trim, OptCodigo.Checked)
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim keyASC As Short = CShort(Asc(e.KeyChar))
        ' A zero result from ValidaTextBox.SoNumeros marks the key as rejected, and setting
        ' Handled keeps it out of the code box.
        keyASC = ValidaTextBox.SoNumeros(keyASC)

        If keyASC = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick 'Load the selected record
        Carregar()
        ' The toolbar returns to its idle state and the search panel closes after the record
        ' loads, even when Carregar exits early.
        CadSis.BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    'Enter in the search box runs the search
    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps the Enter key from also reaching the text box after the
            ' search is triggered.
            e.SuppressKeyPress = True
            Button1.PerformClick()
        End If
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged 'Select radiobutton description or code
        ' Whitespace-only text leaves the current option unchanged. "123" selects the code search,
        ' and "Rua A" selects the description search.
        If TxtParam.Text.Trim = "" Then Exit Sub

        If IsNumeric(TxtParam.Text) Then
            OptCodigo.Checked = True
        Else
            OptDescricao.Checked = True
        End If
    End Sub

    Private Sub btnRemoverBairro_Click(sender As Object, e As EventArgs) Handles btnRemoverBairro.Click
        Try
            ' A negative FocusedRowHandle means no data row has focus, for example when the grid
            ' is empty.
            Dim rowIndex As Integer = bairroGridView.FocusedRowHandle

            If rowIndex < 0 Then
                MsgBox("Selecione um bairro para remover!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim row As DataRow = bairroGridView.GetDataRow(rowIndex)
            If row Is Nothing Then Exit Sub

            Dim bairro As String = row("bairro").ToString.Trim()

            If MessageBox.Show("Deseja remover o bairro '" & bairro & "'?", "Confirmação",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If

            ' The row is taken out of dtBairros, so the table sent on the next save no longer
            ' contains it.
            dtBairros.Rows.Remove(row)
            bairroGridView.RefreshData()

        Catch ex As Exception
            MsgBox("Erro ao remover o bairro!" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
