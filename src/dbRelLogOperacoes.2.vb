Imports System.Data.SqlClient

''' <summary>
''' Fills tb_log_operacoes with one row per cancellation, debt registration and payment, all tagged
''' with the same generation code.
''' </summary>
Public Class dbRelLogOperacoes
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Deletes every row of the table, whatever the generation or user.
    ''' </summary>
    Public Sub Deletar_LogOperacoes(ByVal wusuario As Integer)
        Dim WXSQLDEL As New System.Data.SqlClient.SqlCommand("", CadSis.conn)

        Try
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            WXSQLDEL.Connection = CadSis.conn

            WXSQLDEL.CommandText = "delete from tb_log_operacoes"
            WXSQLDEL.ExecuteNonQuery()

            ' The shared connection is closed after every statement, so callers must not expect it
            ' to stay open.
            CadSis.conn.Close()
        Catch ex As Exception
            MsgBox("Erro ao apagar o temporário! " & ex.Message)
            CadSis.conn.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Shows the login and stores the id. A failed query is swallowed and leaves the combo unbound.
    ''' </summary>
    Public Sub AlimentaUsuario()
        Try
            Dim dadaptaduser As New SqlDataAdapter("select id,usuario from tb_usuario order by nome", CadSis.conn)
            Dim dsetuser As New DataSet

            dadaptaduser.Fill(dsetuser)

            FrmRelLogOperacoes.CmbUsuario.DataSource = dsetuser.Tables(0).DefaultView
            FrmRelLogOperacoes.CmbUsuario.DisplayMember = "usuario"
            FrmRelLogOperacoes.CmbUsuario.ValueMember = "id"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Here the user filter compares the login text in descr_user, while the other two generators
    ''' compare the id in cod_user. The date parameters are typed Date, so any time part of the
    ''' bounds is dropped.
    ''' </summary>
    Public Sub GerarCancelamento(ByVal datainicial As Date, ByVal datafinal As Date, ByVal wcodigo_geracao As Integer, ByVal descr_user As String, ByVal cod_user As Integer)
        Dim dset As New DataSet
        Dim wsql As String = ""
        Dim tipo_operacao As String = "cancelamento"
        Dim id_operacao As String = ""

        Dim data_operacao As Date
        Dim user_operacao As Integer = 0

        wsql = "select * from tb_cancelamento_divida where data_cancelamento BETWEEN @dataini and @datafin "
        If descr_user <> "" Then
            wsql += " and usuario=@usuario"
        End If
        wsql += " order by data_cancelamento"

        Dim dadapter As New SqlDataAdapter(wsql, CadSis.conn)

        dadapter.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        dadapter.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal

        If descr_user <> "" Then
            dadapter.SelectCommand.Parameters.Add("@usuario", SqlDbType.VarChar).Value = descr_user
        End If

        ' Allows 120 seconds instead of the default 30, for wide date ranges.
        dadapter.SelectCommand.CommandTimeout = 120
        dadapter.Fill(dset)

        For Each dr As DataRow In dset.Tables(0).Rows()
            ' One lookup per row, and an unknown login is logged as user 0.
            user_operacao = BuscaIdUser(dr("usuario"))
            ' The date and time columns are joined and parsed with the current culture.
            data_operacao = CDate(dr("data") & " " & dr("hora"))

            ' The key goes through a 50-character parameter, so a longer key is cut.
            id_operacao = dr("sistema") & "-" & dr("cadastro") & "-" & dr("ano") & "-" & dr("mes") & "-" & dr("parcela") & "-" & dr("coddivida") & "-" & dr("codsubdivida")

            ' The generating user comes from CadSis.WkCodUsuario. A failed insert returns
            ' "Erro" and ends the generation.
            If GravarLogOperacoes(wcodigo_geracao, CadSis.WkCodUsuario, user_operacao, tipo_operacao, data_operacao, id_operacao) <> "" Then Exit Sub
            ' Lets the form repaint during long runs, but form events can also fire while the loop
            ' is still running.
            My.Application.DoEvents()
        Next
    End Sub
    Public Sub GerarInscricoes(ByVal datainicial As Date, ByVal datafinal As Date, ByVal wcodigo_geracao As Integer, ByVal descr_user As String, ByVal cod_user As Integer)
        Dim dset As New DataSet
        Dim wsql As String = ""
        Dim tipo_operacao As String = "inscrição"
        Dim id_operacao As String = ""

        Dim data_operacao As Date
        Dim user_operacao As Integer = 0

        ' Only registrations without an exclusion date are included.
        wsql = "select * from tb_livro_divida where data_inscricao_divida BETWEEN @dataini and @datafin and dt_exclusao is null"
        If descr_user <> "" Then
            wsql += " and usuario=@usuario"
        End If
        wsql += " order by data_inscricao_divida"

        Dim dadapter As New SqlDataAdapter(wsql, CadSis.conn)

        dadapter.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        dadapter.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal

        If descr_user <> "" Then
            dadapter.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = cod_user
        End If

        dadapter.SelectCommand.CommandTimeout = 120
        dadapter.Fill(dset)

        For Each dr As DataRow In dset.Tables(0).Rows()
            user_operacao = CInt(dr("usuario"))
            ' The logged time is the generation timestamp, not the registration date.
            data_operacao = CDate(dr("dt_geracao"))
            id_operacao = dr("sistema") & "-" & dr("seqsistema") & "-" & dr("ano") & "-" & dr("mes") & "-" & dr("parcela") & "-" & dr("cddivida") & "-" & dr("cdsubdivida")

            If GravarLogOperacoes(wcodigo_geracao, CadSis.WkCodUsuario, user_operacao, tipo_operacao, data_operacao, id_operacao) <> "" Then Exit Sub
            My.Application.DoEvents()
        Next

    End Sub

    Public Sub GerarPagamentos(ByVal datainicial As Date, ByVal datafinal As Date, ByVal wcodigo_geracao As Integer, ByVal descr_user As String, ByVal cod_user As Integer)
        Dim dset As New DataSet
        Dim wsql As String = ""
        Dim tipo_operacao As String = "Baixa"
        Dim id_operacao As String = ""

        Dim data_operacao As Date
        Dim user_operacao As Integer = 0

        ' Only payments of debts already registered, with an amount paid above zero, are included.
        wsql = "SELECT * from tb_cadastro_financeiro where not data_inscricao_divida is null and pagamento BETWEEN @dataini and @datafin and valor_pago > 0"
        If descr_user <> "" Then
            wsql += " and id_usuario_baixa=@usuario"
        End If
        wsql += " order by pagamento"

        Dim dadapter As New SqlDataAdapter(wsql, CadSis.conn)

        dadapter.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = datainicial
        dadapter.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = datafinal

        If descr_user <> "" Then
            dadapter.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = cod_user
        End If

        dadapter.SelectCommand.CommandTimeout = 120
        dadapter.Fill(dset)

        For Each dr As DataRow In dset.Tables(0).Rows()
            ' A null id_usuario_baixa raises an exception that ends the loop, and rows already
            ' inserted stay.
            user_operacao = CInt(dr("id_usuario_baixa"))
            data_operacao = CDate(dr("hora_baixa"))
            id_operacao = dr("sistema") & "-" & dr("seqsistema") & "-" & dr("ano") & "-" & dr("mes") & "-" & dr("parcela") & "-" & dr("cddivida") & "-" & dr("cdsubdivida")

            If GravarLogOperacoes(wcodigo_geracao, CadSis.WkCodUsuario, user_operacao, tipo_operacao, data_operacao, id_operacao) <> "" Then Exit Sub
            My.Application.DoEvents()
        Next
    End Sub



    ''' <summary>
    ''' Returns "" on success and "Erro" on any failure. Opens the connection if it is closed and
    ''' closes it after the insert.
    ''' </summary>
    Public Function GravarLogOperacoes(ByVal codigo_geracao As Integer, ByVal user_geracao As Integer, ByVal usuario_operacao As Integer, ByVal tipo_operacao As String, ByVal data_hora_operacao As Date, ByVal identificacao As String)
        Try
            Dim comandoSQL As New SqlCommand("", CadSis.conn)

            comandoSQL.CommandText = "insert into tb_log_operacoes(codigo_geracao,user_geracao,usuario_operacao,tipo_operacao,data_hora_operacao,identificacao)" & _
            " values (@codigo_geracao,@user_geracao,@usuario_operacao,@tipo_operacao,@data_hora_operacao,@identificacao)"

            comandoSQL.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            comandoSQL.Parameters.Add("@user_geracao", SqlDbType.Int).Value = user_geracao
            comandoSQL.Parameters.Add("@usuario_operacao", SqlDbType.Int).Value = usuario_operacao
            comandoSQL.Parameters.Add("@tipo_operacao", SqlDbType.VarChar, 50).Value = tipo_operacao
            comandoSQL.Parameters.Add("@data_hora_operacao", SqlDbType.DateTime).Value = data_hora_operacao
            comandoSQL.Parameters.Add("@identificacao", SqlDbType.VarChar, 50).Value = identificacao

            comandoSQL.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            comandoSQL.ExecuteNonQuery()
            CadSis.conn.Close()
            comandoSQL = Nothing

            'SE chegar até aqui tudo foi bem sucedido e retorna uma string vazia
            Return ("")
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ("Erro")
        End Try
    End Function

    ''' <summary>
    ''' Returns the id for a login. No matching row yields Nothing, which converts to 0, and any
    ''' error also returns 0.
    ''' </summary>
    Public Function BuscaIdUser(ByVal usuario As String)
        Dim idusuario As Integer = 0
        Try
            Dim MySQL As New SqlCommand("", CadSis.conn)

            MySQL.CommandText = "Select id from tb_usuario where usuario = @usuario"
            MySQL.Parameters.Add("usuario", SqlDbType.VarChar).Value = usuario
            MySQL.Connection = CadSis.conn

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            idusuario = MySQL.ExecuteScalar()
            CadSis.conn.Close()
            Return idusuario
        Catch ex As Exception
            CadSis.conn.Close()
            Return (0)
        End Try
    End Function
End Class
