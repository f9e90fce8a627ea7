Public Class dbReIptuSecao

    ''' <summary>
    ''' Fills FrmRelIptuSecao.cmbLogradouro with non-deleted streets sorted by name. It shows nome
    ''' and gives codigo as SelectedValue. On failure it shows only a message and leaves the combo
    ''' unchanged.
    ''' </summary>
    Public Sub AlimentaLogradouro()
        Try
            Dim da_log As New SqlClient.SqlDataAdapter("select codigo,nome from tb_logradouro where dt_exclusao is null order by nome", CadSis.conn)
            Dim ds_log As New DataSet
            da_log.Fill(ds_log)

            FrmRelIptuSecao.cmbLogradouro.DataSource = ds_log.Tables(0).DefaultView
            FrmRelIptuSecao.cmbLogradouro.DisplayMember = "nome" 'Nome da coluna a ser exibida
            FrmRelIptuSecao.cmbLogradouro.ValueMember = "codigo" ' Coluna da tabela que não será exibida

        Catch ex As Exception
            MsgBox("Erro ao carregar os tipos de cadastros, informe Norlevo Software!")
        End Try
    End Sub


End Class
