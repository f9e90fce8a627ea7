' Maintains water category records (a numeric code and a description) through a form that hands
' all data work to dbAguaCategoria and all toolbar and frame enabling to CadSis. The Status field
' links the buttons: New sets it to "N", Alter sets it to "A", Cancel clears it, and Save writes
' only when it is "N" or "A". Navigation, delete and alter all act on the code currently shown in
' TxtCodigo. The search panel fills DtGrid, and a double-click copies the chosen row back into the
' form.
Option Explicit On
Imports System.Data.Odbc

Public Class FrmAguaCategoria

    Dim dbAguaCategoria As New dbAguaCategoria
    ''' <summary>
    ''' Edit mode: "N" for a new record, "A" for altering, empty otherwise.
    ''' </summary>
    Dim Status As String = ""


    ''' <summary>
    ''' Empties both text boxes. It runs before first/last navigation and after load, save, cancel
    ''' and delete.
    ''' </summary>
    Protected Sub Limpar()
        TxtCodigo.Clear()
        TxtDescricao.Clear()
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click

        Limpar()
        dbAguaCategoria.MovePrimeiro()

    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Needs a current code to step from, so an empty box does nothing. CInt converts the box
        ' text to the integer passed.
        If TxtCodigo.Text <> "" Then dbAguaCategoria.MoveAnterior(CInt(TxtCodigo.Text))
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then dbAguaCategoria.MoveProximo(CInt(TxtCodigo.Text))

    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click

        Limpar()
        dbAguaCategoria.MoveUltimo()

    End Sub

    Private Sub FrmAguaCategoria_Load(sender As Object, e As EventArgs) Handles MyBase.Load



        Limpar()
        CadSis.BotaoInicio(ToolBotoes, Me.Frame)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click

        Status = "N"
        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
        Limpar()
        '--Já gera o proximo codigo disponivel para ser inserido.
        TxtCodigo.Text = dbAguaCategoria.GerarCodigoAutomatico()

        TxtDescricao.Enabled = True

        Frame.Enabled = True

    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click

        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            CadSis.BotaoNovoAlterar(ToolBotoes, Frame)

        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            With dbAguaCategoria
                ' When Status is empty, Save writes nothing and shows no message, apart from the
                ' description check above.
                If (Status = "N") Or (Status = "A") Then
                    If Status = "N" Then
                        TxtCodigo.Text = dbAguaCategoria.GerarCodigoAutomatico()
                    End If

                    ' The code box is converted with CInt. The description is passed as typed.
                    Dim retorno As Integer = dbAguaCategoria.Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text)

                    ' Only a positive result counts as saved. On failure the method exits with
                    ' Status and the toolbar unchanged, so the user can retry.
                    If retorno > 0 Then
                        MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                        CadSis.BotaoInicio(ToolBotoes, Frame)
                        Limpar()
                    Else
                        MsgBox("Erro na gravação da categoria no banco de dados!", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                End If
            End With
        Catch ex As Exception
            MsgBox("Erro na gravação da categoria no banco de dados: " & vbNewLine & ex.Message)

        End Try
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click

        ' Clearing Status here makes any later Save a no-op until New or Alter is pressed again.
        Status = ""
        Limpar()
        CadSis.BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click

        If PainelConsulta.Visible = False Then
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 28
            PainelConsulta.Left = 0
            CadSis.BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else

            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub BtnConsultar_Click(sender As Object, e As EventArgs) Handles BtnConsultar.Click

        Dim tipoPesquisa As String
        ' The search type is "COD" when the code option is checked and "DESC" otherwise. TxtParam
        ' is passed unchanged.
        If OptCodigo.Checked = True Then
            tipoPesquisa = "COD"
        Else
            tipoPesquisa = "DESC"
        End If
        dbAguaCategoria.BuscarCategoria(Me.DtGrid, tipoPesquisa, Me.TxtParam.Text)
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' The text is compared with the number 5 after numeric conversion, so codes 1 to 5
                ' are protected. For example, "3" is refused and "12" is deleted.
                If TxtCodigo.Text > 5 Then
                    Dim retorno As Integer = dbAguaCategoria.DeletarRegistro(CInt(TxtCodigo.Text))
                    ' Any non-negative result, zero included, is reported as a successful
                    ' deletion.
                    If retorno >= 0 Then
                        MsgBox("Registro excluído com sucesso")
                        CadSis.BotaoInicio(ToolBotoes, Frame)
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

            ' GetFirstRow returns -1 when no row is selected, and the check below skips that case.
            Dim rowIndex As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If rowIndex > -1 Then
                ' The grid must have columns named "codigo" and "descricao". Any failure while
                ' reading them falls to the catch below.
                Me.TxtCodigo.Text = Me.DtGrid.Rows(rowIndex).Cells("codigo").Value
                Me.TxtDescricao.Text = Me.DtGrid.Rows(rowIndex).Cells("descricao").Value
                ' The toolbar returns to its initial state and Status is unchanged, so Alter is
                ' needed before this record can be saved.
                CadSis.BotaoInicio(ToolBotoes, Me.Frame)
                Frame.Enabled = True
                TxtDescricao.Enabled = True
                PainelConsulta.Visible = False
            End If
        Catch ex As Exception
            MsgBox("Erro ao trazer os dados para o formulário")
        End Try

    End Sub

End Class
