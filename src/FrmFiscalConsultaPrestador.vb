Public Class FrmFiscalConsultaPrestador

    ''' <summary>
    ''' The caller reads these after the window closes; if it closes without a double-click they
    ''' stay Nothing and 0.
    ''' </summary>
    Public ret_cpfcnpj, ret_razaosocial As String
    Public ret_cadastro As Double

    Protected objFiscalConsultaPrestador As New DbFiscalConsultaPrestador

    Private Sub FrmFiscalConsultaPrestador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objFiscalConsultaPrestador.AlimentaGrid(ConsultaGridControl, ConsultaGridView)
    End Sub

    Private Sub ConsultaGridControl_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaGridControl.DoubleClick
        Try
            ' An empty or fully filtered grid ignores the double-click.
            If ConsultaGridView.RowCount > 0 Then
                ret_cadastro = ConsultaGridView.GetFocusedRowCellValue("cadastro")
                ret_cpfcnpj = ConsultaGridView.GetFocusedRowCellValue("cpfcnpj")
                ret_razaosocial = ConsultaGridView.GetFocusedRowCellValue("razaosocial")
                Close()
            End If
        Catch ex As Exception
            ' The window stays open here, and fields assigned before the failing cell keep their
            ' new values.
            MsgBox("Erro ao selecionar Contribuinte!", MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
