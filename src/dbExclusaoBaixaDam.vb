Imports System.Data.SqlClient

''' <summary>
''' Exclusion of a DAM's settlement (FrmExclusaoBaixaDam): its payments in tb_dam_baixa are listed
''' by DAM or taxpayer; excluding one returns each debt of the DAM to unpaid, logged in
''' tb_extorno_baixa as the debts' own exclusion does (dbExclusao_Baixa), and marks the payment
''' excluded.
''' </summary>
Public Class dbExclusaoBaixaDam

    Public Sub Limpar()
        FrmExclusaoBaixaDam.TxtDam.Text = ""
        FrmExclusaoBaixaDam.CmbContribuinte.SelectedValue = -1
        FrmExclusaoBaixaDam.TxtDataExclusao.Value = Now
        FrmExclusaoBaixaDam.GridItens.Rows.Clear()
    End Sub

    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExclusaoBaixaDam.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmExclusaoBaixaDam.CmbContribuinte.DisplayMember = "nome"
            FrmExclusaoBaixaDam.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists the DAM payments not excluded, of the DAM number and/or the taxpayer given, in the
    ''' grid's columns: payment id, DAM, payment date, credit date, amount.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal dam As String, ByVal contribuinte As Object)
        Try
            Dim sql As String = "select b.id, b.id_dam, b.data_pagamento, b.data_credito, b.valor_pago from tb_dam_baixa b inner join tb_dam d on b.id_dam = d.id where b.data_exclusao is null"
            Dim da As New SqlDataAdapter("", conn)
            If dam <> "" Then
                sql &= " and b.id_dam = @dam"
                da.SelectCommand.Parameters.Add("@dam", SqlDbType.BigInt).Value = dam
            End If
            If Not IsNothing(contribuinte) AndAlso Not IsDBNull(contribuinte) AndAlso CStr(contribuinte) <> "" AndAlso CStr(contribuinte) <> "-1" Then
                sql &= " and d.contribuinte = @contribuinte"
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            da.SelectCommand.CommandText = sql & " order by b.data_pagamento, b.id"
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExclusaoBaixaDam.GridItens.Rows.Clear()
            For Each r As DataRow In ds.Tables(0).Rows
                FrmExclusaoBaixaDam.GridItens.Rows.Add(r("id").ToString, r("id_dam").ToString, Format(r("data_pagamento"), "dd/MM/yyyy"),
                                                       Format(r("data_credito"), "dd/MM/yyyy"), FormatNumber(r("valor_pago"), 2))
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Excludes the DAM payment id of the DAM dam on data_exclusao: "" when done, "Erro" when a
    ''' debt could not be returned to unpaid.
    ''' </summary>
    Public Function GravarExtornoBaixa(ByVal id As Integer, ByVal dam As Integer, ByVal data_exclusao As Date) As String
        Try
            Dim objExclusao As New dbExclusao_Baixa
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("select * from tb_dam_detalhes where id = @dam", conn)
            da.SelectCommand.Parameters.Add("@dam", SqlDbType.BigInt).Value = dam
            da.Fill(ds)
            For Each r As DataRow In ds.Tables(0).Rows
                If objExclusao.GravarExtornoBaixa(r("contribuinte"), r("sistema"), r("seqsistema"), r("ano"), r("mes"), r("parcela"), r("cddivida"), r("cdsubdivida"), data_exclusao) <> "" Then Return "Erro"
            Next
            Dim cmd As New SqlCommand("update tb_dam_baixa set data_exclusao = @data_exclusao, log_data_exclusao = @log, usuario_exclusao = @usuario where id = @id", conn)
            cmd.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            cmd.Parameters.Add("@log", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function

End Class
