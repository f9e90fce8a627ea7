' Loads collection types from tb_tipo_arrecadacao through the shared connection conn and feeds the
' import form's collection combo. Each of the three lookups opens conn only if it is closed, runs
' a scalar query for one row id, and closes conn in Finally, so conn is closed after every call.
' The combo's ValueMember is that same id, which ties the combo to the lookups. Limpar resets the
' combo and the file-path text box.
Partial Public Class dbImportaBaixas

    Protected objBaixa As New dbBaixa
    Protected objBaixaDam As New dbBaixaDam
    Protected objBaixaNotificacao As New dbBaixaNotificacao
    Protected objGeral As New dbGeral

    Protected wdebito As String = ""

    Public Function BuscaIdBanco(ByVal id As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select banco from tb_tipo_arrecadacao where id = " & id

        cmd.Connection = conn

        ' A missing row leaves ExecuteScalar returning Nothing, so the result stays 0.
        Dim resultado As Integer
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            resultado = cmd.ExecuteScalar
        Finally
            conn.Close()
        End Try

        Return resultado

    End Function

    Public Function BuscaConvenio(ByVal id As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim resultado As String = ""
        cmd.CommandText = "Select convenio_cedente from tb_tipo_arrecadacao where id = " & id

        cmd.Connection = conn

        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim valor As Object = cmd.ExecuteScalar
            ' A NULL column keeps the "" default, but a missing row assigns Nothing.
            If Not IsDBNull(valor) Then resultado = valor
        Finally
            conn.Close()
        End Try

        Return resultado

    End Function

    Public Function BuscaTipoBaixa(ByVal id As Integer)

        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim resultado As String = ""
        cmd.CommandText = "Select tipo from tb_tipo_arrecadacao where id = " & id

        cmd.Connection = conn

        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim valor As Object = cmd.ExecuteScalar
            If Not IsDBNull(valor) Then resultado = valor
        Finally
            conn.Close()
        End Try

        Return resultado

    End Function


    Public Sub AlimentaTipoArrecadacao()

        Try

            ' Rows with inativo = 'S' are dropped, and a NULL inativo counts as active. Any NULL
            ' part of the '+' chain makes the whole display text NULL.
            Dim vsql As String = "select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo + ' - ' + tb_tipo_arrecadacao.convenio_cedente as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where (tb_tipo_arrecadacao.inativo <> 'S' or tb_tipo_arrecadacao.inativo is null) order by tb_cadbanc.descricao"
            Dim da As New SqlClient.SqlDataAdapter(vsql, conn)
            Dim dt As New DataSet

            ' Fill opens and closes conn itself when conn starts out closed.
            da.Fill(dt)

            FrmImportaBaixas.CmbArrecadacao.DataSource = dt.Tables(0).DefaultView
            FrmImportaBaixas.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmImportaBaixas.CmbArrecadacao.ValueMember = "id"

        Catch ex As Exception
            ' On error the message is shown and the combo keeps its previous binding.
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub Limpar()

        FrmImportaBaixas.CmbArrecadacao.SelectedValue = -1
        FrmImportaBaixas.TxtArquivo.Text = ""

    End Sub

End Class
