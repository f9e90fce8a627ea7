''' <summary>
''' Stores up to three responsible people and their job titles per tipo in
''' tb_fiscal_responsavel_alvara, and moves them between that table and the
''' FrmFiscalResponsavelAlvara text boxes. Gravar writes a row keyed by tipo, inserting or updating
''' depending on whether one already exists. Carregar reads back only the row whose tipo is 'alvara'
''' and fills the six boxes, while limpar empties them. All database work goes through the shared
''' CadSis.conn connection, which Gravar opens when closed and closes after each command.
''' </summary>
Public Class dbFiscalResponsavelAlvara

    Public Sub Gravar(ByVal tipo As String, ByVal responsavel As String, ByVal cargo As String, _
                                ByVal responsavel1 As String, ByVal cargo1 As String, _
                                ByVal responsavel2 As String, ByVal cargo2 As String)

        'Gravar ou update
        Dim Com As New SqlClient.SqlCommand("", CadSis.conn)
        Com.CommandText = "Select count(*) from tb_fiscal_responsavel_alvara WHERE tipo = @tipo"
        Com.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
        Com.Connection = CadSis.conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        ' The count decides between INSERT and UPDATE; the same command object is reused, so @tipo
        ' stays bound for either statement.
        Dim test As Integer = Com.ExecuteScalar()
        conn.Close()

        If test = 0 Then

            ' No column list is given, so the eight values must match the table's column order
            ' exactly.
            Com.CommandText = "INSERT INTO tb_fiscal_responsavel_alvara VALUES (@tipo,@responsavel,@cargo,@responsavel1,@cargo1,@responsavel2,@cargo2,@data_alteracao)"

        Else
            Com.CommandText = "UPDATE tb_fiscal_responsavel_alvara SET responsavel=@responsavel,cargo=@cargo,responsavel1=@responsavel1,cargo1=@cargo1,responsavel2=@responsavel2,cargo2=@cargo2,data_alteracao=@data_alteracao WHERE tipo = @tipo"
        End If


        ' These parameters are added only after the statement is chosen, so the count query never
        ' carries them.
        Com.Parameters.Add("@responsavel", SqlDbType.VarChar, 150).Value = responsavel
        Com.Parameters.Add("@cargo", SqlDbType.VarChar, 100).Value = cargo
        Com.Parameters.Add("@responsavel1", SqlDbType.VarChar, 150).Value = responsavel1
        Com.Parameters.Add("@cargo1", SqlDbType.VarChar, 100).Value = cargo1
        Com.Parameters.Add("@responsavel2", SqlDbType.VarChar, 150).Value = responsavel2
        Com.Parameters.Add("@cargo2", SqlDbType.VarChar, 100).Value = cargo2
        ' Now stamps every save, whether it inserted or updated.
        Com.Parameters.Add("@data_alteracao", SqlDbType.DateTime).Value = Now

        If conn.State = ConnectionState.Closed Then conn.Open()
        Com.ExecuteNonQuery()
        conn.Close()

    End Sub

    Public Sub Carregar()

        Dim Dt As New DataSet()
        Dim Da As New SqlClient.SqlDataAdapter("Select * from tb_fiscal_responsavel_alvara where tipo = 'alvara'", CadSis.conn)
        Da.Fill(Dt)

        ' With no 'alvara' row the boxes keep what they held; ToString turns a NULL column into an
        ' empty string.
        If Dt.Tables(0).Rows.Count > 0 Then

            Dim row As DataRow = Dt.Tables(0).Rows(0)

            FrmFiscalResponsavelAlvara.TxtResponsavel.Text = row("responsavel").ToString
            FrmFiscalResponsavelAlvara.TxtCargo.Text = row("cargo").ToString
            FrmFiscalResponsavelAlvara.TxtResponsavel1.Text = row("responsavel1").ToString
            FrmFiscalResponsavelAlvara.TxtCargo1.Text = row("cargo1").ToString
            FrmFiscalResponsavelAlvara.TxtResponsavel2.Text = row("responsavel2").ToString
            FrmFiscalResponsavelAlvara.TxtCargo2.Text = row("cargo2").ToString


        End If

    End Sub

    ''' <summary>
    ''' Only the form is cleared; the stored row is left as it is.
    ''' </summary>
    Public Sub limpar()
        FrmFiscalResponsavelAlvara.TxtResponsavel.Text = ""
        FrmFiscalResponsavelAlvara.TxtCargo.Text = ""
        FrmFiscalResponsavelAlvara.TxtResponsavel1.Text = ""
        FrmFiscalResponsavelAlvara.TxtCargo1.Text = ""
        FrmFiscalResponsavelAlvara.TxtResponsavel2.Text = ""
        FrmFiscalResponsavelAlvara.TxtCargo2.Text = ""
    End Sub

End Class
