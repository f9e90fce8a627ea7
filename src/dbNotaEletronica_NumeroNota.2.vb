' Records an electronic-invoice number against a fiscal registration chosen on the form. The combo
' lists local SQL Server registrations, BuscaCadastroFiscal checks that a CPF/CNPJ exists, and
' Gravar logs the number locally. Incorporar reads the web connection settings, connects through
' ConectaInternet and then calls adicionar to insert into the remote MySQL table. Every function
' reports its outcome as a string: empty means success, otherwise it is a message or "Erro". The
' shared connections conn and conn_internet are opened on demand and closed after each call.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Public Class dbNotaEletronica_NumeroNota

    Public Sub Limpar()
        ' Resets the inputs the save and lookup steps read from the form.
        FrmNotaEletronica_NumeroNota.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_NumeroNota.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_NumeroNota.txtnota.Text = ""

    End Sub

    'Alimenta os combos
    Public Sub AlimentaCadastroFiscal()
        Try

            Dim da As SqlDataAdapter
            Dim ds As DataSet
            ' Only registrations flagged notaeletronica = 'Sim' appear, sorted by name; the combo
            ' shows razaosocial but yields cpfcnpj as its value.
            da = New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            ds = New DataSet
            da.Fill(ds)

            FrmNotaEletronica_NumeroNota.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_NumeroNota.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_NumeroNota.CmbCadFiscal.ValueMember = "cpfcnpj"

        Catch ex As Exception
            ' On failure the combo stays unbound and the user only sees the exception text.
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        Dim descFissuario As Integer
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        ' A Nothing argument is sent as an empty string, so the count is 0 and the function
        ' returns "Erro".
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        descFissuario = CInt(cmd.ExecuteScalar)
        conn.Close()

        ' Any count of one or more counts as found and returns "".
        If descFissuario = 0 Then
            Return "Erro"
        End If
        Return ""
    End Function

    Public Function Gravar(ByVal cpfcnpj As String, ByVal nota As Double)
        Dim cmd As New SqlCommand("", conn)
        Try
            cmd.CommandText = "INSERT INTO tb_notaeletronica_numero_nota(cpfcnpj,nota_incluida,usuario,data_inclusao) VALUES (@cpfcnpj,@nota_incluida,@usuario,@data_inclusao)"
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd.Parameters.Add("@nota_incluida", SqlDbType.BigInt).Value = nota
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            ' The row is stamped with the current user code and the local machine clock.
            cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            ' Any failure, including opening the connection, collapses to "Erro" and drops the
            ' exception detail.
            Return "Erro"
        End Try
        Return ""
    End Function

    Public Function Incorporar(ByVal cpfcnpj As String, ByVal nota As Double)
        Dim host_name As String = ""
        Dim sUsuario As String = ""
        Dim sSenha As String = ""
        Dim sPorta As String = ""
        Dim sBanco As String = ""
        Dim sversao As String
        Dim msg As String = ""
        Try
            Dim dsconfiguracao As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(dsconfiguracao)
            If dsconfiguracao.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = dsconfiguracao.Tables(0).Rows(0)
                host_name = dr("host_name").ToString
                sBanco = dr("data_base").ToString
                sUsuario = dr("usuario").ToString
                sPorta = dr("porta").ToString
                ' The stored password goes through Crypt before it is used to connect.
                sSenha = Crypt(dr("senha"))
                sversao = dr("versao").ToString
                ' The port is not checked, so an empty porta is still passed on.
                If host_name = "" Or sBanco = "" Or sUsuario = "" Or sSenha = "" Or sversao = "" Then
                    msg = "Parâmetros de configuração inválido!"
                    Return msg
                End If
                ' An empty return from ConectaInternet is taken as connected, and only then does
                ' the remote insert run; otherwise its message is returned to the caller.
                msg = ConectaInternet(host_name, sUsuario, sSenha, sBanco, sPorta)
                If msg = "" Then
                    msg = adicionar(cpfcnpj, nota)

                End If
            Else
                ' No tb_configuracao_web row named notaeletronica exists.
                msg = "Configurar conexão com o banco de dados web"
            End If

            Return msg

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    Public Function adicionar(ByVal cpfcnpj As String, ByVal nota As Double)
        Try
            ' Opens conn_internet directly, so it relies on ConectaInternet having already
            ' configured that connection.
            conn_internet.Open()
            Dim cmd As New MySqlCommand("", conn_internet)
            ' statusnf is fixed at 3 and razaosocial holds fixed text marking the row as a
            ' sequence-number adjustment.
            cmd.CommandText = "insert into notas_emitidas (codigonf,cpfcnpj,statusnf,razaosocial) values (@codigonf,@cpfcnpj,3,'acerto do numero sequencial nota') "
            cmd.Parameters.AddWithValue("@codigonf", nota)
            cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
            cmd.Connection = conn_internet
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            conn_internet.Close()
        Catch ex As Exception
            Return "Erro"
        End Try
        Return ""
    End Function


End Class
