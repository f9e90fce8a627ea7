' Maintains water-tariff exemption records, each holding a consumption range, a validity period
' and a law or decree reference. Every handler works through one shared dbAguaIsencao instance,
' and CadSis switches the toolbar and the Frame between idle, editing and search states. A record
' reaches the form by double-clicking a search-grid row, which fills TxtCodigo and loads the
' fields. Edit and delete both need that code, and saving sends it with the entered values and
' checks the id returned.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Public Class FrmAguaIsencao

    ''' <summary>
    ''' Single data-access object shared by all handlers, so Limpar, Gravar, Carregar,
    ''' BuscarCategoria and DeletarRegistro act on the same form state.
    ''' </summary>
    Dim dbAguaIsencao As New dbAguaIsencao
 

    Private Sub FrmAguaIsencao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Call dbAguaIsencao.Limpar()

    End Sub

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Dim X As Object = "N"
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        Call dbAguaIsencao.Limpar()
        Frame.Enabled = True

    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click
        ' An empty code means no record has been loaded from the search grid, so there is nothing
        ' to edit.
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        Dim X As Object = "A"
        Call CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        ' While altering, the consumption range and validity period cannot be changed.
        GrConsumo.Enabled = False
        GrVigencia.Enabled = False
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

       
        Try
            ' Or evaluates both sides, so one blank field is enough to stop before any database
            ' call.
            If TxtConsumoIni.Text = "" Or TxtConsumoFin.Text = "" Then
                MsgBox("Consumo Inicial e Final Obrigatório!")
                TxtConsumoIni.Focus()
                Exit Sub
            End If

            If TxtLei_Decreto.Text = "" Then
                MsgBox("Lei\Decreto Obrigatório!")
                TxtLei_Decreto.Focus()
                Exit Sub
            End If


            ' A blank code is sent as 0 so Gravar always receives a numeric value.
            If TxtCodigo.Text = "" Then TxtCodigo.Text = 0

            Dim NewId As Integer = dbAguaIsencao.Gravar(TxtCodigo.Text, TxtPeriodoIni.Value.Date, TxtPeriodoFin.Value.Date, TxtConsumoIni.Text, TxtConsumoFin.Text, TxtLei_Decreto.Text)
            ' Any id of 0 or less counts as failure, and the form stays in its editing state so
            ' the user can retry.
            If NewId > 0 Then
                MsgBox("Gravado com sucesso!", vbInformation)
                Call CadSis.BotaoInicio(ToolBotoes, Frame)
                Call dbAguaIsencao.Limpar()
            Else
                MsgBox("Erro na gravação no banco de dados!", vbInformation)
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Erro na gravação no banco de dados: " & vbNewLine & ex.Message)
        End Try

    End Sub


  
    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Dim X As Object = ""
        Call dbAguaIsencao.Limpar()
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click

        ' Toggles the search panel, pinning it at the form's top-left below the toolbar and
        ' clearing old grid columns each time it opens.
        If PainelConsulta.Visible = False Then

            DtGrid.Columns.Clear()
            PainelConsulta.Top = 28
            PainelConsulta.Left = 0
            Call CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False

        End If
    End Sub

    Private Sub BtnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConsultar.Click

        ' The second argument is always empty here, and only the typed parameter varies the
        ' search.
        Call dbAguaIsencao.BuscarCategoria(DtGrid, "", TxtParam.Text)

    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click

        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Exclusão!")
            Exit Sub
        End If

        If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) <> vbYes Then Exit Sub

        Dim Res As Integer = dbAguaIsencao.DeletarRegistro(TxtCodigo.Text)

        ' Only a negative result aborts, silently; zero or any positive value is reported as a
        ' successful delete.
        If Res < 0 Then Exit Sub

        MsgBox("Registro excluído com sucesso")
        Call CadSis.BotaoInicio(ToolBotoes, Frame)
        Call dbAguaIsencao.Limpar()

    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        Try

            ' GetFirstRow returns -1 when no row is selected, so double-clicking an empty grid
            ' does nothing.
            Dim TGrid As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If TGrid > -1 Then
                ' The row's ID is copied into TxtCodigo before loading, which is what later lets
                ' Alterar and Excluir proceed.
                TxtCodigo.Text = DtGrid.Rows(TGrid).Cells("ID").Value
                Call dbAguaIsencao.Carregar(TxtCodigo.Text)
                Call CadSis.BotaoInicio(ToolBotoes, Frame)
                Frame.Enabled = True
                PainelConsulta.Visible = False

            End If

        Catch ex As Exception

            MsgBox("Erro ao trazer os dados para o formulário")

        End Try

    End Sub

    Private Sub TxtConsumoIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConsumoIni.TextChanged

    End Sub

    Private Sub TxtConsumoIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsumoIni.KeyPress
        ' SoNumeros returning 0 marks the key as rejected, and setting Handled keeps the character
        ' out of the box.
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtConsumoFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConsumoFin.TextChanged

    End Sub
    Private Sub TxtConsumoFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConsumoFin.KeyPress
        ' Same keystroke filter as the initial consumption field, keeping both range ends numeric
        ' when typed.
        Dim KeyAscii As Int16 = Asc(e.KeyChar)
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
