''' <summary>
''' Owner transfers (tb_transferencias_contribuinte), as dbGeral.GravarTransFerencia records them
''' when a register's owner changes: the consult screen FrmTransferencias_Contrib and the report
''' screen FrmRelTransfProprietario.
''' </summary>
Public Class dbTransferencias_Contrib

    ''' <summary>
    ''' Systems whose transfers the consult screen prints: 1 water and 2 IPTU.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            FrmTransferencias_Contrib.CmbSistema.DataSource = Sistemas("1,2")
            FrmTransferencias_Contrib.CmbSistema.DisplayMember = "coluna12"
            FrmTransferencias_Contrib.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro ao carregar os sistemas!")
        End Try
    End Sub

    ''' <summary>
    ''' Systems the transfer report covers: water, IPTU and the two business registers.
    ''' </summary>
    Public Sub AlimentaSistemaRel()
        Try
            FrmRelTransfProprietario.CmbSistema.DataSource = Sistemas("1,2,3,4")
            FrmRelTransfProprietario.CmbSistema.DisplayMember = "coluna12"
            FrmRelTransfProprietario.CmbSistema.ValueMember = "codigo"
            FrmRelTransfProprietario.CmbSistema.SelectedIndex = -1
        Catch ex As Exception
            MsgBox("Erro ao carregar os sistemas!")
        End Try
    End Sub

    Private Function Sistemas(ByVal codigos As String) As DataView
        Dim da As New SqlClient.SqlDataAdapter("SELECT codigo,(cast(codigo as varchar) + ' - ' + cast(descricao as varchar(max))) as coluna12 FROM tb_sistemas WHERE codigo in (" & codigos & ") order by codigo", conn)
        Dim dt As New DataTable
        da.Fill(dt)
        Return dt.DefaultView
    End Function

    Public Sub Limpar()
        FrmTransferencias_Contrib.CmbSistema.SelectedIndex = -1
        FrmTransferencias_Contrib.TxtCadastro.Text = ""
        FrmTransferencias_Contrib.DtGrid.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Transfers of one register of one system, oldest first, with both owners' names; the id and
    ''' sistema columns let the screen print the chosen transfer.
    ''' </summary>
    Public Sub Consulta(ByVal grid As DataGridView, ByVal sistema As Integer, ByVal cadastro As Double)
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT tc.id,tc.sistema,tc.cadastro,tc.exercicio,tc.data_transferencia,tc.contribuinte,c.nome AS nome_anterior,tc.novo_contribuinte,cn.nome AS nome_novo,u.usuario " &
                                                   "FROM tb_transferencias_contribuinte tc LEFT JOIN tb_contribuinte c ON c.codigo = tc.contribuinte LEFT JOIN tb_contribuinte cn ON cn.codigo = tc.novo_contribuinte " &
                                                   "LEFT JOIN tb_usuario u ON u.id = tc.wkusuario WHERE tc.sistema = @sistema and tc.cadastro = @cadastro ORDER BY tc.id", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Dim ds As New DataSet
            da.Fill(ds)
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            If ds.Tables(0).Rows.Count = 0 Then MsgBox("Nenhuma transferência encontrada!")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
