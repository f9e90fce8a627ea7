''' <summary>
''' Lets the user pick a provider from a grid filled on load; double-clicking a data row copies its
''' cadastro, cpfcnpj and razaosocial into the public fields and closes the form, so the caller
''' reads those fields afterwards.
''' </summary>
Public Class FrmFiscalConsultaPrestador

    ''' <summary>
    ''' These keep their defaults (Nothing and 0) unless a row is picked.
    ''' </summary>
    Public ret_cpfcnpj, ret_razaosocial As String
    Public ret_cadastro As Double

    Protected objFiscalConsultaPrestador As New DbFiscalConsultaPrestador

    Private Sub FrmFiscalConsultaPrestador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objFiscalConsultaPrestador.AlimentaGrid(ConsultaGridControl, ConsultaGridView)
    End Sub

    Private Sub ConsultaGridControl_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaGridControl.DoubleClick
        Try
            ' Skips empty grids and the auto-filter row, which is not a data row.
            If ConsultaGridView.RowCount > 0 AndAlso ConsultaGridView.FocusedRowHandle <> DevExpress.XtraGrid.GridControl.AutoFilterRowHandle Then
                ' A DBNull cell fails the implicit conversion and jumps to the Catch.
                Dim cadastro As Double = ConsultaGridView.GetFocusedRowCellValue("cadastro")
                Dim cpfcnpj As String = ConsultaGridView.GetFocusedRowCellValue("cpfcnpj")
                Dim razaosocial As String = ConsultaGridView.GetFocusedRowCellValue("razaosocial")
                ' Assigned only after all three reads succeed, so a failed read leaves none of the
                ' fields partly updated.
                ret_cadastro = cadastro
                ret_cpfcnpj = cpfcnpj
                ret_razaosocial = razaosocial
                Close()
            End If
        Catch ex As Exception
            ' The window stays open here, and the fields keep their previous values.
            MsgBox("Erro ao selecionar Contribuinte!", MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
