' Loads the installments of one parcelamento from tb_cadastro_financeiro into
' FrmAguaVincularParcelamento.GridItens. It checks the installments from a starting number onward
' and gives each checked one a consecutive billing month and year. Gravar then walks the grid and,
' for each checked row, calls GravarDados, which inserts one row into tb_agua_vinculo_parcelamento
' stamped with WkCodUsuario. The grid must be filled by CarregaDados before Gravar has anything to
' save. CarregaDados and Gravar signal success with "" and failure with "Erro".
#Region "Imports do Namespace"

Imports MySql.Data.MySqlClient

#End Region

Public Class dbAguaVincularParcelamento

#Region "Variaveis da Classe"

#End Region

    ''' <summary>
    ''' The join matches the parcelamento to its financial entries by sistema, contribuinte,
    ''' cadastro against seqsistema, and the debt and sub-debt codes, and the rows come back ordered
    ''' by parcela, which the month counting below relies on.
    ''' </summary>
    Public Function CarregaDados(ByVal id_parcelamento As Integer, ByVal inicia_parc As Integer, ByVal mes_fat As Integer, ByVal ano_fat As Integer)
        Try
            Dim inserir As Integer = 0
            Dim ano_ref As Integer = 0

            Dim dsItens As New DataSet
            Dim drItens As SqlClient.SqlDataAdapter
            Dim WkUsu As String

            WkUsu = "SELECT dbo.tb_parcelamento.id, dbo.tb_cadastro_financeiro.ano, dbo.tb_cadastro_financeiro.mes, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.vencimento, dbo.tb_cadastro_financeiro.nossonumero, dbo.tb_cadastro_financeiro.valor "
            WkUsu &= "FROM dbo.tb_parcelamento INNER JOIN "
            WkUsu &= "dbo.tb_cadastro_financeiro ON dbo.tb_parcelamento.sistema = dbo.tb_cadastro_financeiro.sistema AND dbo.tb_parcelamento.contribuinte = dbo.tb_cadastro_financeiro.contribuinte AND dbo.tb_parcelamento.cadastro = dbo.tb_cadastro_financeiro.seqsistema AND dbo.tb_parcelamento.cddivida_parc = dbo.tb_cadastro_financeiro.cddivida AND dbo.tb_parcelamento.cdsubdivida_parc = dbo.tb_cadastro_financeiro.cdsubdivida "
            WkUsu &= "WHERE dbo.tb_parcelamento.id = @id order by parcela"

            drItens = New SqlClient.SqlDataAdapter(WkUsu, conn)
            drItens.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id_parcelamento
            ' The timeout is 240 seconds, so a slow join can run for up to four minutes before the
            ' Fill fails.
            drItens.SelectCommand.CommandTimeout = 240
            drItens.Fill(dsItens)

            FrmAguaVincularParcelamento.GridItens.Rows.Clear()

            For Each l As DataRow In dsItens.Tables(0).Rows
                Dim row As New DataGridViewRow()
                Dim cell0 As DataGridViewCheckBoxCell
                Dim cell1 As DataGridViewCell
                Dim cell2 As DataGridViewCell
                Dim cell3 As DataGridViewCell
                Dim cell4 As DataGridViewCell
                Dim cell5 As DataGridViewCell
                Dim cell6 As DataGridViewCell

                cell0 = New DataGridViewCheckBoxCell()
                ' For example, with installments 1 to 5, inicia_parc 3 and mes_fat 11,
                ' installments 1 and 2 stay unchecked with month and year 0, 3 gets 11, 4 gets 12
                ' and 5 gets month 1 of ano_fat plus one.
                If l.Item("parcela") >= inicia_parc Then
                    cell0.Value = True
                    inserir = mes_fat
                    ano_ref = ano_fat
                Else
                    cell0.Value = False
                    inserir = 0
                    ano_ref = 0
                End If
                row.Cells.Add(cell0)

                cell1 = New DataGridViewTextBoxCell()
                cell1.Value = l.Item("parcela").ToString
                row.Cells.Add(cell1)

                cell2 = New DataGridViewTextBoxCell()
                cell2.Value = l.Item("vencimento").ToString
                row.Cells.Add(cell2)

                cell3 = New DataGridViewTextBoxCell()
                cell3.Value = l.Item("nossonumero").ToString
                row.Cells.Add(cell3)

                cell4 = New DataGridViewTextBoxCell()
                ' Cells 4 and 5 hold the billing month and year, and 0 in both marks an
                ' installment before the starting one.
                cell4.Value = inserir
                row.Cells.Add(cell4)

                cell5 = New DataGridViewTextBoxCell()
                cell5.Value = ano_ref
                row.Cells.Add(cell5)

                cell6 = New DataGridViewTextBoxCell()
                cell6.Value = l.Item("valor").ToString
                row.Cells.Add(cell6)

                FrmAguaVincularParcelamento.GridItens.Rows.Add(row)
                row = Nothing

                ' The month moves on only after a checked row, wrapping from 12 to 1 and raising
                ' the year, so the checked installments get consecutive months.
                If l.Item("parcela") >= inicia_parc Then
                    If mes_fat = 12 Then
                        ano_fat += 1
                        mes_fat = 1
                    Else
                        mes_fat += 1
                    End If
                End If
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' The cells are read by the column names Selecao, ano, mes, nossonumero, parcela, vencimento
    ''' and valor, so the grid's columns must carry these names in the same positions CarregaDados
    ''' fills.
    ''' </summary>
    Public Function Gravar(ByVal id_parcelamento As Integer, ByVal cadastro As Double, ByVal total_parcela As Integer)
        Try

            For Each dtgr As DataGridViewRow In FrmAguaVincularParcelamento.GridItens.Rows
                ' Only rows whose checkbox is ticked are saved, and unticking a row in the grid
                ' leaves it out of the insert.
                If dtgr.Cells("Selecao").Value = True Then
                    GravarDados(id_parcelamento, cadastro, dtgr.Cells("ano").Value, dtgr.Cells("mes").Value, dtgr.Cells("nossonumero").Value, total_parcela, dtgr.Cells("parcela").Value, dtgr.Cells("vencimento").Value, dtgr.Cells("valor").Value)
                End If
            Next

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Inserts one link row per installment; cadastro and nossonumero arrive as Double but are sent
    ''' as BigInt, and total_parcela is sent as Decimal.
    ''' </summary>
    Public Function GravarDados(ByVal id_parcelamento As Integer, ByVal cadastro As Double, ByVal ano_vencimento As Integer, ByVal mes_vencimento As Integer, ByVal nossonumero As Double, ByVal total_parcela As Integer, ByVal parcela As Integer, ByVal vencimento_parcelamento As Date, ByVal valor As Decimal)

        Dim cmd As New SqlClient.SqlCommand("", conn)

        Try


            cmd.CommandText = "INSERT INTO tb_agua_vinculo_parcelamento(id_parcelamento,cadastro,ano_vencimento,mes_vencimento,nossonumero,total_parcela,parcela,vencimento_parcelamento,valor,usuario) VALUES (@id_parcelamento,@cadastro,@ano_vencimento,@mes_vencimento,@nossonumero,@total_parcela,@parcela,@vencimento_parcelamento,@valor,@usuario)"

            cmd.Parameters.Add("@id_parcelamento", SqlDbType.Int).Value = id_parcelamento
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@ano_vencimento", SqlDbType.Int).Value = ano_vencimento
            cmd.Parameters.Add("@mes_vencimento", SqlDbType.Int).Value = mes_vencimento
            cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            cmd.Parameters.Add("@total_parcela", SqlDbType.Decimal).Value = total_parcela
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@vencimento_parcelamento", SqlDbType.Date).Value = vencimento_parcelamento
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            ' The row is stamped with WkCodUsuario, the user code held outside this class.
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then conn.Open()

            cmd.ExecuteNonQuery()

            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        Finally
            conn.Close()
            cmd.Dispose()
        End Try
    End Function

End Class
