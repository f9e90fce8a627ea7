' Maintains the tb_debitoautomatico_header records and shows them on FrmConfiguracao_DebitoAuto,
' working through the shared connection conn. The four Move methods pick a codigo_convenio by
' ordering the table, then hand it to Carregar, which clears the form with limpar and fills it
' from that single row. Gravar inserts or updates a row depending on whether its key already
' exists, and DeletaRegistro removes one. AlimentaBanco binds the bank combo box; it should run
' before Carregar so the bank code Carregar assigns as SelectedValue can match an item.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Public Class dbConfiguracao_DebitoAuto

    Public Sub MovePrimeiro()

        Try
            Dim vSql As New SqlCommand("", conn)

            ' The count guards Carregar: on an empty table ExecuteScalar would return Nothing and
            ' Carregar would find no row.
            vSql.CommandText = "Select count(*) from tb_debitoautomatico_header"
            vSql.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim cont As Integer = CInt(vSql.ExecuteScalar)
            conn.Close()

            If cont > 0 Then
                ' ExecuteScalar keeps only the first column of the first row, so the ascending
                ' order yields the smallest code.
                vSql.CommandText = "Select codigo_convenio from tb_debitoautomatico_header order by codigo_convenio"
                vSql.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CStr(vSql.ExecuteScalar))
                conn.Close()
            End If
        Catch ex As Exception
            ' Errors from either query or from Carregar end up here and are shown to the user
            ' instead of being raised to the caller.
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveAnterior(codigo_convenio As String)

        Try

            Dim vSql As New SqlCommand("", conn)

            vSql.CommandText = "Select count(*) from tb_debitoautomatico_header where codigo_convenio < @codigo_convenio"
            ' The parameter stays on the command and is reused by the second query below. A
            ' Nothing code is sent as an empty string.
            vSql.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = If(codigo_convenio, "")
            vSql.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim cont As Integer = CInt(vSql.ExecuteScalar)
            conn.Close()

            If cont > 0 Then
                ' Descending order makes the first row the largest code below the current one.
                ' Example: with codes 001, 005 and 010 and current 005, this loads 001.
                vSql.CommandText = "Select codigo_convenio from tb_debitoautomatico_header where codigo_convenio < @codigo_convenio order by codigo_convenio desc"
                vSql.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CStr(vSql.ExecuteScalar))
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveProximo(codigo_convenio As String)

        Try

            Dim vSql As New SqlCommand("", conn)

            vSql.CommandText = "Select count(*) from tb_debitoautomatico_header where codigo_convenio > @codigo_convenio"
            vSql.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = If(codigo_convenio, "")
            vSql.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim cont As Integer = CInt(vSql.ExecuteScalar)
            conn.Close()

            If cont > 0 Then
                ' Ascending order makes the first row the smallest code above the current one.
                ' With codes 001, 005 and 010 and current 005, this loads 010.
                vSql.CommandText = "Select codigo_convenio from tb_debitoautomatico_header where codigo_convenio > @codigo_convenio order by codigo_convenio"
                vSql.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CStr(vSql.ExecuteScalar))
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveUltimo()

        Try

            Dim vSql As New SqlCommand("", conn)

            vSql.CommandText = "Select count(*) from tb_debitoautomatico_header"
            vSql.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim cont As Integer = CInt(vSql.ExecuteScalar)
            conn.Close()

            If cont > 0 Then
                ' Descending order puts the largest code first, which ExecuteScalar returns.
                vSql.CommandText = "Select codigo_convenio from tb_debitoautomatico_header Order By codigo_convenio desc"
                vSql.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CStr(vSql.ExecuteScalar))
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows holding this code as an Integer inside an Object, because no
    ''' return type is declared. 0 means the key is free. Database errors are not caught here.
    ''' </summary>
    Public Function VerificaChave(codigo_convenio As String)
        Dim vsql As New SqlCommand("", conn)

        vsql.CommandText = "Select count(*) from tb_debitoautomatico_header WHERE codigo_convenio = @codigo_convenio"
        vsql.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = If(codigo_convenio, "")
        vsql.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim codigo As Integer = CInt(vsql.ExecuteScalar)
        conn.Close()

        Return codigo
    End Function

    Public Sub DeletaRegistro(codigo_convenio As String)
        Dim vSql As New SqlCommand("", conn)

        ' Rows without this exact code are untouched, and nothing signals when no row matched.
        vSql.CommandText = "delete from tb_debitoautomatico_header WHERE codigo_convenio = @codigo_convenio"
        vSql.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = If(codigo_convenio, "")
        vSql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        vSql.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts when the code is absent and updates the other five columns when it exists.
    ''' Exceptions reach the caller, but the connection is closed first.
    ''' </summary>
    Public Sub Gravar(codigo_convenio As String, nome_empresa As String, codigo_banco As String, nome_banco As String, sequencial As String, versao_layout As String)
        Dim vSql As New SqlCommand("", conn)

        vSql.CommandText = "Select count(*) from tb_debitoautomatico_header WHERE codigo_convenio = @codigo_convenio"
        vSql.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = If(codigo_convenio, "")
        vSql.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim codigo As Integer = CInt(vSql.ExecuteScalar)
        conn.Close()
        ' Clearing is needed because the insert or update adds @codigo_convenio again, and a
        ' duplicate parameter name would fail.
        vSql.Parameters.Clear()

        If codigo = 0 Then
            vSql.CommandText = "INSERT INTO tb_debitoautomatico_header(codigo_convenio,nome_empresa,codigo_banco,nome_banco,sequencial,versao_layout) VALUES (@codigo_convenio,@nome_empresa,@codigo_banco,@nome_banco,@sequencial,@versao_layout)"
            vSql.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = CStr(codigo_convenio)
        Else
            vSql.CommandText = "UPDATE tb_debitoautomatico_header SET nome_empresa = @nome_empresa,codigo_banco = @codigo_banco,nome_banco=@nome_banco,sequencial=@sequencial,versao_layout=@versao_layout WHERE codigo_convenio = @codigo_convenio"
            vSql.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = If(codigo_convenio, "")
        End If
        vSql.Parameters.Add("@nome_empresa", SqlDbType.VarChar, 20).Value = CStr(nome_empresa)
        vSql.Parameters.Add("@codigo_banco", SqlDbType.VarChar, 3).Value = CStr(codigo_banco)
        vSql.Parameters.Add("@nome_banco", SqlDbType.VarChar, 20).Value = CStr(nome_banco)
        ' Nothing compares equal to an empty string in Visual Basic, so a missing or empty
        ' sequencial is stored as NULL. Other text is converted to an integer when the command
        ' runs, so non-numeric text fails at ExecuteNonQuery.
        If sequencial <> "" Then
            vSql.Parameters.Add("@sequencial", SqlDbType.Int).Value = CStr(sequencial)
        Else
            vSql.Parameters.Add("@sequencial", SqlDbType.Int).Value = DBNull.Value
        End If

        vSql.Parameters.Add("@versao_layout", SqlDbType.VarChar, 2).Value = CStr(versao_layout)
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            vSql.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub

    Public Sub Carregar(codigo_convenio As String)
        Dim vData3 As New DataSet
        ' The form is cleared first, so if no row is found the fields stay empty when Rows(0)
        ' throws.
        limpar()

        Dim vAdapt As New SqlDataAdapter("Select * from tb_debitoautomatico_header where codigo_convenio = @codigo_convenio", conn)
        vAdapt.SelectCommand.Parameters.Add("@codigo_convenio", SqlDbType.VarChar, 20).Value = CStr(codigo_convenio)
        ' Fill opens and closes the connection itself when it is closed, so there is no explicit
        ' Open here.
        vAdapt.Fill(vData3)

        With vData3.Tables(0).Rows(0)
            FrmConfiguracao_DebitoAuto.TxtCodigo_Convenio.Text = .Item("codigo_convenio").ToString
            FrmConfiguracao_DebitoAuto.TxtNome_Empresa.Text = .Item("nome_empresa").ToString
            FrmConfiguracao_DebitoAuto.TxtCodigo_Banco.Text = .Item("codigo_banco").ToString
            ' The combo is selected by bank code, matching ValueMember "banco" set in
            ' AlimentaBanco, not by the stored nome_banco.
            FrmConfiguracao_DebitoAuto.CmbNome_Banco.SelectedValue = .Item("codigo_banco").ToString
            FrmConfiguracao_DebitoAuto.TxtSequencial.Text = .Item("sequencial").ToString
            FrmConfiguracao_DebitoAuto.TxtVersao_Layout.Text = .Item("versao_layout").ToString
        End With

    End Sub

    Public Sub limpar()
        FrmConfiguracao_DebitoAuto.TxtCodigo_Convenio.Text = ""
        FrmConfiguracao_DebitoAuto.TxtNome_Empresa.Text = ""
        FrmConfiguracao_DebitoAuto.TxtCodigo_Banco.Text = ""
        ' Setting -1 is meant to leave the bank combo box with no selection.
        FrmConfiguracao_DebitoAuto.CmbNome_Banco.SelectedValue = -1
        FrmConfiguracao_DebitoAuto.TxtSequencial.Text = ""
        FrmConfiguracao_DebitoAuto.TxtVersao_Layout.Text = ""
    End Sub

    ''' <summary>
    ''' parametro empty lists every row. Otherwise parametro1 is converted implicitly to Boolean:
    ''' True does an exact code lookup and False a substring search on nome_banco.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)

        Try
            Dim vData As New DataSet
            Dim vSql As String

            If parametro = "" Then
                vSql = "SELECT * FROM tb_debitoautomatico_header ORDER BY codigo_convenio"
            Else
                If parametro1 Then
                    vSql = "SELECT * FROM tb_debitoautomatico_header WHERE codigo_convenio = @codigo_convenio ORDER BY codigo_convenio"
                Else
                    vSql = "SELECT * FROM tb_debitoautomatico_header WHERE nome_banco LIKE @nome_banco ORDER BY nome_banco"
                End If

            End If


            Dim vAdapt2 As New SqlCommand(vSql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                If parametro <> "" Then
                    If parametro1 Then
                        vAdapt2.Parameters.Add("codigo_convenio", SqlDbType.VarChar, 20).Value = CStr(parametro)
                    Else
                        ' The text is wrapped in % wildcards, so "bra" matches any bank name
                        ' containing it.
                        vAdapt2.Parameters.Add("nome_banco", SqlDbType.VarChar, 20).Value = "%" & CStr(parametro) & "%"
                    End If
                End If
                Dim adapter As New SqlDataAdapter(vAdapt2)
                vData.EnforceConstraints = False
                adapter.Fill(vData)
            Catch ex As OleDb.OleDbException
                ' The exception raised here is caught by the outer empty handler, so the grid is
                ' simply left unchanged.
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                vAdapt2.Dispose()
            End Try

            grid.DataSource = vData
            ' The grid binds to the single table that Fill created, named by its TableName.
            grid.DataMember = vData.Tables(0).ToString()

            ' The widths assume at least three columns. With fewer, the index error is swallowed
            ' by the outer handler.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 470

        Catch ex As Exception

        End Try
    End Sub

    Public Sub AlimentaBanco()

        Try

            ' Aliasing descricao as nomeadd lets DisplayMember show the description while
            ' ValueMember holds the bank code.
            Dim vAdapt As New SqlDataAdapter("select banco, descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim vData2 As New DataSet
            vAdapt.Fill(vData2)

            FrmConfiguracao_DebitoAuto.CmbNome_Banco.DataSource = vData2.Tables(0).DefaultView
            FrmConfiguracao_DebitoAuto.CmbNome_Banco.DisplayMember = "nomeadd"
            FrmConfiguracao_DebitoAuto.CmbNome_Banco.ValueMember = "banco"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
