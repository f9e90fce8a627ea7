Imports System.Drawing.Drawing2D
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports MySql.Data

''' <summary>
''' Backs the invoice-number correction form. It fills the taxpayer combo with taxpayers enabled for
''' electronic invoices, checks that a CPF/CNPJ exists in the fiscal register, and records an added
''' invoice number in the local SQL Server table. Incorporar then reads the web connection settings,
''' connects through ConectaInternet and only after that calls adicionar to post the matching MySQL
''' row. The methods share the module-level connections conn and conn_internet. Results are strings:
''' empty means success, and "Erro" or a message means failure.
''' </summary>
Public Class dbNotaEletronica_NumeroNota

    Public Sub Limpar()
        FrmNotaEletronica_NumeroNota.TxtCpfCnpj.text = ""
        FrmNotaEletronica_NumeroNota.CmbCadFiscal.selectedValue = -1
        FrmNotaEletronica_NumeroNota.txtnota.text = ""
    End Sub

    Public Sub AlimentaCadastroFiscal()
        Try
            ' Only taxpayers flagged 'Sim' for electronic invoices are loaded, sorted by company
            ' name.
            Dim da As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)

            ' The combo shows razaosocial, but its SelectedValue is the cpfcnpj, which is the key
            ' that Gravar and Incorporar take.
            FrmNotaEletronica_NumeroNota.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_NumeroNota.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_NumeroNota.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counts register rows for the given CPF/CNPJ and sends a null argument as an empty string. It
    ''' returns "Erro" when no row exists and an empty string otherwise, so callers test for an
    ''' empty result.
    ''' </summary>
    Public Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = conn

        ' Opens the connection only when it is closed, then closes it after the count in every
        ' case.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim registro As Integer = cmd.ExecuteScalar()
        conn.Close()

        If registro = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Inserts a record of the added invoice number with the logged-in user code WkCodUsuario and
    ''' the current time. It returns "" on success and "Erro" on any exception.
    ''' </summary>
    Public Function Gravar(ByVal cpfcnpj As String, ByVal nota As Double)

        Dim cmd As SqlCommand = New SqlCommand("", conn)

        Try

            cmd.CommandText = "INSERT INTO tb_notaeletronica_numero_nota(cpfcnpj,nota_incluida,usuario,data_inclusao) VALUES (@cpfcnpj,@nota_incluida,@usuario,@data_inclusao)"

            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            ' nota arrives as a Double but goes into a BigInt parameter, so a value such as 1520
            ' is stored as the integer 1520.
            cmd.Parameters.Add("@nota_incluida", SqlDbType.BigInt).Value = nota
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now

            If conn.State = ConnectionState.Closed Then : conn.Open() : End If
            cmd.ExecuteNonQuery()
            conn.Close()


            Return ""

        Catch ex As Exception

            Return "Erro"


        End Try
    End Function

    ''' <summary>
    ''' Reads the 'notaeletronica' row of tb_configuracao_web. It returns a configuration message
    ''' when that row is missing or a required field is blank, returns ConectaInternet's message
    ''' when the connection fails, and returns adicionar's result otherwise.
    ''' </summary>
    Public Function Incorporar(ByVal cpfcnpj As String, ByVal nota As Double)

        Dim wkHostName As String = ""
        Dim wkUsuario As String = ""
        Dim wkSenha As String = ""
        Dim wkPorta As String = ""
        Dim wkBancoDados As String = ""
        Dim versao As String
        Dim resultado As String = ""

        Try
            Dim ds As DataSet = New DataSet
            Dim da As SqlDataAdapter = New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then

                ' Only the first matching configuration row is used.
                With ds.Tables(0).Rows(0)
                    wkHOstName = .Item("host_name").ToString
                    wkBancoDados = .Item("data_base").ToString
                    wkUsuario = .Item("usuario").ToString
                    wkPorta = .Item("porta").ToString
                    ' The stored password passes through Crypt before it is used to connect.
                    wkSenha = Crypt(.Item("senha"))
                    versao = .Item("versao").ToString
                End With

                ' The port is not among the required fields, so a blank port still reaches
                ' ConectaInternet.
                If wkHostName = "" Or wkBancoDados = "" Or wkUsuario = "" Or wkSenha = "" Or versao = "" Then

                    resultado = "Parâmetros de configuração inválido!"

                Else

                    resultado = ConectaInternet(wkHostname, wkUsuario, wkSenha, wkBancoDados, wkPorta)
                    ' adicionar runs only when ConectaInternet returned an empty string.
                    If resultado = "" Then
                        resultado = adicionar(cpfcnpj, nota)
                    End If
                End If

            Else

                resultado = "Configurar conexão com o banco de dados web"

            End If

            Return resultado

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Writes the adjustment to notas_emitidas with status 3 and a fixed description in the
    ''' razaosocial column, using conn_internet as set up by ConectaInternet. It returns "" or
    ''' "Erro".
    ''' </summary>
    Public Function adicionar(ByVal cpfcnpj As String, ByVal nota As Double)
        Try

            ' Opens the connection without checking its state, so conn_internet must be closed on
            ' entry.
            conn_internet.Open()

            Dim cmd As MySqlCommand = New MySqlCommand("", conn_internet)
            cmd.CommandText = "insert into notas_emitidas (codigonf,cpfcnpj,statusnf,razaosocial) values (@codigonf,@cpfcnpj,3,'acerto do numero sequencial nota') "
            cmd.Parameters.AddWithValue("@codigonf", nota)
            cmd.Parameters.AddWithValue("@cpfcnpj", If(cpfcnpj, ""))
            cmd.Connection = conn_internet

            cmd.ExecuteNonQuery()
            cmd.Dispose()
            conn_internet.Close()

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
End Class
