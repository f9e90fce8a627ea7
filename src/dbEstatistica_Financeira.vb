Imports System.Data.SqlClient

''' <summary>
''' Data access of the financial statistics report (FrmRelEstatisticaFinanceira), which it fills
''' through the form's default instance, as the program's other data classes do.
''' </summary>
Public Class dbEstatistica_Financeira

    ''' <summary>
    ''' Binds the system combo to tb_sistemas: the value is the system code, the text
    ''' "codigo - descricao". A failure leaves the combo empty.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlDataAdapter("SELECT codigo, (cast(codigo as varchar) + ' - ' + cast(descricao as varchar(max))) as coluna12 FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRelEstatisticaFinanceira.cmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmRelEstatisticaFinanceira.cmbSistema.DisplayMember = "coluna12"
            FrmRelEstatisticaFinanceira.cmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

End Class
