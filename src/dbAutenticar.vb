Imports System.Data.SqlClient
''' <summary>
''' Loads one row of tb_autenticacao into FrmAutenticar's text boxes and fills in its nossonumero
''' from tb_cadastro_financeiro; Limpar resets the same boxes.
''' </summary>
Public Class dbAutenticar
    ''' <summary>
    ''' Resets every box that BuscaAutenticacao can fill. That method skips null columns, so calling
    ''' this first stops values from an earlier lookup from staying on screen.
    ''' </summary>
    Public Sub Limpar()
        With FrmAutenticar
            .TxtAutenticacao.Text = ""
            .TxtData.Text = ""

            .TxtNossoNumero.Text = ""
            .TxtPagamento.Text = ""
            ' The value box is reset to a zero amount with a comma decimal, not to blank like the
            ' other boxes.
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

            ' Button6 stays disabled until a lookup completes, because BuscaAutenticacao is the
            ' only place that enables it again.
            .Button6.Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' Fills the form from the tb_autenticacao row whose id equals autenticacao. The Double
    ''' argument is sent as a BigInt parameter.
    ''' </summary>
    Public Sub BuscaAutenticacao(ByVal autenticacao As Double)
        Dim strsql As String = ""
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_autenticacao where id = @autenticacao", CadSis.conn)
            da.SelectCommand.Parameters.Add("@autenticacao", SqlDbType.BigInt).Value = autenticacao
            da.Fill(ds)
            Dim dr As DataRow
            ' When no row matches, Rows(0) throws and the Catch passes the exception on to the
            ' caller. The form is then left as it was, and Button6 is not enabled.
            dr = ds.Tables(0).Rows(0)

            ' Each column is copied only when it is not null, so a null column leaves that box's
            ' previous text in place.
            If Not IsDBNull(dr("tipo")) Then
                FrmAutenticar.TxtTipo.Text = dr("tipo").ToString
            End If
            If Not IsDBNull(dr("sistema")) Then
                FrmAutenticar.TxtSistema.Text = dr("sistema").ToString
            End If
            If Not IsDBNull(dr("seqsistema")) Then
                FrmAutenticar.TxtSeqSistema.Text = dr("seqsistema").ToString
            End If
            If Not IsDBNull(dr("ano")) Then
                FrmAutenticar.TxtAno.Text = dr("ano").ToString
            End If
            If Not IsDBNull(dr("mes")) Then
                FrmAutenticar.TxtMes.Text = dr("mes").ToString
            End If
            If Not IsDBNull(dr("parcela")) Then
                FrmAutenticar.TxtParcela.Text = dr("parcela").ToString
            End If
            If Not IsDBNull(dr("cddivida")) Then
                FrmAutenticar.TxtCdDivida.Text = dr("cddivida").ToString
            End If
            If Not IsDBNull(dr("cdsubdivida")) Then
                FrmAutenticar.TxtCdSubDivida.Text = dr("cdsubdivida").ToString
            End If
            If Not IsDBNull(dr("data_hora")) Then
                FrmAutenticar.TxtData.Text = dr("data_hora").ToString
            End If

            ' The seven key columns pick out the financial entry. A result of 0 from BuscaNN means
            ' that no number was found or that its query failed.
            FrmAutenticar.TxtNossoNumero.Text = BuscaNN(dr("sistema"), dr("seqsistema"), dr("ano"), dr("mes"), dr("parcela"), dr("cddivida"), dr("cdsubdivida"))

            If Not IsDBNull(dr("vencimento")) Then
                FrmAutenticar.TxtVencimento.Text = dr("vencimento").ToString
            End If
            If Not IsDBNull(dr("pagamento")) Then
                FrmAutenticar.TxtPagamento.Text = dr("pagamento").ToString
            End If
            If Not IsDBNull(dr("valor")) Then
                FrmAutenticar.TxtValor.Text = dr("valor").ToString
            End If
            If Not IsDBNull(dr("valor_pago")) Then
                FrmAutenticar.TxtValorPago.Text = dr("valor_pago").ToString
            End If
            ' This line is reached only after every field has been set, so Button6 is enabled only
            ' for a record that loaded in full.
            FrmAutenticar.Button6.Enabled = True

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Looks up nossonumero for the entry that matches all seven key columns. It opens conn if it
    ''' is closed and closes it after the query.
    ''' </summary>
    Public Function BuscaNN(ByVal sistema As Integer,
                            ByVal seqsistema As Double,
                            ByVal ano As Integer,
                            ByVal mes As Integer,
                            ByVal parcela As Integer,
                            ByVal cddivida As Integer,
                            ByVal cdsubdivida As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim nn As Integer = 0

            cmd.CommandText = "Select nossonumero from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd.Parameters.Add("sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Connection = conn
            cmd.CommandTimeout = 120
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteScalar returns the first column of the first row. With no matching row it
            ' returns Nothing, which converts to 0. A null nossonumero fails the conversion and
            ' goes to the Catch.
            nn = cmd.ExecuteScalar()
            conn.Close()
            Return nn
        Catch ex As Exception
            ' Any failure, including an open error or a query running past 120 seconds, returns 0
            ' instead of raising an exception.
            conn.Close()
            Return 0
        End Try
    End Function
End Class
