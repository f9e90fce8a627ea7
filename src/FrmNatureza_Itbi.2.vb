''' <summary>
''' Windows Forms screen for maintaining records through the shared objNatureza_Itbi object: the
''' form collects text box values and grid selections, and hands loading, saving, deleting,
''' navigation and searching to that object. The Status field links the handlers: BtNovo sets "N",
''' BtAlterar sets "A", a confirmed cancel sets "", and BtSalvar runs a duplicate-key check only
''' when Status is "N". A search panel is shown or hidden by BtPesquisar and filled through Button1.
''' Double-clicking a grid row loads that record by the key in its first cell and closes the panel.
''' </summary>
Public Class FrmNatureza_Itbi
    ''' <summary>
    ''' Single data object that every handler works through, so one record context is shared across
    ''' clearing, saving, navigation and the search grid.
    ''' </summary>
    Protected objNatureza_Itbi As New dbNatureza_Itbi
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objNatureza_Itbi.Limpar()
        BotaoNovoAlterar(ToolBotoes, Frame)
        ' The suggested code is filled in before focusing, so the user can accept it or type over
        ' it.
        TxtCodigo.Text = objNatureza_Itbi.CodigoAutomatico
        TxtCodigo.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try

            ' Code is checked before description, and each failed check focuses its field and
            ' leaves before anything is written.
            If TxtCodigo.Text = "" Then
                MsgBox("Informe o código!", MsgBoxStyle.Critical)
                TxtCodigo.Focus()
                Exit Sub
            End If

            If TxtDescricao.Text = "" Then
                MsgBox("Informe a descrição!", MsgBoxStyle.Critical)
                TxtDescricao.Focus()
                Exit Sub
            End If

            With objNatureza_Itbi
                ' Only new records are checked for a duplicate key. In alter mode an existing key
                ' is accepted and Gravar is called directly.
                If Status = "N" Then
                    ' CInt throws on text that is not a number, and the Catch below reports it.
                    ' For example, "12" becomes 12, and any VerificaChave result above 0 stops the
                    ' save.
                    If .VerificaChave(CInt(TxtCodigo.Text)) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                .Gravar(CInt(TxtCodigo.Text), TxtDescricao.Text, TxtObservacao.Text)
                MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
                BotaoInicio(ToolBotoes, Frame)
                objNatureza_Itbi.Limpar()
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If TxtCodigo.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so the load is skipped in that case.
            Dim Indice As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Indice > -1 Then
                ' Val reads the leading digits of the first cell, so "15" gives 15 and a
                ' non-numeric cell gives 0.
                objNatureza_Itbi.Carregar(Val(DtGrid.Rows(Indice).Cells.Item(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click

        If TxtCodigo.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objNatureza_Itbi.DeletaRegistro(CInt(TxtCodigo.Text))
                objNatureza_Itbi.Limpar()
            End If
            ' This runs whether the user answered Yes or No.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        If MsgBox("Deseja realmente cancelar?", MsgBoxStyle.YesNo, "Cancelar") = MsgBoxResult.Yes Then
            Status = ""
            objNatureza_Itbi.Limpar()
            BotaoInicio(ToolBotoes, Frame)
        Else
        End If
    End Sub

    ''' <summary>
    ''' This runs for BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objNatureza_Itbi.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objNatureza_Itbi.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If TxtCodigo.Text <> "" Then
            ' The current code is passed as text, and the call is skipped when no record is shown.
            objNatureza_Itbi.MoveAnterior(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtCodigo.Text <> "" Then
            objNatureza_Itbi.MoveProximo(TxtCodigo.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible Then
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        Else
            ' Columns are cleared each time the panel opens, so earlier results are gone until
            ' Button1 fills the grid again.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 28
            PainelConsulta.Left = 1
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked selects a search by code or by description. TxtParam_TextChanged sets
        ' that option from what was typed.
        objNatureza_Itbi.AlimentaGrid(DtGrid, TxtParam.Text, OptCodigo.Checked)
    End Sub

    Private Sub DtGrid_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentDoubleClick
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' A result of 0 from SoNumeros marks the key as handled, so the character never reaches
        ' the text box.
        Tecla = SoNumeros(Tecla)
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        Carregar()
        ' The record is loaded before the toolbar is reset and the panel is hidden.
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmNatureza_Itbi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objNatureza_Itbi.Limpar()
        ' On load the form clears the data object and starts in the initial toolbar state.
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub TxtParam_TextChanged(sender As Object, e As EventArgs) Handles TxtParam.TextChanged
        ' Empty text keeps the current option. For example, "123" selects code and "abc" selects
        ' description.
        If TxtParam.Text <> "" Then
            If IsNumeric(TxtParam.Text) = False Then
                OptDescricao.Checked = True
            Else
                OptCodigo.Checked = True
            End If
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            ' Enter in the search box runs the same search as Button1.
            Case Windows.Forms.Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub

End Class
