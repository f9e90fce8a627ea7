''' <summary>
''' Edits IPTU sub-points for a chosen point. The point combo drives the grid, and double-clicking a
''' grid row loads that row back through Carregar. The include and delete buttons write or remove a
''' row, then refill the grid and clear the fields. All data access goes through the one
''' objSubPontos_Iptu instance, so on load its point and construction-type lists are filled before
''' the form is cleared. The key sent to the duplicate check and to the delete is the point, the
''' sub-point code and the construction type, with 0 meaning no type.
''' </summary>
Public Class FrmSubPontos_Iptu
    ''' <summary>
    ''' Every handler below works through this single instance, created with the form.
    ''' </summary>
    Protected objSubPontos_Iptu As New dbSubPontos_Iptu
    Public Sub Carregar()

        Try

            ' GetFirstRow returns -1 when no row is selected, so a double-click on an empty grid
            ' loads nothing.
            Dim linha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)

            If linha > -1 Then
                ' Cells are passed in the order 0, 2, 1, and Val turns an empty or non-numeric
                ' cell into 0 before CInt.
                objSubPontos_Iptu.Carregar(CInt(Val(Me.DtGrid.Rows(linha).Cells(0).Value)), CInt(Val(Me.DtGrid.Rows(linha).Cells(2).Value)), CInt(Val(Me.DtGrid.Rows(linha).Cells(1).Value)))
            End If

        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub
    Private Sub BtIncluir_Click(sender As Object, e As EventArgs) Handles BtIncluir.Click

        ' 0 is the value sent for no construction type, so an empty combo gives a key such as
        ' (point, code, 0).
        Dim Codigo_TipodeConstrucao As Integer = 0

        ' Limpar campo TipoConstrucao se nao existir para evitar erro no insert
        If CmbCodigo_TipodeConstrucao.Text <> "" Then
            Codigo_TipodeConstrucao = CInt(CmbCodigo_TipodeConstrucao.SelectedValue)
        End If


        ' Only the point and the sub-point code are required to go on.
        If CmbPonto.Text <> "" And TxtCodigo_SubPonto.Text <> "" Then

            ' The duplicate check, like the delete, includes the construction type.
            If objSubPontos_Iptu.VerificaChave(CInt(CmbPonto.SelectedValue), CInt(TxtCodigo_SubPonto.Text), Codigo_TipodeConstrucao) > 0 Then
                ' DefaultButton2 makes No the default, so pressing Enter on the duplicate prompt
                ' leaves the stored row as it was.
                If MsgBox("Registro duplicado! Deseja realizar a alteração?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

                    ' A confirmed overwrite uses the same Gravar call as a new row. The grid is
                    ' then reloaded for the current point, and limpar1 clears the fields.
                    objSubPontos_Iptu.Gravar(CInt(CmbPonto.SelectedValue), CInt(TxtCodigo_SubPonto.Text), TxtDescricao.Text, CDec(TxtPeso.Text), Codigo_TipodeConstrucao)
                    '------------------------------------------------
                    '- Realiza Limpeza da Grid, Aliemntação
                    '-----------------------------------------------

                    objSubPontos_Iptu.AlimentaGrid(DtGrid, CInt(CmbPonto.SelectedValue))

                    '----------------------------------------------------------
                    ' Limpar Campos do Formulário, aguardar nova inclusão
                    '----------------------------------------------------------
                    objSubPontos_Iptu.limpar1()
                    CmbPonto.Focus()
                End If
            Else

                objSubPontos_Iptu.Gravar(CInt(CmbPonto.SelectedValue), CInt(TxtCodigo_SubPonto.Text), TxtDescricao.Text, CDec(TxtPeso.Text), Codigo_TipodeConstrucao)
                '------------------------------------------------
                '- Realiza Limpeza da Grid, Aliemntação
                '-----------------------------------------------

                objSubPontos_Iptu.AlimentaGrid(DtGrid, CInt(CmbPonto.SelectedValue))

                '----------------------------------------------------------
                ' Limpar Campos do Formulário, aguardar nova inclusão
                '----------------------------------------------------------
                objSubPontos_Iptu.limpar1()
                CmbPonto.Focus()

            End If
        Else
            MsgBox("Favor preencher todos os campos para inclusão!")
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick

        Carregar()
    End Sub

    Private Sub BtDeletar_Click(sender As Object, e As EventArgs) Handles BtDeletar.Click


        If CmbPonto.Text <> "" And TxtCodigo_SubPonto.Text <> "" Then

            If MsgBox("Deseja deletar registro selecionado?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

                ' This uses the same 0 fallback for an empty construction type as the include
                ' path, so a row saved without a type is deleted by the same key. Afterwards the
                ' grid is refilled and limpar, not limpar1, clears the form.
                objSubPontos_Iptu.DeletaRegistro(CInt(CmbPonto.SelectedValue), CInt(TxtCodigo_SubPonto.Text), If(CmbCodigo_TipodeConstrucao.Text <> "", CInt(CmbCodigo_TipodeConstrucao.SelectedValue), 0))
                '------------------------------------------------
                '- Realiza Limpeza da Grid, Aliemntação
                '-----------------------------------------------

                objSubPontos_Iptu.AlimentaGrid(DtGrid, CInt(CmbPonto.SelectedValue))

                '----------------------------------------------------------
                ' Limpar Campos do Formulário, aguardar nova inclusão
                '----------------------------------------------------------
                objSubPontos_Iptu.limpar()
                CmbPonto.Focus()
            End If
        Else
            MsgBox("Registro não encontrado para exclusão!")
        End If
    End Sub

    Private Sub FrmSubPontos_Iptu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The construction types are loaded for the exercise value held in CadSis.WkExercicio.
        objSubPontos_Iptu.AlimentaPontos()
        objSubPontos_Iptu.AlimentaTipo_Construcao(CadSis.WkExercicio)

        objSubPontos_Iptu.limpar()
        ' Setting -1 leaves no point selected. Any SelectedIndexChanged this raises reaches the
        ' handler below, which ignores a failed grid load.
        CmbPonto.SelectedValue = -1
    End Sub

    Private Sub TxtPeso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPeso.KeyPress
        ' SoNumeros returns 0 for a rejected key, and marking the event handled drops that
        ' character from the box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtCodigo_SubPonto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCodigo_SubPonto.KeyPress
        ' The same filter keeps typed letters out of the code box whose text is later passed to
        ' CInt.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CmbPonto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbPonto.SelectedIndexChanged


        Try
            ' This runs whenever the point changes, including while the combo is being filled or
            ' cleared. Exceptions from an empty selection are ignored, so the grid keeps its
            ' previous rows.
            objSubPontos_Iptu.AlimentaGrid(DtGrid, CInt(CmbPonto.SelectedValue))


        Catch ex As Exception
            '' Erro quando muda o combo, por estar vazio  naõ encontra valor
        End Try
    End Sub

    Private Sub DtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

    End Sub

    Private Sub TxtPeso_TextChanged(sender As Object, e As EventArgs) Handles TxtPeso.TextChanged
        ' Every change to the weight text is handed to Utils.TextBoxMoeda with this box.
        Utils.TextBoxMoeda(Me.TxtPeso)
    End Sub
End Class
