' Loads every row of tb_dados_agua in id order and runs each row's stored SQL text with the chosen
' year and month substituted in. It then binds the resulting list to a grid. The button handler
' checks the year box and the month combo first, then calls Resultado once per row. Resultado
' shares CadSis.conn, opening it when closed and closing it after each query.
Imports System.Data.SqlClient

Public Class FrmDadosAgua
    ''' <summary>
    ''' A zero return from ValidaTextBox.SoNumeros marks the keystroke handled, so the character
    ''' never reaches the year box.
    ''' </summary>
    Private Sub dataConveniadoTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles anoTextBox.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keyAscii = ValidaTextBox.SoNumeros(keyAscii)
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub certificadoButton_Click(sender As Object, e As EventArgs) Handles certificadoButton.Click
        Dim anoValor As Integer
        ' The key filter does not stop an empty box, so the parse still rejects a blank year.
        If Not Integer.TryParse(anoTextBox.Text.Trim, anoValor) Then
            MsgBox("Informe o Ano.", MsgBoxStyle.Exclamation)
            anoTextBox.Focus()
            Exit Sub
        End If
        If mesComboBox.SelectedIndex = -1 Then
            MsgBox("Informe o Mês.", MsgBoxStyle.Exclamation)
            mesComboBox.Focus()
            Exit Sub
        End If

        ' Fill opens the shared connection if it is closed and leaves it as it found it, so
        ' Resultado can still manage the connection state itself.
        Dim oAdapt As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM tb_dados_agua ORDER BY id", CadSis.conn)
        Dim dtsPesquisa As System.Data.DataSet = New DataSet()
        oAdapt.Fill(dtsPesquisa)
        Dim listaDados As New List(Of DadosAgua)

        For Each pesquisas As DataRow In dtsPesquisa.Tables(0).Rows
            Dim dados As New DadosAgua()
            dados.ano = anoValor
            ' The month is the combo position plus one, so index 0 gives 1 and index 11 gives 12.
            dados.mes = mesComboBox.SelectedIndex + 1
            dados.id = CInt(pesquisas("id").ToString)
            dados.tipo = pesquisas("tipo").ToString
            dados.descricao = pesquisas("descricao").ToString
            dados.consulta = pesquisas("consulta").ToString
            dados.medida = pesquisas("medida").ToString

            ' One extra database round trip per table row, executed while the list is being built.
            dados.resultado = Resultado(anoValor, mesComboBox.SelectedIndex + 1, dados.consulta)

            listaDados.Add(dados)
        Next

        GridConsulta.DataSource = listaDados
        GridView1.OptionsFind.ClearFindOnClose = True
        GridView1.OptionsView.ColumnAutoWidth = True

        ' Positions 0 to 7 pair with DadosAgua's property order: ano, mes, id, tipo, descricao,
        ' consulta, medida, resultado.
        GridView1.Columns.Item(0).Caption = "Ano"
        GridView1.Columns.Item(0).Width = 30
        GridView1.Columns.Item(0).Visible = True
        GridView1.Columns.Item(0).OptionsColumn.AllowEdit = False

        GridView1.Columns.Item(1).Caption = "Período"
        GridView1.Columns.Item(1).Width = 30
        GridView1.Columns.Item(1).Visible = True
        GridView1.Columns.Item(1).OptionsColumn.AllowEdit = False

        GridView1.Columns.Item(2).Caption = "Código"
        GridView1.Columns.Item(2).Width = 30
        GridView1.Columns.Item(2).Visible = True
        GridView1.Columns.Item(2).OptionsColumn.AllowEdit = False

        GridView1.Columns.Item(3).Caption = "Tipo"
        GridView1.Columns.Item(3).Width = 50
        GridView1.Columns.Item(3).Visible = True
        GridView1.Columns.Item(3).OptionsColumn.AllowEdit = False

        GridView1.Columns.Item(4).Caption = "Item"
        GridView1.Columns.Item(4).Width = 150
        GridView1.Columns.Item(4).Visible = True
        GridView1.Columns.Item(4).OptionsColumn.AllowEdit = False

        GridView1.Columns.Item(5).Caption = "Consulta"
        ' The raw query text stays bound but hidden from users.
        GridView1.Columns.Item(5).Visible = False

        GridView1.Columns.Item(6).Caption = "Medida"
        GridView1.Columns.Item(6).Width = 40
        GridView1.Columns.Item(6).Visible = True
        GridView1.Columns.Item(6).OptionsColumn.AllowEdit = False

        GridView1.Columns.Item(7).Caption = "Resultado"
        GridView1.Columns.Item(7).Width = 40
        GridView1.Columns.Item(7).Visible = True
        GridView1.Columns.Item(7).OptionsColumn.AllowEdit = False

    End Sub

    Public Function Resultado(ByVal ano As Integer, ByVal mes As Integer, ByVal consulta As String) As String
        Dim valor As String
        Dim sql As String

        Try
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()

            ' Only the uppercase, lowercase and capitalized spellings are replaced, so a mixed
            ' casing such as @aNo stays in the SQL. The values are spliced in as plain text, so
            ' with mes 7, "@Mes" becomes "7".
            sql = Replace(consulta, "@ANO", CStr(ano))
            sql = Replace(sql, "@ano", CStr(ano))
            sql = Replace(sql, "@Ano", CStr(ano))
            sql = Replace(sql, "@MES", CStr(mes))
            sql = Replace(sql, "@mes", CStr(mes))
            sql = Replace(sql, "@Mes", CStr(mes))

            Using Comando As SqlCommand = New SqlCommand(sql, CadSis.conn)
                ' The first column of the first row is taken. No rows yields Nothing, whose
                ' ToString throws and ends in the Catch.
                valor = Comando.ExecuteScalar.ToString
            End Using
            CadSis.conn.Close()

            Return valor

        Catch ex As Exception
            ' Any failure shows the literal text ERROR in that row's Resultado column.
            Return "ERROR"
        Finally
            ' This repeats the close for the error path. Close on an already closed connection
            ' does nothing.
            CadSis.conn.Close()
        End Try
    End Function

End Class
