''' <summary>
''' Maintains records keyed by a code, with a description, a type and a calculation value, and hands
''' all storage and grid filling to one shared dbPontos_Iptu object. On load the form calls limpar
''' and then AlimentaGrid. Double-clicking a grid row loads that row's code through Carregar. The
''' include and delete buttons write or remove through the same object, then refill the grid, call
''' limpar and return focus to the code box.
''' </summary>
Public Class FrmPontos_Iptu

    Protected objPontos_Iptu As New dbPontos_Iptu


    Public Sub Carregar()
        Try
            Dim iPos As Integer


            ' GetFirstRow returns -1 when no row is selected, so nothing loads. The first cell is
            ' read as the code, and Val turns non-numeric text into 0.
            iPos = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If iPos > -1 Then
                objPontos_Iptu.Carregar(Val(DtGrid.Rows(iPos).Cells(0).Value))
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtIncluir_Click(sender As System.Object, e As System.EventArgs) Handles BtIncluir.Click
        If TxtCodigo.Text <> "" And TxtDescricao.Text <> "" Then

            ' A count above zero means the code already exists, so Gravar only overwrites after
            ' the user answers Yes (No is the default button).
            If objPontos_Iptu.VerificaChave(TxtCodigo.Text) > 0 Then
                If MsgBox("Registro duplicado! Deseja realizar a alteração?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

                    objPontos_Iptu.Gravar(TxtCodigo.Text _
                                          , TxtDescricao.Text _
                                          , Mid(CmbTipo.Text, 1, 1) _
                                          , CmbCalculo.Text)
                    objPontos_Iptu.AlimentaGrid(DtGrid)
                    objPontos_Iptu.limpar()

                    TxtCodigo.Focus()
                End If
            Else
                objPontos_Iptu.Gravar(TxtCodigo.Text _
                                            , TxtDescricao.Text _
                                            , Mid(CmbTipo.Text, 1, 1) _
                                            , CmbCalculo.Text)
                objPontos_Iptu.AlimentaGrid(DtGrid)
                objPontos_Iptu.limpar()

                TxtCodigo.Focus()
            End If

        Else
            MsgBox("Favor preencher todos os campos para inclusão!")
        End If
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        Carregar()
    End Sub

    Private Sub BtDeletar_Click(sender As System.Object, e As System.EventArgs) Handles BtDeletar.Click
        ' Deletion uses the code in the text box, not the grid's current selection.
        If TxtCodigo.Text <> "" Then
            If MsgBox("Deseja deletar registro selecionado?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                objPontos_Iptu.DeletaRegistro(TxtCodigo.Text)
                objPontos_Iptu.AlimentaGrid(DtGrid)
                objPontos_Iptu.limpar()

                TxtCodigo.Focus()
            End If
        Else
            MsgBox("Registro não encontrado para exclusão!")
        End If
    End Sub

    Private Sub TxtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCodigo.KeyPress
        Dim kAscii As Short = Asc(e.KeyChar)

        kAscii = ValidaTextBox.SoNumeros(kAscii)

        ' A zero from SoNumeros marks the key as rejected, and setting Handled keeps it out of the
        ' box.
        If kAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmPontos_Iptu_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        objPontos_Iptu.limpar()
        objPontos_Iptu.AlimentaGrid(DtGrid)
    End Sub
End Class
