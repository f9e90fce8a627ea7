' Looks up a stored authentication record by its id and copies its columns into the FrmAutenticar
' text boxes, then enables Button6. Limpar puts those boxes back to their blank state and disables
' Button6 again. BuscaAutenticacao reads the row through a data adapter on the shared conn. It
' then calls BuscaNN with the row's seven key columns to fetch the matching nossonumero from
' tb_cadastro_financeiro. BuscaNN opens conn only if it is closed and closes it again afterwards.
Imports System.Data.SqlClient
Public Class dbAutenticar

    Public Sub Limpar()
        With FrmAutenticar
            .TxtAutenticacao.Text = ""
            .TxtData.Text = ""
            .TxtNossoNumero.Text = ""
            .TxtPagamento.Text = ""
            ' TxtValor is reset to a zero amount with a comma decimal separator rather than
            ' blanked like the other boxes.
            .TxtValor.Text = "0,00"
            .TxtValorPago.Text = ""
            .TxtVencimento.Text = ""
            .TxtTipo.Text = ""
            .TxtSistema.Text = ""
            .TxtSeqSistema.Text = ""
            .TxtAno.Text = ""
            .TxtMes.Text = ""
            .TxtParcela.Text = ""
            .TxtCdDivida.Text = ""
            .TxtCdSubDivida.Text = ""
            ' Button6 is enabled again only after BuscaAutenticacao has loaded a record.
            .Button6.Enabled = False
        End With
    End Sub

    Public Sub BuscaAutenticacao(ByVal autenticacao As Double)
        Dim vlPagamento As String = ""
        Try
            Dim ds As New DataSet
            Dim da2 = New SqlDataAdapter("Select * from tb_autenticacao where id = @autenticacao", conn)
            da2.SelectCommand.Parameters.Add("@autenticacao", SqlDbType.BigInt).Value = autenticacao
            da2.Fill(ds)
            Dim dr2 As DataRow
            ' When no row has the given id, Rows(0) throws and the exception goes to the caller.
            ' At that point no box has been changed and Button6 is left as it was.
            dr2 = ds.Tables(0).Rows(0)
            ' Each column is copied only when it is not NULL, so a NULL column leaves whatever the
            ' box already held. Calling Limpar first turns that into a blank.
            If Not IsDBNull(dr2("tipo")) Then
                FrmAutenticar.TxtTipo.Text = dr2("tipo").ToString
            End If
            If Not IsDBNull(dr2("sistema")) Then
                FrmAutenticar.TxtSistema.Text = dr2("sistema").ToString
            End If
            If Not IsDBNull(dr2("seqsistema")) Then
                FrmAutenticar.TxtSeqSistema.Text = dr2("seqsistema").ToString
            End If
            If Not IsDBNull(dr2("ano")) Then
                FrmAutenticar.TxtAno.Text = dr2("ano").ToString
            End If
            If Not IsDBNull(dr2("mes")) Then
                FrmAutenticar.TxtMes.Text = dr2("mes").ToString
            End If
            If Not IsDBNull(dr2("parcela")) Then
                FrmAutenticar.TxtParcela.Text = dr2("parcela").ToString
            End If
            If Not IsDBNull(dr2("cddivida")) Then
                FrmAutenticar.TxtCdDivida.Text = dr2("cddivida").ToString
            End If
            If Not IsDBNull(dr2("cdsubdivida")) Then
                FrmAutenticar.TxtCdSubDivida.Text = dr2("cdsubdivida").ToString
            End If
            If Not IsDBNull(dr2("data_hora")) Then
                FrmAutenticar.TxtData.Text = dr2("data_hora").ToString
            End If
            ' The seven key columns are passed as they are and converted to BuscaNN's Integer and
            ' Double parameters at the call. BuscaNN gives 0 when it finds nothing or fails.
            FrmAutenticar.TxtNossoNumero.Text = BuscaNN(dr2("sistema"), dr2("seqsistema"), dr2("ano"), dr2("mes"), dr2("parcela"), dr2("cddivida"), dr2("cdsubdivida"))
            If Not IsDBNull(dr2("vencimento")) Then
                FrmAutenticar.TxtVencimento.Text = dr2("vencimento").ToString
            End If
            If Not IsDBNull(dr2("pagamento")) Then
                FrmAutenticar.TxtPagamento.Text = dr2("pagamento").ToString
            End If
            If Not IsDBNull(dr2("valor")) Then
                FrmAutenticar.TxtValor.Text = dr2("valor").ToString
            End If
            If Not IsDBNull(dr2("valor_pago")) Then
                FrmAutenticar.TxtValorPago.Text = dr2("valor_pago").ToString
            End If
            FrmAutenticar.Button6.Enabled = True
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Function BuscaNN(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim command As SqlCommand
            command = New SqlCommand("", conn)
            command.CommandText = "Select nossonumero from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            command.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
            command.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = seqsistema
            command.Parameters.Add("ano", SqlDbType.Int).Value = ano
            command.Parameters.Add("mes", SqlDbType.Int).Value = mes
            command.Parameters.Add("parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("cddivida", SqlDbType.Int).Value = cddivida
            command.Parameters.Add("cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            command.Connection = conn
            command.CommandTimeout = 120
            ' The connection is opened only when it is closed. It is closed right after the read
            ' and also in the Catch, so the caller finds it closed on both paths.
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteScalar returns Nothing when no row matches, and assigning that to an Integer
            ' gives 0. A missing record and an error therefore both come back as 0.
            Dim vl As Integer = command.ExecuteScalar()
            conn.Close()
            Return vl
        Catch ex As Exception
            conn.Close()
            Return 0
        End Try

    End Function

End Class
