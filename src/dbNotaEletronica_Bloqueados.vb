Imports System.Data.SqlClient
Imports System
Imports System.Windows.Forms

Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports Newtonsoft.Json
Imports RestSharp
Imports RestSharp.Extensions

''' <summary>
''' Keeps the list of taxpayers barred from issuing electronic invoices, using the shared SQL Server
''' connection conn and the form FrmNotaEletronica_Bloqueados. The combo is filled with eligible
''' taxpayers, and its CPF/CNPJ value is the key passed to the check, add and delete methods. The
''' grid shows the list joined to taxpayer names. Each SQL method opens conn only when it is closed
''' and closes it afterwards, so calls must run one after another. Incorporar reads the web database
''' settings, connects through ConectaInternet and then changes the portal login expiry for the same
''' CPF/CNPJ.
''' </summary>
Public Class dbNotaEletronica_Bloqueados
    ''' <summary>
    ''' Empties the CPF/CNPJ box and moves the combo selection off any taxpayer.
    ''' </summary>
    Sub Limpar()
        FrmNotaEletronica_Bloqueados.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Bloqueados.CmbCadFiscal.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the CPF/CNPJ has no row in tb_cadastro_fiscal and an empty string when
    ''' it has at least one; a Nothing argument is searched as an empty string.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim count As Integer = cmd.ExecuteScalar
        conn.Close()
        If count = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    Sub AlimentaCadastroFiscal()
        Try
            ' Only taxpayers flagged notaeletronica = 'Sim' are listed, sorted by name;
            ' DisplayMember shows the name while ValueMember makes SelectedValue the CPF/CNPJ. Any
            ' failure is swallowed and leaves the combo as it was.
            Dim adapter As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds = New DataSet
            adapter.Fill(ds)
            FrmNotaEletronica_Bloqueados.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_Bloqueados.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Bloqueados.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
        End Try
    End Sub

    Sub AtualizaGrid(ByVal grid As DataGridView)
        Try
            Dim ds As New DataSet, SQL As String, comando As SqlCommand
            ' This column order fixes the indices 0 to 2 used for headers and widths below; the
            ' inner join leaves out blocked entries whose CPF/CNPJ has no tb_cadastro_fiscal row.
            SQL = "SELECT tb_notaeletronica_bloqueados.cpfcnpj,tb_cadastro_fiscal.razaosocial,tb_notaeletronica_bloqueados.motivo " & _
                  "from tb_notaeletronica_bloqueados inner join tb_cadastro_fiscal on tb_notaeletronica_bloqueados.cpfcnpj = tb_cadastro_fiscal.cpfcnpj " & _
                  "order by tb_cadastro_fiscal.razaosocial"
            comando = New SqlCommand(SQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim adapter As New SqlDataAdapter(comando)
                ds.EnforceConstraints = False
                adapter.Fill(ds)
            Catch oExcept As OleDb.OleDbException
                Throw New System.Exception("Erro BD : " + oExcept.Message)
            Catch ex As Exception
                ' After this message the DataSet has no table, so ds.Tables(0) below throws and
                ' the outer handler ends the method silently with the grid unchanged.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                comando.Dispose()
            End Try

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
    Sub AdicionaItem(ByVal cpfcnpj As String, ByVal motivo As String)
        Dim cmd As New SqlCommand("", conn)
        Dim count As Integer = 0
        ' Check-then-insert: a CPF/CNPJ already on the list is refused with a message instead of
        ' getting a second row.
        cmd.CommandText = "Select count(*) from tb_notaeletronica_bloqueados WHERE cpfcnpj = @cpfcnpj "
        cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        count = cmd.ExecuteScalar
        conn.Close()
        If count = 0 Then
            cmd.Dispose()
            ' The values are positional, so the table's columns must run cpfcnpj, date, user,
            ' reason; the date comes from the server clock and the user from WkCodUsuario. The
            ' @cpfcnpj parameter added for the count query stays on the command and is reused
            ' here.
            cmd.CommandText = "insert into tb_notaeletronica_bloqueados values(@cpfcnpj,getdate() ,@usuario,@motivo)"
            cmd.Parameters.AddWithValue("@usuario", WkCodUsuario)
            cmd.Parameters.AddWithValue("@motivo", If(motivo, ""))
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Else
            MsgBox("Item Duplicado, inclusão não concluída!")
        End If

    End Sub

    Sub DeletaItem(ByVal cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.Dispose()
        ' Removes every row for the CPF/CNPJ; a value that is not on the list affects no rows and
        ' raises no error.
        cmd.CommandText = "delete from tb_notaeletronica_bloqueados where cpfcnpj = @cpfcnpj"
        cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    Function Incorporar(ByVal cpfcnpj As String, ByVal tipo As String)
        Try
            Dim Servidor_Nome As String = "", Servidor_usuario As String = "", Servidor_senha As String = "", Servidor_database As String = "", Porta As String = ""
            Dim versao As String = ""

            Dim msg As String = ""
            Dim ds As New DataSet
            ' Settings come from the first tb_configuracao_web row named notaeletronica; the
            ' stored password goes through Crypt before use.
            Dim adapter As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            adapter.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            adapter.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)
                Servidor_Nome = dr("host_name").ToString
                Servidor_database = dr("data_base").ToString
                Servidor_usuario = dr("usuario").ToString
                Porta = dr("porta").ToString
                Servidor_senha = Crypt(dr("senha"))
                versao = dr("versao").ToString

                ' A missing host, database, user, password or version stops before any connection
                ' is tried, while an empty port is allowed through.
                If Servidor_Nome = "" Or Servidor_database = "" Or Servidor_usuario = "" Or Servidor_senha = "" Or versao = "" Then
                    msg = "Parâmetros de configuração inválido!"
                Else
                    'VERIFICAR ID CONEXAO COM INTERNET
                    msg = ConectaInternet(Servidor_Nome, Servidor_usuario, Servidor_senha, Servidor_database, Porta)
                    ' ConectaInternet reports success with an empty string, and only then is the
                    ' portal login updated.
                    If msg = "" Then
                        msg = incorporar_prestadores(cpfcnpj, tipo)
                    End If
                End If
            Else
                msg = "Configurar conexão com o banco de dados web"
            End If

            ' Callers get an empty string on success, a Portuguese message for configuration or
            ' connection problems, or "Erro" for any exception.
            Incorporar = msg
        Catch ex As Exception
            Incorporar = "Erro"
        End Try
    End Function
    Function incorporar_prestadores(ByVal cpfcnpj As String, ByVal tipo As String)
        Try
            conn_internet.Open()
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("", conn_internet)
            ' With tipo "I" the login equal to the CPF/CNPJ gets expiry type 'E' and 0 days; any
            ' other tipo sets type 'N' and clears the days. A CPF/CNPJ with no portal login
            ' updates no rows and still returns "".
            If tipo = "I" Then
                cmd.CommandText = "update fr_usuario set usr_tipo_expiracao = 'E',usr_dias_expiracao = 0 where usr_login = @cpfcnpj"
            Else
                cmd.CommandText = "update fr_usuario set usr_tipo_expiracao = 'N',usr_dias_expiracao = null where usr_login = @cpfcnpj"
            End If
            cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))

            cmd.Connection = conn_internet
            cmd.ExecuteNonQuery()
            cmd.Dispose()

            conn_internet.Close()
            incorporar_prestadores = ""
        Catch ex As Exception
            incorporar_prestadores = "Erro"
        End Try
    End Function
End Class
