Imports System.Data.SqlClient

''' <summary>
''' Fills and resets the filter controls of the installment-plan report form through its default
''' instance, and checks whether a taxpayer code exists.
''' </summary>
Public Class dbRelParcelamentos

    Public Sub Limpar()
        FrmRelParcelamentos.CmbSistema.SelectedValue = -1
        FrmRelParcelamentos.TxtCadastro.Text = ""
        FrmRelParcelamentos.TxtDataIni.Text = ""
        FrmRelParcelamentos.TxtDataFin.Text = ""
        FrmRelParcelamentos.TxtContribuinte.Text = ""
        FrmRelParcelamentos.CmbContribuinte.SelectedValue = -1
        ' Unlike the other filters, the reference field is not blanked but set to today's date as
        ' text in the current culture.
        FrmRelParcelamentos.TxtReferencia.Text = Now.Date
        FrmRelParcelamentos.TxtParcela.Text = ""
        FrmRelParcelamentos.CmbLei.SelectedValue = -1
    End Sub


    ''' <summary>
    ''' Lists only taxpayers without dt_exclusao, ordered by name, with codigo as the value. Errors
    ''' leave the combo unchanged, with no message.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRelParcelamentos.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmRelParcelamentos.CmbContribuinte.DisplayMember = "nome"
            FrmRelParcelamentos.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Returns an empty string when a taxpayer with this code exists and Erro when the count is 0.
    ''' Unlike the combo, it also counts taxpayers with dt_exclusao set, and it has no Try, so
    ''' database errors reach the caller.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)

        Dim sql As New SqlCommand("", conn)

        sql.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        sql.Parameters.AddWithValue("@codigo", codigo)
        sql.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()

        Dim rt = CInt(sql.ExecuteScalar())

        conn.Close()

        If rt = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function
    Public Sub AlimentaLei()
        Try
            ' Each lei is both shown and returned as the selected value, and DISTINCT keeps one
            ' entry per law across parameter rows.
            Dim da As New SqlDataAdapter("SELECT distinct lei  FROM tb_parcelamento_parametros", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRelParcelamentos.CmbLei.DataSource = ds.Tables(0).DefaultView
            FrmRelParcelamentos.CmbLei.DisplayMember = "lei"
            FrmRelParcelamentos.CmbLei.ValueMember = "lei"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Public Sub AlimentaSistema()
        Try
            ' The display column is codigo, a hyphen and descricao. CAST to varchar(max) keeps the
            ' whole descricao.
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmRelParcelamentos.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmRelParcelamentos.CmbSistema.DisplayMember = "coluna12"
            FrmRelParcelamentos.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

End Class
