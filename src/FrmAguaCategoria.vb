''' <summary>
''' Keeps the edit mode in Status and hands all database work, navigation and search to one
''' dbAguaCategoria instance, while BotaoInicio, BotaoNovoAlterar and BotaoPesquisa are called with
''' the toolbar and Frame whenever the screen changes mode.
''' </summary>
Public Class FrmAguaCategoria
    Dim dbAguaCategoria As New dbAguaCategoria
    ''' <summary>
    ''' "N" means a new record, "A" means editing, and "" means neither; only "N" or "A" lets
    ''' BtSalvar write.
    ''' </summary>
    Dim Status As String = ""

    ''' <summary>
    ''' Clears only the two fields; Status, the search text and the grid are left as they are.
    ''' </summary>
    Protected Sub Limpar()
        TxtCodigo.Clear()
        TxtDescricao.Clear()
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        ' The fields are emptied before MovePrimeiro, which is given no value from the form.
        Limpar()
        dbAguaCategoria.MovePrimeiro()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' The code shown is passed so the move is relative to the current record; with nothing
        ' loaded there is nothing to move from.
        If TxtCodigo.Text <> "" Then dbAguaCategoria.MoveAnterior(TxtCodigo.Text)
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then dbAguaCategoria.MoveProximo(TxtCodigo.Text)
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        Limpar()
        dbAguaCategoria.MoveUltimo()
    End Sub

    Private Sub FrmAguaCategoria_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Status is set before the toolbar call so that a later save knows this is an insert.
        Status = "N"
        BotaoNovoAlterar(ToolBotoes, Frame)

        Limpar()
        ' This code is only shown to the user; BtSalvar generates it again for "N" and replaces
        ' this value before writing.
        TxtCodigo.Text = dbAguaCategoria.GerarCodigoAutomatico()
        TxtDescricao.Enabled = True
        Frame.Enabled = True
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' An empty description stops the save before any database call, but a description of
            ' only spaces gets through.
            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            With dbAguaCategoria

                ' With Status "" (after load or cancel) nothing is written and no message appears.
                If Status = "N" Or Status = "A" Then
                    If Status = "N" Then
                        TxtCodigo.Text = dbAguaCategoria.GerarCodigoAutomatico()
                    End If
                    Dim IntResposta As Integer = dbAguaCategoria.Gravar(TxtCodigo.Text, TxtDescricao.Text)
                    ' Any count above zero is success; zero or less leaves the form in edit mode
                    ' so the user can try again.
                    If IntResposta > 0 Then
                        MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                        Status = ""
                        BotaoInicio(ToolBotoes, Frame)
                        Limpar()
                    Else
                        MsgBox("Erro na gravação da categoria no banco de dados!", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox("Erro na gravação da categoria no banco de dados: " & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        Limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Old columns are removed so the next search result builds its own.
            DtGrid.Columns.Clear()
            ' The designer places the panel to the right of the client area; here it is moved over
            ' Frame at the same spot.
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
        Dim TipoRadio As String = ""
        If OptCodigo.Checked = True Then
            TipoRadio = "COD"
        Else
            TipoRadio = "DESC"
        End If
        ' The grid is filled by BuscarCategoria using "COD" or "DESC" and the raw search text.
        dbAguaCategoria.BuscarCategoria(DtGrid, TipoRadio, TxtParam.Text)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            Dim msg = MsgBox("Confirma Exclusão do Registro Atual?", vbYesNo)
            If MsgBoxResult.Yes = msg Then 'SE O USUÁRIO RESPONDEU QUE SIM      
                ' The text is compared with an integer, so VB converts it to a number: "12" > 5
                ' allows deletion, while "3" is refused as a default category.
                If TxtCodigo.Text > 5 Then
                    Dim IntResposta As Integer = dbAguaCategoria.DeletarRegistro(TxtCodigo.Text)
                    ' Only a positive count of deleted rows is reported as success.
                    If IntResposta > 0 Then
                        MsgBox("Registro excluído com sucesso")
                        BotaoInicio(ToolBotoes, Frame)
                        Limpar()
                    End If
                Else
                    MsgBox("Este cadastro não pode ser excluído pois é um cadastro padrão do sistema")
                End If
            End If
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Try
            ' Returns -1 when no row is selected, so a double-click with no selection does
            ' nothing.
            Dim intIndiceLinha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If intIndiceLinha > -1 Then
                ' The grid's data must have columns named "codigo" and "descricao", or this throws
                ' and the catch below shows the error.
                TxtCodigo.Text = DtGrid.Rows(intIndiceLinha).Cells("codigo").Value
                TxtDescricao.Text = DtGrid.Rows(intIndiceLinha).Cells("descricao").Value
                BotaoInicio(ToolBotoes, Frame)
                ' These are enabled after BotaoInicio so the loaded record's fields are usable;
                ' Status is not changed here.
                Frame.Enabled = True
                TxtDescricao.Enabled = True
                PainelConsulta.Visible = False
            End If
        Catch ex As Exception
            MsgBox("Erro ao trazer os dados para o formulário")
        End Try
    End Sub
End Class
