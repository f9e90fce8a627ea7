' Imports meter readings from a SQLite file into tb_cadleitura_agua on the CadSis SQL Server
' connection, and fills the reader list of FrmImportaLeitura. Importar reads each qualifying row
' from the file and derives its consumption. It asks BuscaLeituraAnterior for the days since the
' previous stored reading, then hands the row to Gravar, which inserts or updates by exercicio,
' mes and cadastro. Grava logs an import run, and Conta counts the stored readings for a period.
' Each writing method opens the connection only when it is closed and closes it again after its
' command.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Drawing.Color
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Data.SQLite
Public Class dbImportaLeitura

    ''' <summary>
    ''' Resets the import form to the current exercise from CadSis, month 01 and an empty file path,
    ''' and sets the reader combo's selected value to -1.
    ''' </summary>
    Public Sub Limpar()
        FrmImportaLeitura.TxtExercicio.Text = CadSis.WkExercicio
        FrmImportaLeitura.TxtMes.Text = "01"
        FrmImportaLeitura.TxtCaminho.Text = ""
        FrmImportaLeitura.CmbCodigo_Leiturista.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Binds the reader combo to tb_leiturista_agua ordered by name; each item shows codigo and
    ''' nome joined with " - " in SQL as coluna12, while the selected value is codigo. Any error is
    ''' only shown in a message box.
    ''' </summary>
    Public Sub AlimentaLeiturista()
        Try
            Dim daldg1 As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(nome as varchar(max))) as coluna12 FROM tb_leiturista_agua order by nome", CadSis.conn)
            Dim dsldg1 As New DataSet()
            daldg1.Fill(dsldg1)
            FrmImportaLeitura.CmbCodigo_Leiturista.DataSource = dsldg1.Tables(0).DefaultView
            FrmImportaLeitura.CmbCodigo_Leiturista.DisplayMember = "coluna12"
            FrmImportaLeitura.CmbCodigo_Leiturista.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string when the loop ends, including when the user cancels at the date
    ''' prompt, and "Erro" on any exception. Rows already written by Gravar before a cancel or
    ''' failure stay in the database.
    ''' </summary>
    Public Function Importar(exercicio As Integer, mes As Integer, caminho As String, Leiturista As Integer)
        Try
            Dim cadastrox As Double = 0
            Dim dataleituraX As Date
            Dim leitura_anterior As Double = 0
            Dim leitura_atual As Double = 0
            Dim Consumo As Integer = 0
            Dim Confirmado As String = ""
            Dim dias As Integer = 0
            Dim anormalidade As Integer = 0

            ' The chosen file path goes straight into the SQLite connection string; Fill opens and
            ' closes this connection itself.
            Dim cnstingr As String = "Data Source= " & caminho & ";Version=3;New=True;Compress=True;"
            Dim cnackFile As New SQLiteConnection(cnstingr)

            Dim dsack As New DataSet
            ' Only rows with a positive reading or an irregularity code are loaded, ordered by
            ' cadastro, and all of them are read into memory before any is written.
            Dim daack As New SQLiteDataAdapter("Select * from tblCadastro where leitura_atual > 0 OR anormalidade > 0 order by cadastro", cnackFile)

            'PEGA TODOS AS LINHAS DA TABELA "tblcadastro"
            daack.Fill(dsack)
            ' Per row, a previous reading of 120 and a current reading of 135 give Consumo 15, and
            ' a current reading below the previous gives 0. Consumo is an Integer, so a fractional
            ' difference is rounded on assignment.
            For Each DR As DataRow In dsack.Tables(0).Rows
                'SE O CAMPO DA leitura_atual FOR DIFERENTE DE ZERO, OU SE FOR REGISTRO DA LEITURISTA
                If DR("leitura_atual").ToString <> 0 Or DR("anormalidade").ToString <> 0 Then
                    'PEGA O CODIGO ANORMALIDADE
                    anormalidade = DR("anormalidade").ToString

                    'PEGA O VALOR DO CADASTRO
                    cadastrox = DR("cadastro").ToString

                    'PEGA A DATA DA LEITURA
                    If DR("data_leitura") <> "" Then
                        ' A row with an empty data_leitura is skipped rather than saved with the
                        ' previous row's date, or Date's default on the first row.
                        dataleituraX = DR("data_leitura").ToString
                    Else
                        Continue For
                    End If

                    'PEGA A LEITURA ANTERIOR NA TABELA DO LEITURISTA
                    leitura_anterior = DR("leitura_anterior").ToString

                    'PEGA A LEITURA ATUAL NA TABELA DO LEITURISTA
                    leitura_atual = DR("leitura_atual").ToString

                    ' A reading dated outside the chosen month and year triggers one confirmation
                    ' for the whole import. Yes sets Confirmado to "S", so later mismatches pass
                    ' silently; No stops the loop with earlier rows already saved.
                    If DateAndTime.Month(dataleituraX) <> mes Or DateAndTime.Year(dataleituraX) <> exercicio Then
                        If Confirmado = "" Then
                            If MsgBox("Leiturista efetuou a Leitura no Exercicio ou Mês Diferente da Referência, Continuar?", vbYesNo) = vbYes Then
                                Confirmado = "S"
                            Else
                                MsgBox("Operação Cancelada!")
                                Exit For
                            End If
                        End If
                    End If

                    'SE A LEITURA DE HOJE FOR MENOR QUE A LEITURA ANTERIOR
                    If leitura_atual < leitura_anterior Then
                        'CONSUMO = ZERO
                        Consumo = 0
                    Else
                        'CALCULA O CONSUMO ENTRE A LEITURA DE HOJE MENOS A LEITURA ANTERIOR
                        Consumo = leitura_atual - leitura_anterior
                    End If

                    ' Runs after consumption is computed. With irregularity code 3, reading 0 and
                    ' previous reading 120, consumption stays 0 (0 is below 120) and the row is
                    ' saved with reading 120, carrying the previous reading forward.
                    If anormalidade > 0 And leitura_atual = 0 Then
                        leitura_atual = leitura_anterior
                    End If

                    ' Days since the last stored reading of an earlier period, or 0 when there is
                    ' none or the lookup fails. Gravar then stores leitura_atual, which may have
                    ' been replaced by leitura_anterior above.
                    dias = BuscaLeituraAnterior(exercicio, mes, cadastrox, dataleituraX)
                    Gravar(exercicio, mes, cadastrox, dataleituraX, leitura_atual, Consumo, anormalidade, Leiturista, leitura_anterior, dias)

                End If
                ' Lets the form repaint and respond between rows during a long import.
                My.Application.DoEvents()
            Next
            Importar = ""
        Catch ex As Exception
            ' Any failure ends the whole import here, such as a field that cannot convert to a
            ' number or a date.
            conn.Close()
            Importar = "Erro"
        End Try


    End Function
    ''' <summary>
    ''' Finds the latest stored reading for this cadastro in an earlier period (an earlier year, or
    ''' the same year with an earlier month) and returns the days from its dataleitura to
    ''' DataLeitura. A stored reading 30 days before gives 30. With no earlier row, Rows(0) throws
    ''' and the result is 0.
    ''' </summary>
    Public Function BuscaLeituraAnterior(exercicio As Integer, mes As Integer, cadastro As Double, DataLeitura As Date)
        Dim dias As Integer = 0
        Try
            Dim d_ultimahistorico As DataRow
            Dim dsultimahistorico = New DataSet
            'FAZ CONSULTA PARA BUSCAR A ULTIMA DATA DE LEITURA

            Dim dauhw As New SqlDataAdapter("Select top 1 * from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) Order by exercicio desc,mes desc", conn)

            dauhw.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dauhw.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dauhw.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dauhw.Fill(dsultimahistorico)
            d_ultimahistorico = dsultimahistorico.Tables(0).Rows(0)
            'SE RETORNAR REGISTRO FAZ 
            dias = DateDiff("d", d_ultimahistorico("dataleitura").ToString, DataLeitura)
            BuscaLeituraAnterior = dias
        Catch ex As Exception
            BuscaLeituraAnterior = 0
        End Try


    End Function

    ''' <summary>
    ''' Uses the same earlier-period lookup as BuscaLeituraAnterior but returns that row's leitura
    ''' instead of a day count. It yields 0 when no earlier row exists, since Rows(0) then throws
    ''' into the catch, or when anything else fails.
    ''' </summary>
    Public Function BuscaLeituraAnterior1(exercicio As Integer, mes As Integer, cadastro As Double)
        Dim leitura As Integer = 0
        Try
            Dim d_ultimahistorico As DataRow
            Dim dsultimahistorico = New DataSet
            'FAZ CONSULTA PARA BUSCAR A ULTIMA DATA DE LEITURA

            Dim dauhw As New SqlDataAdapter("Select top 1 * from tb_cadleitura_agua where cadastro = @cadastro and (exercicio < @exercicio or (exercicio = @exercicio and mes < @mes)) Order by exercicio desc,mes desc", conn)

            dauhw.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            dauhw.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dauhw.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            dauhw.Fill(dsultimahistorico)
            d_ultimahistorico = dsultimahistorico.Tables(0).Rows(0)
            'SE RETORNAR REGISTRO FAZ 
            If dsultimahistorico.Tables(0).Rows.Count > 0 Then
                leitura = d_ultimahistorico("leitura").ToString
            Else
                leitura = 0
            End If
            BuscaLeituraAnterior1 = leitura
        Catch ex As Exception
            BuscaLeituraAnterior1 = 0
        End Try


    End Function
    ''' <summary>
    ''' Upserts one reading keyed by exercicio, mes and cadastro. Key columns, data_inclusao (set to
    ''' Now) and usuario are added only for the INSERT, so an update keeps the original creation
    ''' time and user. The value parameters added after the branch serve both statements.
    ''' </summary>
    Public Sub Gravar(exercicio As Integer, mes As Integer, cadastro As Double, dataleitura As Date, leitura As Integer, consumo As Integer, codigo_anormalidade As Integer, codigo_leiturista As Integer, leitura_anterior As Double, total_dias As Integer)

        Dim cmd As New SqlCommand("", conn)
        ' A count of 0 means no reading is stored yet for this cadastro in this period, which
        ' selects the INSERT branch.
        cmd.CommandText = "Select count(*) from tb_cadleitura_agua" & " WHERE exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro
        cmd.Connection = CadSis.conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim TotReg As Integer = cmd.ExecuteScalar
        conn.Close()
        If TotReg = 0 Then
            cmd.CommandText = "INSERT INTO tb_cadleitura_agua(exercicio,mes,cadastro,dataleitura,leitura,consumo,codigo_anormalidade,codigo_leiturista,leitura_anterior,total_dias,data_inclusao,usuario) VALUES (@exercicio,@mes,@cadastro,@dataleitura,@leitura,@consumo,@codigo_anormalidade,@codigo_leiturista,@leitura_anterior,@total_dias,@data_inclusao,@usuario)"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@data_inclusao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        Else
            cmd.CommandText = "UPDATE tb_cadleitura_agua" & " SET dataleitura=@dataleitura,leitura=@leitura,consumo=@consumo,codigo_anormalidade=@codigo_anormalidade,codigo_leiturista=@codigo_leiturista,leitura_anterior=@leitura_anterior,total_dias=@total_dias WHERE exercicio = " & exercicio & " and mes = " & mes & " and cadastro = " & cadastro
        End If

        cmd.Parameters.Add("@dataleitura", SqlDbType.Date).Value = dataleitura
        cmd.Parameters.Add("@leitura", SqlDbType.Int).Value = leitura
        cmd.Parameters.Add("@consumo", SqlDbType.Int).Value = consumo
        cmd.Parameters.Add("@codigo_anormalidade", SqlDbType.Int).Value = codigo_anormalidade
        cmd.Parameters.Add("@codigo_leiturista", SqlDbType.Int).Value = codigo_leiturista
        ' leitura_anterior arrives as a Double and is sent as an Int parameter.
        cmd.Parameters.Add("@leitura_anterior", SqlDbType.Int).Value = leitura_anterior
        cmd.Parameters.Add("@total_dias", SqlDbType.Int).Value = total_dias
        ' Reopens the connection closed after the count; an exception from ExecuteNonQuery
        ' propagates to the caller, which in Importar ends the import.
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cmd.ExecuteNonQuery()

        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' Logs one import run in tb_importacao_leitura with the reference period, reader, file path,
    ''' current user and current time. erro_importacao is sent as a one-character VarChar.
    ''' </summary>
    Public Sub Grava(ano_referencia As Integer, mes_referencia As Integer, leiturista As Integer, caminho As String, erro_importacao As String)

        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_importacao_leitura(ano_referencia,mes_referencia,leiturista,caminho,usuario,importado,erro_importacao) VALUES (@ano_referencia,@mes_referencia,@leiturista,@caminho,@usuario,@importado,@erro_importacao)"
        cmd.Parameters.Add("@ano_referencia", SqlDbType.Int).Value = ano_referencia
        cmd.Parameters.Add("@mes_referencia", SqlDbType.Int).Value = mes_referencia
        cmd.Parameters.Add("@leiturista", SqlDbType.Int).Value = leiturista
        cmd.Parameters.Add("@caminho", SqlDbType.VarChar, 255).Value = caminho
        cmd.Parameters.Add("@importado", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        cmd.Parameters.Add("@erro_importacao", SqlDbType.VarChar, 1).Value = erro_importacao
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cmd.ExecuteNonQuery()

        CadSis.conn.Close()
    End Sub

    ''' <summary>
    ''' Returns how many readings are stored for the period across all cadastros, using the same
    ''' open-if-closed then close pattern as Gravar.
    ''' </summary>
    Public Function Conta(exercicio As Integer, mes As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadleitura_agua" & " WHERE exercicio = " & exercicio & " and mes = " & mes
        cmd.Connection = CadSis.conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim TotReg As Integer = cmd.ExecuteScalar
        conn.Close()
        Conta = TotReg
    End Function
End Class
