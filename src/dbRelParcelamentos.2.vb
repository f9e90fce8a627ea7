' Fills the parcelamentos report form's combo boxes from the database and resets its filters, all
' through the shared CadSis.conn connection. The Alimenta methods bind each combo to a DataSet
' view and name the display and value columns. BuscaContribuinte checks that a contributor code
' exists, and Limpar clears the form back to defaults.
Imports System.Data.SqlClient

Public Class dbRelParcelamentos

    Public Sub Limpar()
        ' A SelectedValue of -1 leaves the combos with no selection, and the reference date is
        ' reset to today.
        FrmRelParcelamentos.CmbSistema.SelectedValue = -1
        FrmRelParcelamentos.TxtCadastro.Text = ""
        FrmRelParcelamentos.TxtDataIni.Text = ""
        FrmRelParcelamentos.TxtDataFin.Text = ""
        FrmRelParcelamentos.TxtContribuinte.Text = ""
        FrmRelParcelamentos.CmbContribuinte.SelectedValue = -1
        FrmRelParcelamentos.TxtReferencia.Text = Now.Date
        FrmRelParcelamentos.TxtParcela.Text = ""
        FrmRelParcelamentos.CmbLei.SelectedValue = -1
    End Sub

    Public Sub AlimentaContribuinte()
        Try
            ' Only contributors without an exclusion date are offered, ordered by name; any
            ' exception leaves the combo as it was, with no message.
            Dim dadaptamun As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", CadSis.conn)
            Dim dsetmun As New DataSet

            dadaptamun.Fill(dsetmun)

            FrmRelParcelamentos.CmbContribuinte.DataSource = dsetmun.Tables(0).DefaultView
            FrmRelParcelamentos.CmbContribuinte.DisplayMember = "nome"
            FrmRelParcelamentos.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no row has the code and an empty string otherwise; the count ignores
    ''' dt_exclusao, so excluded contributors still pass.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim WMySQL As New SqlCommand("", CadSis.conn)
        WMySQL.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        WMySQL.Parameters.Add("@codigo", SqlDbType.Float).Value = codigo
        WMySQL.Connection = CadSis.conn

        ' The shared connection is opened only if closed, but is always closed after the query,
        ' even if the caller had opened it.
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If

        Dim Identificador As Integer = 0
        Identificador = WMySQL.ExecuteScalar()
        CadSis.conn.Close()

        If Identificador = 0 Then
            Return "Erro"
        End If

        Return ""
    End Function

    Public Sub AlimentaLei()
        Try
            Dim dadaptlei As New SqlDataAdapter("SELECT distinct lei  FROM tb_parcelamento_parametros", CadSis.conn)
            Dim dsetlei As New DataSet

            dadaptlei.Fill(dsetlei)

            ' The law text is both shown and returned as the value, and DISTINCT keeps each law
            ' once.
            FrmRelParcelamentos.CmbLei.DataSource = dsetlei.Tables(0).DefaultView
            FrmRelParcelamentos.CmbLei.DisplayMember = "lei"
            FrmRelParcelamentos.CmbLei.ValueMember = "lei"
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description in the combo.
            Dim dadaptlei As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", CadSis.conn)
            Dim dsetlei As New DataSet

            dadaptlei.Fill(dsetlei)

            ' The combo shows the combined "code - description" text but returns the bare code.
            FrmRelParcelamentos.CmbSistema.DataSource = dsetlei.Tables(0).DefaultView
            FrmRelParcelamentos.CmbSistema.DisplayMember = "coluna12"
            FrmRelParcelamentos.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
End Class
