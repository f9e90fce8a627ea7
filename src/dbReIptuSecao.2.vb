''' <summary>
''' Fills the cmbLogradouro combo on FrmRelIptuSecao with street records not marked deleted, sorted
''' by name, showing nome while codigo becomes the selected value.
''' </summary>
Public Class dbReIptuSecao
    Public Sub AlimentaLogradouro()

        Try
            Dim daLog As New SqlClient.SqlDataAdapter("select codigo,nome from tb_logradouro where dt_exclusao is null order by nome", conn)
            Dim dsLog As New DataSet
            daLog.Fill(dsLog)
            FrmRelIptuSecao.cmbLogradouro.DataSource = dsLog.Tables(0).DefaultView
            FrmRelIptuSecao.cmbLogradouro.DisplayMember = "nome"
            FrmRelIptuSecao.cmbLogradouro.ValueMember = "codigo"
        Catch ex As Exception
            ' On failure only a fixed message appears.
            MsgBox("Erro ao carregar os tipos de cadastros, informe Norlevo Software!")
        End Try

    End Sub
End Class
