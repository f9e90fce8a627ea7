''' <summary>
''' Keeps exemption rules through the form-level dbAguaIsencao object: New, Alterar, Salvar, Excluir
''' and Cancela move the toolbar and Frame between states through the BotaoInicio, BotaoNovoAlterar
''' and BotaoPesquisa helpers, then call Limpar or Gravar. TxtCodigo holds the shared record key:
''' blank means no loaded record, and Salvar sends it as 0. A record gets loaded only by searching
''' in PainelConsulta and double-clicking a grid row, which fills TxtCodigo and calls Carregar.
''' Alterar and Excluir refuse to run until that has happened.
''' </summary>
Public Class FrmAguaIsencao

    ''' <summary>
    ''' Single data object for the form's whole lifetime; every handler calls the same instance.
    ''' </summary>
    Dim dbAguaIsencao As New dbAguaIsencao

    Private Sub FrmAguaIsencao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dbAguaIsencao.Limpar()
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Dim Novo As Object

        Novo = "N"
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' Frame is enabled explicitly after the helper call, so the fields are editable even if
        ' BotaoNovoAlterar leaves Frame as it was.
        dbAguaIsencao.Limpar()
        Frame.Enabled = True

    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        Dim Editar As Object
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Editar = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
            ' When editing, only the law text stays editable; the period and consumption range
            ' keep their loaded values.
            GrConsumo.Enabled = False
            GrVigencia.Enabled = False
        End If

    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Dim RETORNO As Integer

        Try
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

            ' A blank key is sent as 0, so Gravar gets 0 for a record that was never loaded.
            If TxtCodigo.Text = "" Then TxtCodigo.Text = 0

            With dbAguaIsencao
                ' Dates pass through .Date, which drops the time part. CInt relies on the KeyPress
                ' filters having left only digits in the consumption boxes.
                RETORNO = dbAguaIsencao.Gravar(TxtCodigo.Text, TxtPeriodoIni.Value.Date, TxtPeriodoFin.Value.Date, CInt(TxtConsumoIni.Text), CInt(TxtConsumoFin.Text), TxtLei_Decreto.Text)
            End With
            ' Only a return value above zero counts as a successful save; zero or negative shows
            ' the error message and keeps the form in edit mode.
            If RETORNO > 0 Then
                MsgBox("Gravado com sucesso!", vbInformation)
                BotaoInicio(ToolBotoes, Frame)
                dbAguaIsencao.Limpar()
            Else
                MsgBox("Erro na gravação no banco de dados!", vbInformation)
            End If
        Catch ex As Exception
            MsgBox("Erro na gravação no banco de dados: " & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Dim Cancel As Object

        Cancel = ""
        dbAguaIsencao.Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Columns are cleared on each opening, so the grid shows nothing until Consultar fills
            ' it again.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 28
            PainelConsulta.Left = 0
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtnConsultar_Click(sender As Object, e As EventArgs) Handles BtnConsultar.Click
        ' The second argument is always an empty string; only TxtParam varies the search.
        dbAguaIsencao.BuscarCategoria(DtGrid, "", TxtParam.Text)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        Dim RETORNO As Integer

        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo) = vbYes Then
                RETORNO = dbAguaIsencao.DeletarRegistro(CInt(TxtCodigo.Text))
                ' Any non-negative return counts as deleted, including 0.
                If RETORNO >= 0 Then
                    MsgBox("Registro excluído com sucesso")
                    BotaoInicio(ToolBotoes, Frame)
                    dbAguaIsencao.Limpar()
                End If
            End If
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Dim Row As Integer

        Try
            ' GetFirstRow returns -1 when no row is selected, and the double-click then does
            ' nothing.
            Row = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Row > -1 Then
                ' The grid must have a column named "ID"; if it does not, the Catch shows the load
                ' error.
                TxtCodigo.Text = DtGrid.Rows(Row).Cells("ID").Value
                dbAguaIsencao.Carregar(CInt(TxtCodigo.Text))

                BotaoInicio(ToolBotoes, Frame)
                Frame.Enabled = True
                PainelConsulta.Visible = False
            End If
        Catch ex As Exception
            MsgBox("Erro ao trazer os dados para o formulário")
            Exit Sub
        End Try

    End Sub

    Private Sub TxtConsumoIni_TextChanged(sender As Object, e As EventArgs) Handles TxtConsumoIni.TextChanged

    End Sub

    Private Sub TxtConsumoIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsumoIni.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = SoNumeros(keyascii)
        ' SoNumeros returning 0 marks a rejected key; setting Handled keeps that character out of
        ' the box.
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtConsumoFin_TextChanged(sender As Object, e As EventArgs) Handles TxtConsumoFin.TextChanged

    End Sub

    Private Sub TxtConsumoFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtConsumoFin.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        keyascii = SoNumeros(keyascii)
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub
End Class
