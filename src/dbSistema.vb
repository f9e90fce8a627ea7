Imports System.Data.SqlClient
Imports System.Data

''' <summary>
''' Reads and writes the tb_sistemas table through the shared connection conn and pushes results
''' straight into the controls of FrmSistema. The navigation methods first count the rows that
''' qualify, then fetch one neighbouring code with an ordered query and hand it to Carregar.
''' Carregar clears the form through limpar and then fills in the code, description and collection
''' type. Gravar chooses insert or update from an existence count, and codigoautomatico proposes the
''' next free code. AlimentaTipoArrecadacao must bind the combo before Carregar sets SelectedValue,
''' because that value is matched against the combo's "id" value member.
''' </summary>
Public Class dbSistema

#Region "Rotinas de Manutenção"
    ''' <summary>
    ''' Returns max(codigo)+1, 1 for an empty table, or 0 when any query throws. For example, codes
    ''' 1, 2 and 5 give 6, so gaps are never reused. The function has no declared type, so callers
    ''' receive an Object.
    ''' </summary>
    Function codigoautomatico()
        Dim scor As Integer
        Try
                Dim cmd1 As New SqlCommand("", conn)
                ''verificando se já existe registro gravado''
                cmd1.CommandText = "Select count(*) from tb_sistemas"
                cmd1.Connection = conn
            ' Opening only when closed lets an already open connection be reused, but the Close
            ' that follows each query still shuts it either way.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Res1 As Integer = cmd1.ExecuteScalar
                conn.Close()
                ' Counting first avoids calling max on an empty table, which returns NULL instead
                ' of a number.
                If Res1 > 0 Then
                    cmd1.CommandText = "Select max(codigo) from tb_sistemas"
                    cmd1.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                scor = cmd1.ExecuteScalar + 1
                conn.Close()
                    codigoautomatico = scor
                Else
                    codigoautomatico = 1
                End If
            Catch ex As Exception
            ' Generated codes start at 1, so 0 can only mean the lookup failed.
            codigoautomatico = 0
            End Try
        End Function

        ''' <summary>
        ''' Loads the record with the lowest code. ExecuteScalar returns only the first column of
        ''' the first row, so ascending order yields the minimum. Errors are shown in a message.
        ''' </summary>
        Public Sub MovePrimeiro()
            Try
                Dim cmd1 As New SqlCommand("", conn)
                ''verificando se já existe registro gravado''
                cmd1.CommandText = "Select count(*) from tb_sistemas"
                cmd1.Connection = conn
            If conn.State = ConnectionState.Closed Then
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
            End If
            Dim Res1 As Integer = cmd1.ExecuteScalar
                conn.Close()
                ' With an empty table the form is left exactly as it was.
                If Res1 > 0 Then
                    cmd1.CommandText = "Select codigo from tb_sistemas order by codigo"
                    cmd1.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd1.ExecuteScalar)
                conn.Close()
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Steps back from the code currently shown. Descending order over the lower codes puts the
        ''' nearest one first; for example, codes 3, 7 and 9 from 7 load 3. From the lowest code the
        ''' count is zero and nothing changes.
        ''' </summary>
        Public Sub MoveAnterior(ByVal codigo As Integer)

            Try
                Dim cmd1 As New SqlCommand("", conn)
                ''verificando se já existe registro gravado''
                cmd1.CommandText = "Select count(*) from tb_sistemas where codigo < " & codigo
                cmd1.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                End If
                Dim Res1 As Integer = cmd1.ExecuteScalar
                conn.Close()
                ' Only when a lower code exists is the record loaded; the count query exists
                ' solely to make this decision.
                If Res1 > 0 Then
                    cmd1.CommandText = "Select codigo from tb_sistemas where codigo < " & codigo & " order by codigo desc"
                    cmd1.Connection = conn
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    Carregar(cmd1.ExecuteScalar)
                    conn.Close()
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Mirror of MoveAnterior using higher codes in ascending order; for example, codes 3, 7
        ''' and 9 from 7 load 9, and from 9 nothing happens.
        ''' </summary>
        Public Sub MoveProximo(ByVal codigo As Integer)

            Try
                Dim cmd1 As New SqlCommand("", conn)
                ''verificando se já existe registro gravado''
                cmd1.CommandText = "Select count(*) from tb_sistemas where codigo > " & codigo
                cmd1.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                End If
                Dim Res1 As Integer = cmd1.ExecuteScalar
                conn.Close()
                If Res1 > 0 Then
                    cmd1.CommandText = "Select codigo from tb_sistemas where codigo > " & codigo & " order by codigo"
                    cmd1.Connection = conn
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    Carregar(cmd1.ExecuteScalar)
                    conn.Close()
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Loads the highest code by taking the first row of a descending ordering, and does
        ''' nothing on an empty table.
        ''' </summary>
        Public Sub MoveUltimo()

            Try
                Dim cmd1 As New SqlCommand("", conn)
                ''verificando se já existe registro gravado''
                cmd1.CommandText = "Select count(*) from tb_sistemas"
                cmd1.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                End If
                Dim Res1 As Integer = cmd1.ExecuteScalar
                conn.Close()
                If Res1 > 0 Then
                    cmd1.CommandText = "Select codigo from tb_sistemas Order By codigo desc"
                    cmd1.Connection = conn
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    Carregar(cmd1.ExecuteScalar)
                    conn.Close()
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Returns the number of rows carrying this code, so any nonzero result means the code is
        ''' taken. Unlike the navigation methods, exceptions reach the caller.
        ''' </summary>
        Function VerificaChave(ByVal codigo As Integer)
            Dim cmd1 As New SqlCommand("", conn)
            ''verificando se já existe registro gravado''
            cmd1.CommandText = "Select count(*) from tb_sistemas WHERE codigo = " & codigo
            cmd1.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Res1 As Integer = cmd1.ExecuteScalar
            conn.Close()
            VerificaChave = Res1
        End Function

        ''' <summary>
        ''' Removes every row with this code without checking first; an unknown code deletes
        ''' nothing, and errors propagate.
        ''' </summary>
        Public Sub DeletaRegistro(ByVal codigo As Integer)
            Dim cmd1 As New SqlCommand("", conn)
            cmd1.CommandText = "delete from tb_sistemas WHERE codigo = " & codigo
            cmd1.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd1.ExecuteNonQuery()
            conn.Close()
        End Sub

#End Region

#Region "Rotinas de Consulta"

        ''' <summary>
        ''' Inserts or updates depending on whether the code already exists. The INSERT lists no
        ''' columns, so it relies on the table's column order being code, description, collection
        ''' type.
        ''' </summary>
        Public Sub Gravar(ByVal codigo As Integer, ByVal descricao As String, ByVal tipo_arrecadacao As String)
            Dim cmd1 As New SqlCommand("", conn)
            ''verificando se já existe registro gravado''
            cmd1.CommandText = "Select count(*) from tb_sistemas WHERE codigo = " & codigo
            cmd1.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim Res1 As Integer = cmd1.ExecuteScalar
            conn.Close()
            ''Definindo instrução Sql
            If Res1 = 0 Then
                cmd1.CommandText = "INSERT INTO tb_sistemas VALUES (@codigo,@descricao,@tipo_arrecadacao)"
                ' @codigo is added only for the insert, because the update embeds the code in its
                ' WHERE clause.
                cmd1.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            Else
                cmd1.CommandText = "UPDATE tb_sistemas SET descricao=@descricao,tipo_arrecadacao = @tipo_arrecadacao WHERE codigo = " & codigo
            End If
            ' The description is sent as varchar(150) in both branches.
            cmd1.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
            ' An empty selection stores NULL. Otherwise the string is sent as an Int, so it must
            ' hold a numeric id such as "4".
            If tipo_arrecadacao = "" Then
                cmd1.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd1.Parameters.Add("@tipo_arrecadacao", SqlDbType.Int).Value = tipo_arrecadacao
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Try
                cmd1.ExecuteNonQuery()
            Finally
                conn.Close()
            End Try
        End Sub
        ''' <summary>
        ''' Clears the form first, so a code with no row leaves blank controls. Rows(0) then throws,
        ''' and the navigation callers show that exception's message.
        ''' </summary>
        Public Sub Carregar(ByVal codigo As Integer)
            ''Primeiro limpa os objetos
            limpar()
            ''Criando Dataset
            Dim dtset As New DataSet
            ''Criando o DataAdapter e passando como parametro Instrução Sql
            Dim da As New SqlDataAdapter("Select * from tb_sistemas where codigo = @codigo", conn)
            ''Criando parametros para instruçao sql
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            ''preenchendo o Adapter''
            da.Fill(dtset)
            ''Criando DataRow e passando a primeira linha da tabela gerada
            Dim dr As DataRow = dtset.Tables(0).Rows(0)
            ''Carregando os objetos com os dados do banco
            FrmSistema.TxtCodigo.Text = dr.Item("codigo").ToString
            FrmSistema.TxtDescricao.Text = dr.Item("descricao").ToString
            ' A NULL collection type becomes 0, which matches no entry. The match is made
            ' against the combo's "id" value member, so AlimentaTipoArrecadacao must have run.
            FrmSistema.CmbTipo_Arrecadacao.SelectedValue = CInt(Val(dr.Item("tipo_arrecadacao").ToString))
        End Sub
        Public Sub limpar()
            FrmSistema.TxtCodigo.Text = ""
            FrmSistema.TxtDescricao.Text = ""
            ' SelectedIndex -1 leaves the combo with no selection.
            FrmSistema.CmbTipo_Arrecadacao.SelectedIndex = -1
        End Sub

        ''' <summary>
        ''' An empty parametro lists every row ordered by code. Otherwise parametro1 is converted to
        ''' Boolean: "True" searches for an exact code, and anything false searches by substring,
        ''' for example "agua" becomes "%agua%".
        ''' </summary>
        Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal parametro1 As String)


            Try
                Dim dtSet As New DataSet
                Dim sqlcmd As String
                If parametro = "" Then
                    sqlcmd = "SELECT * FROM tb_sistemas ORDER BY codigo"
                Else
                    If parametro1 Then
                        sqlcmd = "SELECT * FROM tb_sistemas WHERE codigo = @codigo ORDER BY codigo"
                    Else
                        sqlcmd = "SELECT * FROM tb_sistemas WHERE descricao LIKE @nome ORDER BY descricao"
                    End If
                End If
                Dim sqlC As New SqlCommand(sqlcmd, conn)
                Try

                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If

                    If Not parametro = "" Then
                        If parametro1 Then
                            ' In code mode parametro is converted to Int, so non-numeric text
                            ' fails here and is reported through the message box.
                            sqlC.Parameters.Add("codigo", SqlDbType.Int).Value = parametro
                        Else
                            sqlC.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                        End If
                    End If

                    Dim da As New SqlDataAdapter(sqlC)
                    dtSet.EnforceConstraints = False
                    da.Fill(dtSet)
                Catch exc As OleDb.OleDbException
                    Throw New Exception("Erro BD : " & exc.Message)
                Catch ex As Exception
                    ' After an error the data set has no tables, so the DataMember assignment
                    ' below throws and the outer empty Catch ends the method silently.
                    MsgBox(ex.Message)
                Finally
                    conn.Close()
                    sqlC.Dispose()

                End Try
                grid.DataSource = dtSet
                grid.DataMember = dtSet.Tables(0).ToString
                ' Widths are applied by column position, so they depend on the order of columns
                ' returned by SELECT *.
                grid.Columns(0).Width = 50
                grid.Columns(2).Width = 470
            Catch ex As Exception

            End Try

        End Sub
#End Region

    ''' <summary>
    ''' Binds the collection-type combo to a join of types with banks on the bank number. Each entry
    ''' is shown as bank description, a dash and the type, and the "id" column supplies the value
    ''' that Carregar and Gravar exchange. Errors are shown in a message and leave the combo unbound.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            ''Criando o DataAdapter e passando como parametro Instrução Sql
            Dim da As New System.Data.SqlClient.SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_tipo_arrecadacao.banco,tb_cadbanc.id,tb_cadbanc.descricao + '-' + tb_tipo_arrecadacao.tipo as descr from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.banco", conn)
            ''Criando Dataset
            Dim dtSet As New DataSet
            ''preenchendo o Dataset''
            da.Fill(dtSet)
            ''Criando a ComboBox
            FrmSistema.CmbTipo_Arrecadacao.DataSource = dtSet.Tables(0).DefaultView
            FrmSistema.CmbTipo_Arrecadacao.DisplayMember = "descr"
            FrmSistema.CmbTipo_Arrecadacao.ValueMember = "id"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
