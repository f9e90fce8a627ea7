''' <summary>
''' Data of FrmConsultaAlteracaoCadastro: the history of a business register that dbCadastro_Fiscal
''' and dbAtualizaEnderecos keep in tb_cadastro_fiscal_alter, one row each time the register was
''' changed or deleted, holding the register as it stood then, the user and the date.
''' </summary>
Public Class dbConsultaAlteracaoCadastro

    ''' <summary>
    ''' Fills the grid with the register's rows, oldest first; de and ate, when given, bound the day
    ''' of the change. Returns how many there are.
    ''' </summary>
    Public Function AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView, ByVal cadastro As Double, ByVal de As Date?, ByVal ate As Date?) As Integer
        Dim sql As String = "SELECT a.data_alteracao, u.usuario, a.razaosocial, a.nomefantasia, a.cpfcnpj, a.inscr_municipal, a.inscr_estadual, l.nome AS logradouro, " &
            "a.numero, a.complemento, a.bairro, a.cep, a.tel_comercial, a.atividade_principal, a.regime, a.notaeletronica, a.data_cancelamento " &
            "FROM tb_cadastro_fiscal_alter a LEFT JOIN tb_usuario u ON u.id = a.usuario LEFT JOIN tb_logradouro l ON l.codigo = a.logradouro " &
            "WHERE a.cadastro = @cadastro"
        Dim da As New SqlClient.SqlDataAdapter("", conn)
        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Float).Value = cadastro
        If de.HasValue Then
            sql &= " AND a.data_alteracao >= @de"
            da.SelectCommand.Parameters.Add("@de", SqlDbType.DateTime).Value = de.Value.Date
        End If
        If ate.HasValue Then
            sql &= " AND a.data_alteracao < @ate"
            da.SelectCommand.Parameters.Add("@ate", SqlDbType.DateTime).Value = ate.Value.Date.AddDays(1)
        End If
        da.SelectCommand.CommandText = sql & " ORDER BY a.data_alteracao"
        Dim ds As New DataSet
        da.Fill(ds)

        grid.DataSource = ds
        grid.DataMember = ds.Tables(0).ToString()
        grid1.ClearColumnsFilter()
        grid1.OptionsView.ColumnAutoWidth = False
        Dim titulos() As String = {"Data Alteração", "Usuário", "Razão Social", "Nome Fantasia", "CPF/CNPJ", "Inscr. Municipal", "Inscr. Estadual", "Logradouro",
            "Número", "Complemento", "Bairro", "CEP", "Telefone", "Atividade Principal", "Regime", "Nota Eletrônica", "Data Cancelamento"}
        For i As Integer = 0 To titulos.Length - 1
            grid1.Columns(i).Caption = titulos(i)
            grid1.Columns(i).OptionsColumn.AllowEdit = False
        Next
        grid1.Columns(0).Width = 120
        grid1.Columns(2).Width = 250
        Return ds.Tables(0).Rows.Count
    End Function

End Class
