''' <summary>
''' Maintains the list of taxpayers blocked from electronic invoicing. It fills the form's taxpayer
''' combo and the block grid from SQL Server, checks that a CPF/CNPJ is in the fiscal register, and
''' adds or deletes block entries keyed by that CPF/CNPJ. Each SQL Server method opens the shared
''' connection only when it is closed and closes it after its command. Incorporar reads the web
''' settings row, connects to the web database and hands off to incorporar_prestadores, which
''' updates that user's expiration fields according to the type code. Both return an empty string on
''' success and an error text otherwise.
''' </summary>
Public Class dbNotaEletronica_Bloqueados
    Public Sub Limpar()
        FrmNotaEletronica_Bloqueados.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Bloqueados.CmbCadFiscal.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no fiscal register row has this CPF/CNPJ and an empty string when at
    ''' least one does, so a count of 2 still yields "".
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim wreg As Integer

        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.AddWithValue("@cpfcnpj", cpfcnpj)
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        wreg = CInt(cmd.ExecuteScalar)
        conn.Close()
        If wreg = 0 Then
            Return "Erro"
        End If

        Return ""

    End Function
    Public Sub AlimentaCadastroFiscal()
        Try
            ' Only taxpayers flagged 'Sim' for electronic invoicing are listed, sorted by name.
            ' The combo shows razaosocial, but its SelectedValue is the cpfcnpj, which is the
            ' value Limpar resets.
            Dim adp As New SqlClient.SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            adp.Fill(ds)
            FrmNotaEletronica_Bloqueados.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_Bloqueados.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Bloqueados.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try

    End Sub

    Public Sub AtualizaGrid(ByVal grid As DataGridView)
        Try

            Dim ds As DataSet
            Dim sql As String

            ds = New DataSet
            Dim cmd As SqlClient.SqlCommand
            ' The inner join hides any block entry whose CPF/CNPJ has no fiscal register row, so
            ' the grid can show fewer rows than the block table holds.
            sql = "SELECT tb_notaeletronica_bloqueados.cpfcnpj,tb_cadastro_fiscal.razaosocial,tb_notaeletronica_bloqueados.motivo" & _
                 " from tb_notaeletronica_bloqueados inner join tb_cadastro_fiscal on tb_notaeletronica_bloqueados.cpfcnpj = tb_cadastro_fiscal.cpfcnpj" & _
                 " order by tb_cadastro_fiscal.razaosocial"

            cmd = New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ' Disables constraint checks on the DataSet so the fill does not enforce them on
                ' the joined rows.
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch OleDbException As OleDb.OleDbException

                Throw New System.Exception("Erro BD : " & OleDbException.Message)


            Catch ex As Exception

                MsgBox(ex.Message)
            Finally
                ' Runs whether the fill succeeded or not, so the shared connection is closed and
                ' the command disposed on every path.
                conn.Close()
                cmd.Dispose()


            End Try

            ' The column indexes below follow the SELECT order (cpfcnpj, razaosocial, motivo), so
            ' reordering the query would put these headers and widths on the wrong columns.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            grid.Columns(0).HeaderText = "Cpf/Cnpj"
            grid.Columns(1).HeaderText = "Nome / Razão Social"
            grid.Columns(2).HeaderText = "Motivo"
            grid.Columns(0).Width = 100
            grid.Columns(1).Width = 450
            grid.Columns(2).Width = 80
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Inserts only when the count for this CPF/CNPJ is zero; otherwise it shows a duplicate
    ''' message and writes nothing.
    ''' </summary>
    Public Sub AdicionaItem(ByVal cpfcnpj As String, ByVal motivo As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim wReg As Integer = 0

        cmd.CommandText = "Select count(*) from tb_notaeletronica_bloqueados WHERE cpfcnpj = @cpfcnpj "
        cmd.Parameters.AddWithValue("@cpfcnpj", cpfcnpj)
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        wReg = CInt(cmd.ExecuteScalar)
        conn.Close()
        If wReg = 0 Then
            cmd.Dispose()
            ' Values are positional: CPF/CNPJ, the server's current date, the user code and the
            ' reason, so they must match the table's column order. The @cpfcnpj parameter added
            ' for the count query is reused here; only @motivo is added.
            cmd.CommandText = "insert into tb_notaeletronica_bloqueados values(@cpfcnpj,getdate() ," & WkCodUsuario & ",@motivo)"
            cmd.Parameters.AddWithValue("@motivo", motivo)
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Else
            MsgBox("Item Duplicado, inclusão não concluída!")
        End If

    End Sub
    ''' <summary>
    ''' Removes every block row with this CPF/CNPJ; if there is none, the command simply affects no
    ''' rows.
    ''' </summary>
    Public Sub DeletaItem(ByVal cpfcnpj As String)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.Dispose()
        cmd.CommandText = "delete from tb_notaeletronica_bloqueados where cpfcnpj = @cpfcnpj"
        cmd.Parameters.AddWithValue("@cpfcnpj", cpfcnpj)
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    Public Function Incorporar(ByVal cpfcnpj As String, ByVal tipo As String)
        Dim hostname As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim database As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim erro_incorporacao As String = ""

        Try


            'recupera os dados de configuração conexao com a internet
            Dim ds As New DataSet
            Dim adp As SqlClient.SqlDataAdapter
            ' Settings come from the single row named "notaeletronica"; if it is missing, the
            ' caller gets the configure-connection message.
            adp = New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            adp.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)
                hostname = dr.Item("host_name").ToString
                database = dr.Item("data_base").ToString
                usuario = dr.Item("usuario").ToString
                porta = dr.Item("porta").ToString
                ' The stored password goes through Crypt before it is checked and used to connect.
                senha = Crypt(dr.Item("senha"))
                versao = dr.Item("versao").ToString
                'válida dados de configuração.
                If hostname = "" Or database = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    erro_incorporacao = "Parâmetros de configuração inválido!"
                Else
                    erro_incorporacao = ConectaInternet(hostname, usuario, senha, database, porta)
                    If erro_incorporacao = "" Then
                        erro_incorporacao = incorporar_prestadores(cpfcnpj, tipo)

                    End If

                End If

            Else
                erro_incorporacao = "Configurar conexão com o banco de dados web"
            End If
            ' An empty string means success; it is only empty when the configuration was complete
            ' and the web connection and update succeeded.
            Return erro_incorporacao
        Catch ex As Exception
            ' Any exception, such as a missing settings column, yields "Erro" instead of a
            ' detailed message.
            Return "Erro"
        End Try

    End Function
    Public Function incorporar_prestadores(ByVal cpfcnpj As String, ByVal tipo As String)
        Try

            ' Open is called unconditionally, so the web connection must be closed when this
            ' method starts.
            conn_internet.Open()
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("", conn_internet)
            ' Type "I" sets expiration type 'E' with 0 days; any other value, including an empty
            ' one, sets 'N' with the days cleared to null.
            If tipo = "I" Then
                cmd.CommandText = "update fr_usuario set usr_tipo_expiracao = 'E',usr_dias_expiracao = 0 where usr_login = @cpfcnpj"
            Else
                cmd.CommandText = "update fr_usuario set usr_tipo_expiracao = 'N',usr_dias_expiracao = null where usr_login = @cpfcnpj"

            End If
            cmd.Parameters.AddWithValue("@cpfcnpj", cpfcnpj)

            cmd.Connection = conn_internet
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            conn_internet.Close()
            ' An empty string signals success to Incorporar, and "Erro" signals any failure in
            ' opening, updating or closing.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
End Class
