' Loads, shows and saves one issued invoice on the default instance of FrmAlteraNotaFiscal.
' Provider details come from a SQL Server database through CadSis.conn. The invoice itself is read
' from and written to a MySQL table, notas_emitidas, through CadSis.conn_internet. The loaders and
' the save are linked only through the form's controls: the loaders copy columns into labels and
' text boxes, and the caller passes the edited values back into AtualizaNota. Somenteleitura locks
' the fields the user must not type into, and InicializaVrTotal puts zeros in the empty tax-value
' boxes.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Public Class dbAlteraNotaFiscal
    ''' <summary>
    ''' Looks up the provider by exact cpfcnpj and copies one row into the form's provider labels.
    ''' Nothing is returned.
    ''' </summary>
    Sub carregaDadosContribuinte(cpfcnpj As String)
        Dim ds As New DataSet
        ' The LEFT JOINs keep the fiscal record even when the street, city or state code has no
        ' match. In that case nome, CidNome or EstadoSigla come back as DBNull, and ToString turns
        ' DBNull into an empty label.
        Dim comando As String = "SELECT CF.*, L.nome, C.CidNome, E.EstadoSigla FROM tb_cadastro_fiscal CF LEFT JOIN tb_logradouro L  ON CF.logradouro = L.codigo LEFT JOIN tb_cidades C ON CF.cidade = C.CidadeID LEFT JOIN tb_estados E ON CF.uf = E.EstadoID WHERE CF.cpfcnpj = @cpfcnpj"
        Dim mycommand As New SqlClient.SqlDataAdapter(comando, CadSis.conn)
        mycommand.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj

        ' The data adapter opens and closes the SQL Server connection itself when it finds it
        ' closed, so no explicit Open is needed here.
        mycommand.Fill(ds)
        ' Takes the first matching row. When no record has this cpfcnpj, Rows(0) throws, and
        ' nothing here catches it, so the labels keep their previous text.
        Dim row As DataRow = ds.Tables(0).Rows(0)

        FrmAlteraNotaFiscal.lblNomePrestador.Text = row.Item("razaosocial").ToString
        FrmAlteraNotaFiscal.lblCPF_CNPJPrestador.Text = row.Item("cpfcnpj").ToString
        FrmAlteraNotaFiscal.lblInscMunicipalPrestador.Text = row.Item("inscr_municipal").ToString
        FrmAlteraNotaFiscal.lblInscEstPrestador.Text = row.Item("inscr_estadual").ToString
        FrmAlteraNotaFiscal.lblEndPrestador.Text = row.Item("nome").ToString
        FrmAlteraNotaFiscal.lblBairroPrest.Text = row.Item("bairro").ToString
        FrmAlteraNotaFiscal.lblCidadePrest.Text = row.Item("CidNome").ToString
        FrmAlteraNotaFiscal.lblUFprest.Text = row.Item("EstadoSigla").ToString
        FrmAlteraNotaFiscal.lblCEPPrest.Text = row.Item("cep").ToString
        FrmAlteraNotaFiscal.lblTelefonePrest.Text = row.Item("tel_residencial").ToString
    End Sub

    ''' <summary>
    ''' Reads the invoice whose numerocontrole matches and fills the editable text boxes. For each
    ''' tax it loads the base and the rate, but not the computed value boxes (txtVrPIS and the
    ''' others).
    ''' </summary>
    Sub carrega_nota(numerocontrole As Double)
        Dim ds As New DataSet

        Dim comando As String = "SELECT * FROM notas_emitidas WHERE numerocontrole = @numerocontrole"
        Dim cmd As New MySqlCommand(comando, CadSis.conn_internet)
        cmd.Parameters.Add("@numerocontrole", MySqlDbType.Double).Value = numerocontrole
        Dim mydata As New MySqlDataAdapter(cmd)
        ' Turns off constraint checking on the DataSet before Fill, so constraints in the loaded
        ' schema are not enforced while the rows are read.
        ds.EnforceConstraints = False
        mydata.Fill(ds)
        ' Like the provider lookup, an unknown control number makes Rows(0) throw and the method
        ' leaves the form partly unfilled.
        Dim row As DataRow = ds.Tables(0).Rows(0)

        FrmAlteraNotaFiscal.txtNumeroControle.Text = row.Item("numerocontrole").ToString
        FrmAlteraNotaFiscal.txtRazaoSocial.Text = row.Item("razaosocial").ToString
        FrmAlteraNotaFiscal.txtInscMunicipal.Text = row.Item("inscrmunicipal").ToString
        FrmAlteraNotaFiscal.txtEndereco.Text = row.Item("endereco").ToString
        FrmAlteraNotaFiscal.txtCidade.Text = row.Item("cidade").ToString
        FrmAlteraNotaFiscal.txtCPF_CNPJ_Tomador.Text = row.Item("cpfcnpjdest").ToString
        FrmAlteraNotaFiscal.txtInscEstadual_Tomador.Text = row.Item("inscrest").ToString
        FrmAlteraNotaFiscal.txtBairro_Tomador.Text = row.Item("bairro").ToString
        FrmAlteraNotaFiscal.txtCEP_Tomador.Text = row.Item("cep").ToString
        FrmAlteraNotaFiscal.txtTelefone_Tomador.Text = row.Item("telefone").ToString
        FrmAlteraNotaFiscal.txtObservacoesAdc.Text = row.Item("observacaoadicional").ToString
        FrmAlteraNotaFiscal.txtVrBasePIS.Text = row.Item("pisbase").ToString
        FrmAlteraNotaFiscal.txtVrBaseCOFINS.Text = row.Item("cofinsbase").ToString
        FrmAlteraNotaFiscal.txtVrBaseCSLL.Text = row.Item("csllbase").ToString
        FrmAlteraNotaFiscal.txtVrBaseINSS.Text = row.Item("inssbase").ToString
        FrmAlteraNotaFiscal.txtVrBaseIRRF.Text = row.Item("irrfbase").ToString
        FrmAlteraNotaFiscal.txtVrAliqPIS.Text = row.Item("pisaliquota").ToString
        FrmAlteraNotaFiscal.txtVrAliqCOFINS.Text = row.Item("cofinsaliquota").ToString
        FrmAlteraNotaFiscal.txtVrAliqCSLL.Text = row.Item("csllaliquota").ToString
        FrmAlteraNotaFiscal.txtVrAliqINSS.Text = row.Item("inssaliquota").ToString
        FrmAlteraNotaFiscal.txtVrAliqIRRF.Text = row.Item("irrfaliquota").ToString
        FrmAlteraNotaFiscal.txtVrLiquidoNF.Text = row.Item("valorliquidoapagar").ToString
        ' The ISSQN box shows the valorretido column. AtualizaNota never writes that column back.
        FrmAlteraNotaFiscal.txtVrISSQN.Text = row.Item("valorretido").ToString
        FrmAlteraNotaFiscal.txtVrDescontoIncond.Text = row.Item("descontoincondicional").ToString
        FrmAlteraNotaFiscal.txtVrOutrosDesc.Text = row.Item("outrosdescontos").ToString
        FrmAlteraNotaFiscal.txtInfoAdc.Text = row.Item("informacoesadicionais").ToString
    End Sub

    ''' <summary>
    ''' Locks the control number, the computed tax values, the total of withholdings, ISSQN and the
    ''' net value. Bases, rates and discounts stay editable, and AtualizaNota takes those as inputs.
    ''' </summary>
    Sub Somenteleitura()
        FrmAlteraNotaFiscal.txtNumeroControle.ReadOnly = True
        FrmAlteraNotaFiscal.txtVrPIS.ReadOnly = True
        FrmAlteraNotaFiscal.txtVrCOFINS.ReadOnly = True
        FrmAlteraNotaFiscal.txtVrCSLL.ReadOnly = True
        FrmAlteraNotaFiscal.txtVrINSS.ReadOnly = True
        FrmAlteraNotaFiscal.txtVrIRRF.ReadOnly = True
        FrmAlteraNotaFiscal.txtVrTotalRetencoesF.ReadOnly = True
        FrmAlteraNotaFiscal.txtVrISSQN.ReadOnly = True
        FrmAlteraNotaFiscal.txtVrLiquidoNF.ReadOnly = True
    End Sub

    ''' <summary>
    ''' If any one of the five tax-value boxes is empty, all five are set to "0", including boxes
    ''' that already held a value. For example, PIS "12.50" with COFINS "" leaves PIS as "0" too.
    ''' When all five are filled, nothing changes.
    ''' </summary>
    Sub InicializaVrTotal()
        If FrmAlteraNotaFiscal.txtVrPIS.Text = "" Or FrmAlteraNotaFiscal.txtVrCOFINS.Text = "" Or FrmAlteraNotaFiscal.txtVrCSLL.Text = "" Or FrmAlteraNotaFiscal.txtVrINSS.Text = "" Or FrmAlteraNotaFiscal.txtVrIRRF.Text = "" Then
            FrmAlteraNotaFiscal.txtVrPIS.Text = "0"
            FrmAlteraNotaFiscal.txtVrCOFINS.Text = "0"
            FrmAlteraNotaFiscal.txtVrCSLL.Text = "0"
            FrmAlteraNotaFiscal.txtVrINSS.Text = "0"
            FrmAlteraNotaFiscal.txtVrIRRF.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Writes the edited invoice back to notas_emitidas, matched by numerocontrole.
    ''' valorliquidoapagar and valorretido are not in the SET list, so their stored values stay as
    ''' they were. The result goes to the user only as a message box.
    ''' </summary>
    Sub AtualizaNota(numerocontrole As String, razaosocial As String, cpfcnpjdest As String, inscrmunicipal As String, endereco As String, cidade As String, inscrest As String, bairro As String, cep As String, telefone As String, observacaoadicional As String, pisbase As Decimal, cofinsbase As Decimal, csllbase As Decimal, inssbase As Decimal, irrfbase As Decimal, pisaliquota As Decimal, cofinsaliquota As Decimal, csllaliquota As Decimal, inssaliquota As Decimal, irrfaliquota As Decimal, descontoincondicional As Decimal, outrosdescontos As Decimal, informacoesadicionais As String)
        Dim ds As New DataSet
        Try
            Dim comando As String = "UPDATE notas_emitidas SET razaosocial = @razaosocial,cpfcnpjdest = @cpfcnpjdest ,inscrmunicipal = @inscrmunicipal,endereco = @endereco,cidade = @cidade, inscrest = @inscrest,bairro = @bairro, cep = @cep, telefone = @telefone,observacaoadicional = @observacaoadicional,pisbase = @pisbase,cofinsbase = @cofinsbase,csllbase = @csllbase,inssbase = @inssbase,irrfbase = @irrfbase,pisaliquota = @pisaliquota,cofinsaliquota = @cofinsaliquota,csllaliquota = @csllaliquota,inssaliquota = @inssaliquota,irrfaliquota = @irrfaliquota, descontoincondicional = @descontoincondicional, outrosdescontos = @outrosdescontos, informacoesadicionais = @informacoesadicionais WHERE numerocontrole = @numerocontrole"
            Dim cmd As New MySqlCommand(comando, CadSis.conn_internet)
            ' numerocontrole arrives as a String but is bound as a MySQL Double. Conversion to a
            ' number is left to the connector when the command runs.
            cmd.Parameters.Add("@numerocontrole", MySqlDbType.Double).Value = numerocontrole
            cmd.Parameters.Add("@razaosocial", MySqlDbType.VarChar).Value = razaosocial
            cmd.Parameters.Add("@cpfcnpjdest", MySqlDbType.VarChar).Value = cpfcnpjdest
            cmd.Parameters.Add("@inscrmunicipal", MySqlDbType.VarChar).Value = inscrmunicipal
            cmd.Parameters.Add("@endereco", MySqlDbType.VarChar).Value = endereco
            cmd.Parameters.Add("@cidade", MySqlDbType.VarChar).Value = cidade
            cmd.Parameters.Add("@inscrest", MySqlDbType.VarChar).Value = inscrest
            cmd.Parameters.Add("@bairro", MySqlDbType.VarChar).Value = bairro
            cmd.Parameters.Add("@cep", MySqlDbType.VarChar).Value = cep
            cmd.Parameters.Add("@telefone", MySqlDbType.VarChar).Value = telefone
            cmd.Parameters.Add("@observacaoadicional", MySqlDbType.VarChar).Value = observacaoadicional
            cmd.Parameters.Add("@pisbase", MySqlDbType.Decimal).Value = pisbase
            cmd.Parameters.Add("@cofinsbase", MySqlDbType.Decimal).Value = cofinsbase
            cmd.Parameters.Add("@csllbase", MySqlDbType.Decimal).Value = csllbase
            cmd.Parameters.Add("@inssbase", MySqlDbType.Decimal).Value = inssbase
            cmd.Parameters.Add("@irrfbase", MySqlDbType.Decimal).Value = irrfbase
            cmd.Parameters.Add("@pisaliquota", MySqlDbType.Decimal).Value = pisaliquota
            cmd.Parameters.Add("@cofinsaliquota", MySqlDbType.Decimal).Value = cofinsaliquota
            cmd.Parameters.Add("@csllaliquota", MySqlDbType.Decimal).Value = csllaliquota
            cmd.Parameters.Add("@inssaliquota", MySqlDbType.Decimal).Value = inssaliquota
            cmd.Parameters.Add("@irrfaliquota", MySqlDbType.Decimal).Value = irrfaliquota
            cmd.Parameters.Add("@descontoincondicional", MySqlDbType.Decimal).Value = descontoincondicional
            cmd.Parameters.Add("@outrosdescontos", MySqlDbType.Decimal).Value = outrosdescontos
            cmd.Parameters.Add("@informacoesadicionais", MySqlDbType.VarChar).Value = informacoesadicionais
            ' Opens the shared connection only when it is closed, so a connection that is already
            ' open is reused rather than opened twice.
            If CadSis.conn_internet.State = ConnectionState.Closed Then
                CadSis.conn_internet.Open()
            End If
            ' The affected-row count is not read. A control number that matches no row still leads
            ' to the success message below.
            cmd.ExecuteNonQuery()
            CadSis.conn_internet.Close()
            MsgBox("Gravado com sucesso!", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Não foi possível salvar as alterações!", MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
