Imports System
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports MySql.Data

''' <summary>
''' Links the instalments of a debt agreement to water billing months through GridItens on the
''' FrmAguaVincularParcelamento default instance. CarregaDados fills the grid, and Gravar saves the
''' ticked rows one by one through GravarDados.
''' </summary>
Public Class dbAguaVincularParcelamento

    ''' <summary>
    ''' Instalments numbered inicia_parc or higher are ticked and get consecutive billing months
    ''' starting at mes_fat/ano_fat. Earlier ones are unticked with month and year 0. Returns "" on
    ''' success and "Erro" on any exception.
    ''' </summary>
    Public Function CarregaDados(ByVal id_parcelamento As Integer, ByVal inicia_parc As Integer, ByVal mes_fat As Integer, ByVal ano_fat As Integer)
        Try
            Dim mes_digitado As Integer = 0
            Dim ano_digitado As Integer = 0
            Dim chkSelecao As DataGridViewCheckBoxCell
            Dim Col1, Col2, Col3, Col4, Col5, Col6 As DataGridViewCell

            Dim ds As New DataSet
            ' Joins the agreement to its financial entries on system, contributor, record, debt
            ' and subdebt. Ordering by parcela makes the months go up in instalment order.
            Dim sql0 As String = "SELECT dbo.tb_parcelamento.id, dbo.tb_cadastro_financeiro.ano, dbo.tb_cadastro_financeiro.mes, dbo.tb_cadastro_financeiro.parcela, dbo.tb_cadastro_financeiro.vencimento, " & _
                         "dbo.tb_cadastro_financeiro.nossonumero, dbo.tb_cadastro_financeiro.valor " & _
                         "FROM dbo.tb_parcelamento INNER JOIN dbo.tb_cadastro_financeiro ON dbo.tb_parcelamento.sistema = dbo.tb_cadastro_financeiro.sistema " & _
                         "AND dbo.tb_parcelamento.contribuinte = dbo.tb_cadastro_financeiro.contribuinte AND dbo.tb_parcelamento.cadastro = dbo.tb_cadastro_financeiro.seqsistema " & _
                         "AND dbo.tb_parcelamento.cddivida_parc = dbo.tb_cadastro_financeiro.cddivida AND dbo.tb_parcelamento.cdsubdivida_parc = dbo.tb_cadastro_financeiro.cdsubdivida " & _
                         "WHERE dbo.tb_parcelamento.id = @id order by parcela"

            Dim da As New SqlDataAdapter(sql0, conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id_parcelamento
            ' The timeout is 240 seconds instead of the default, which allows for a slow join.
            da.SelectCommand.CommandTimeout = 240
            da.Fill(ds)
            FrmAguaVincularParcelamento.GridItens.Rows.Clear()

            For Each DR As DataRow In ds.Tables(0).Rows

                Dim _Row As DataGridViewRow = New DataGridViewRow()

                chkSelecao = New DataGridViewCheckBoxCell
                ' DR("parcela") is compared through late binding.
                If DR("parcela") >= inicia_parc Then
                    chkSelecao.Value = True

                    mes_digitado = mes_fat
                    ano_digitado = ano_fat
                Else
                    chkSelecao.Value = False
                    mes_digitado = 0
                    ano_digitado = 0
                End If
                _Row.Cells.Add(chkSelecao)

                Col1 = New DataGridViewTextBoxCell
                Col1.Value = DR("parcela").ToString
                _Row.Cells.Add(Col1)

                Col2 = New DataGridViewTextBoxCell
                Col2.Value = DR("vencimento").ToString
                _Row.Cells.Add(Col2)

                Col3 = New DataGridViewTextBoxCell
                Col3.Value = DR("nossonumero").ToString
                _Row.Cells.Add(Col3)

                Col4 = New DataGridViewTextBoxCell
                ' Month and year are stored as integers, so the user can edit them before saving.
                ' Gravar reads the cells by the column names Selecao, parcela, vencimento,
                ' nossonumero, mes, ano and valor.
                Col4.Value = mes_digitado
                _Row.Cells.Add(Col4)

                Col5 = New DataGridViewTextBoxCell
                Col5.Value = ano_digitado
                _Row.Cells.Add(Col5)

                Col6 = New DataGridViewTextBoxCell
                Col6.Value = DR("valor").ToString
                _Row.Cells.Add(Col6)

                FrmAguaVincularParcelamento.GridItens.Rows.Add(_Row)

                _Row = Nothing

                ' The month moves forward only after a ticked row, wrapping December into January
                ' of the next year. Example: with inicia_parc 3 and month 11 of year N, instalment
                ' 3 gets 11/N, 4 gets 12/N and 5 gets 1/N+1.
                If DR("parcela") >= inicia_parc Then
                    If mes_fat = 12 Then
                        ano_fat = ano_fat + 1
                        mes_fat = 1
                    Else
                        mes_fat = mes_fat + 1
                    End If
                End If


            Next

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Saves every ticked grid row, taking the values currently in its cells, so any edits the user
    ''' made to month and year are saved. The result of GravarDados is not checked. A failing row
    ''' shows its own message, the loop goes on, and rows already inserted stay in the table. "Erro"
    ''' comes only from exceptions raised in this loop, such as cell conversions.
    ''' </summary>
    Public Function Gravar(ByVal id_parcelamento As Integer, ByVal cadastro As Double, ByVal total_parcela As Integer)

        Try

            For Each item As DataGridViewRow In FrmAguaVincularParcelamento.GridItens.Rows

                ' Unticked cells hold False or Nothing, and either one fails this test.
                If item.Cells("Selecao").Value = True Then

                    GravarDados(id_parcelamento, cadastro, item.Cells("ano").Value, item.Cells("mes").Value, item.Cells("nossonumero").Value, total_parcela, item.Cells("parcela").Value, item.Cells("vencimento").Value, item.Cells("valor").Value)

                End If

            Next

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Inserts one link row for an instalment and records WkCodUsuario as the user. Returns "" on
    ''' success. On error it shows the exception message and returns "Erro".
    ''' </summary>
    Public Function GravarDados(ByVal id_parcelamento As Integer, ByVal cadastro As Double, ByVal ano_vencimento As Integer, ByVal mes_vencimento As Integer, ByVal nossonumero As Double, ByVal total_parcela As Integer, ByVal parcela As Integer, ByVal vencimento_parcelamento As Date, ByVal valor As Decimal)

        Dim command As SqlCommand = New SqlCommand("", conn)
        Try
            command.CommandText = "INSERT INTO tb_agua_vinculo_parcelamento(id_parcelamento,cadastro,ano_vencimento,mes_vencimento,nossonumero,total_parcela,parcela,vencimento_parcelamento,valor,usuario) VALUES (@id_parcelamento,@cadastro,@ano_vencimento,@mes_vencimento,@nossonumero,@total_parcela,@parcela,@vencimento_parcelamento,@valor,@usuario)"
            command.Parameters.Add("@id_parcelamento", SqlDbType.Int).Value = id_parcelamento
            command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            command.Parameters.Add("@ano_vencimento", SqlDbType.Int).Value = ano_vencimento
            command.Parameters.Add("@mes_vencimento", SqlDbType.Int).Value = mes_vencimento
            command.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            command.Parameters.Add("@total_parcela", SqlDbType.Decimal).Value = total_parcela
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("@vencimento_parcelamento", SqlDbType.Date).Value = vencimento_parcelamento
            command.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            command.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then conn.Open()
            command.ExecuteNonQuery()
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        Finally
            command.Dispose()
            conn.Close()
        End Try
    End Function


End Class
