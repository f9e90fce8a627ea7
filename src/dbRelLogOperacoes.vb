Imports System.Data.SqlClient
''' <summary>
''' Builds an operations log in tb_log_operacoes from three sources: debt cancellations, debt
''' registrations and payments. Each is read within a date range and optionally for one user. All
''' methods share the connection conn, opening it when it is closed and closing it after the
''' commands they run.
''' </summary>
Public Class dbRelLogOperacoes
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' The statement has no filter, so every row of tb_log_operacoes is removed. On failure the
    ''' error text is shown and the connection is closed.
    ''' </summary>
    Public Sub Deletar_LogOperacoes(ByVal wusuario As Integer)
        Dim sql As New SqlCommand("", conn)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()

            sql.Connection = conn

            sql.CommandText = "delete from tb_log_operacoes"

            sql.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            MsgBox("Erro ao apagar o temporário! " & ex.Message)
            conn.Close()
            Exit Sub
        End Try
 
    End Sub
    ''' <summary>
    ''' Loads the user combo with id as its value and usuario as its display text, ordered by nome.
    ''' SqlDataAdapter.Fill opens and closes conn itself when it is closed. Any error leaves the
    ''' combo as it was, with no message.
    ''' </summary>
    Public Sub AlimentaUsuario()
        Try
            Dim da As New SqlDataAdapter("select id,usuario from tb_usuario order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRelLogOperacoes.CmbUsuario.DataSource = ds.Tables(0).DefaultView
            FrmRelLogOperacoes.CmbUsuario.DisplayMember = "usuario"
            FrmRelLogOperacoes.CmbUsuario.ValueMember = "id"
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Reads cancellations whose data_cancelamento lies in the inclusive range, optionally only
    ''' those whose usuario column equals descr_user as text. It writes one log row per cancellation
    ''' under the generation code wcodigo_geracao.
    ''' </summary>
    Public Sub GerarCancelamento(ByVal datainicial As Date, ByVal datafinal As Date, ByVal wcodigo_geracao As Integer, ByVal descr_user As String, ByVal cod_user As Integer)
        Dim dsGrid As New DataSet()
        Dim swhere As String = ""
        Dim user_geracao As Integer
        Dim tipo_operacao As String = "cancelamento"
        Dim identificacao As String = ""
        Dim data_hora_operacao As Date
        Dim usuario_operacao As Integer = 0

        swhere = "select * from tb_cancelamento_divida where data_cancelamento BETWEEN @dataini and @datafin "

        If Not descr_user = "" Then
            swhere = swhere + " and usuario=@usuario"
        End If

        swhere = swhere + " order by data_cancelamento"

        Dim da = New SqlDataAdapter(swhere, conn)

        da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
        If Not descr_user = "" Then
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.VarChar).Value = descr_user
        End If
        ' The query may run for up to 120 seconds before the command fails.
        da.SelectCommand.CommandTimeout = 120
        da.Fill(dsGrid)
        For Each DR As DataRow In dsGrid.Tables(0).Rows

            ' Cancellations store the user as a name, so it is mapped to an id; an unknown name
            ' gives 0.
            usuario_operacao = BuscaIdUser(DR("usuario"))
            ' data and hora are joined with a space, and the text is converted implicitly to a
            ' Date in the current culture.
            data_hora_operacao = DR("data") & " " & DR("hora")
            ' The identification joins sistema, cadastro, ano, mes, parcela, coddivida and
            ' codsubdivida with hyphens, in the same order the other two sources use.
            identificacao = DR("sistema") & "-" & DR("cadastro") & "-" & DR("ano") & "-" & DR("mes") & "-" & DR("parcela") & "-" & DR("coddivida") & "-" & DR("codsubdivida")

            ' The generating user comes from WkCodUsuario, not from cod_user; the operating user
            ' is the one found in the row.
            If GravarLogOperacoes(wcodigo_geracao, WkCodUsuario, usuario_operacao, tipo_operacao, data_hora_operacao, identificacao) <> "" Then Exit Sub
            ' DoEvents lets the form repaint and handle input between rows, because each row costs
            ' a lookup and an insert.
            My.Application.DoEvents()
        Next

    End Sub
    ''' <summary>
    ''' Same flow for registrations in tb_livro_divida, skipping rows with dt_exclusao set. Here the
    ''' filter compares the numeric usuario column with cod_user, though it is switched on by a
    ''' non-empty descr_user.
    ''' </summary>
    Public Sub GerarInscricoes(ByVal datainicial As Date, ByVal datafinal As Date, ByVal wcodigo_geracao As Integer, ByVal descr_user As String, ByVal cod_user As Integer)
        Dim dsGrid As New DataSet()
        Dim swhere As String = ""
        Dim user_geracao As Integer
        Dim tipo_operacao As String = "inscrição"
        Dim identificacao As String = ""
        Dim data_hora_operacao As Date
        Dim usuario_operacao As Integer = 0

        swhere = "select * from tb_livro_divida where data_inscricao_divida BETWEEN @dataini and @datafin and dt_exclusao is null"

        If Not descr_user = "" Then
            swhere = swhere + " and usuario=@usuario"
        End If
        swhere = swhere + " order by data_inscricao_divida"

        Dim da = New SqlDataAdapter(swhere, conn)

        da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
        If Not descr_user = "" Then
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = cod_user
        End If
        da.SelectCommand.CommandTimeout = 120
        da.Fill(dsGrid)
        For Each DR As DataRow In dsGrid.Tables(0).Rows

            ' Registrations store the user id directly, so no lookup is needed, and dt_geracao is
            ' taken as the operation timestamp.
            usuario_operacao = DR("usuario")
            data_hora_operacao = DR("dt_geracao")
            identificacao = DR("sistema") & "-" & DR("seqsistema") & "-" & DR("ano") & "-" & DR("mes") & "-" & DR("parcela") & "-" & DR("cddivida") & "-" & DR("cdsubdivida")

            If GravarLogOperacoes(wcodigo_geracao, WkCodUsuario, usuario_operacao, tipo_operacao, data_hora_operacao, identificacao) <> "" Then Exit Sub
            My.Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Payments come from tb_cadastro_financeiro. Only rows already registered as debt, with a
    ''' pagamento date in range and valor_pago above zero, are read, and the user filter applies to
    ''' id_usuario_baixa.
    ''' </summary>
    Public Sub GerarPagamentos(ByVal datainicial As Date, ByVal datafinal As Date, ByVal wcodigo_geracao As Integer, ByVal descr_user As String, ByVal cod_user As Integer)
        Dim dsGrid As New DataSet()
        Dim swhere As String = ""
        Dim user_geracao As Integer
        Dim tipo_operacao As String = "Baixa"
        Dim identificacao As String = ""
        Dim data_hora_operacao As Date
        Dim usuario_operacao As Integer = 0

        swhere = "SELECT * from tb_cadastro_financeiro where not data_inscricao_divida is null and pagamento BETWEEN @dataini and @datafin and valor_pago > 0"

        If Not descr_user = "" Then
            swhere = swhere + " and id_usuario_baixa=@usuario"
        End If
        swhere = swhere + " order by pagamento"

        Dim da = New SqlDataAdapter(swhere, conn)

        da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal
        If Not descr_user = "" Then
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = cod_user
        End If
        da.SelectCommand.CommandTimeout = 120
        da.Fill(dsGrid)
        For Each DR As DataRow In dsGrid.Tables(0).Rows

            usuario_operacao = DR("id_usuario_baixa")
            ' hora_baixa is taken as the full timestamp of the payment.
            data_hora_operacao = DR("hora_baixa")
            identificacao = DR("sistema") & "-" & DR("seqsistema") & "-" & DR("ano") & "-" & DR("mes") & "-" & DR("parcela") & "-" & DR("cddivida") & "-" & DR("cdsubdivida")
            If GravarLogOperacoes(wcodigo_geracao, WkCodUsuario, usuario_operacao, tipo_operacao, data_hora_operacao, identificacao) <> "" Then Exit Sub
            My.Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Inserts one log row and returns an empty string on success, or shows the error and returns
    ''' Erro, which ends the generation. It opens conn if it is closed and closes it after the
    ''' insert, so each row opens the connection again.
    ''' </summary>
    Public Function GravarLogOperacoes(ByVal codigo_geracao As Integer, ByVal user_geracao As Integer, ByVal usuario_operacao As Integer, ByVal tipo_operacao As String, ByVal data_hora_operacao As Date, ByVal identificacao As String)
        Try
            Dim sql As New SqlCommand("", conn)

            sql.CommandText = "insert into tb_log_operacoes(codigo_geracao,user_geracao,usuario_operacao,tipo_operacao,data_hora_operacao,identificacao) values (@codigo_geracao,@user_geracao,@usuario_operacao,@tipo_operacao,@data_hora_operacao,@identificacao)"
            sql.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            sql.Parameters.Add("@user_geracao", SqlDbType.Int).Value = user_geracao
            sql.Parameters.Add("@usuario_operacao", SqlDbType.Int).Value = usuario_operacao
            sql.Parameters.Add("@tipo_operacao", SqlDbType.VarChar, 50).Value = tipo_operacao
            sql.Parameters.Add("@data_hora_operacao", SqlDbType.DateTime).Value = data_hora_operacao
            sql.Parameters.Add("@identificacao", SqlDbType.VarChar, 50).Value = identificacao
            sql.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            sql.ExecuteNonQuery()
            conn.Close()
            sql = Nothing

            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the id of the user with this name. It returns 0 when no row matches, because
    ''' ExecuteScalar gives Nothing, which converts to 0, and also when the query fails.
    ''' </summary>
    Public Function BuscaIdUser(ByVal usuario As String)
        Dim rt As Integer = 0
        Try

            Dim sql As New SqlCommand("", conn)

            sql.CommandText = "Select id from tb_usuario where usuario = @usuario"
            sql.Parameters.Add("usuario", SqlDbType.VarChar).Value = usuario
            sql.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()

            rt = sql.ExecuteScalar()

            conn.Close()
            Return rt

        Catch ex As Exception
            conn.Close()
            Return 0
        End Try
    End Function
End Class
