Imports System.Data.SqlClient

''' <summary>
''' Data access of the business licences (tb_fiscal_alvara), numbered per year: "definitivo"
''' licences (tipo 0) belong to a fiscal register, "eventual" ones (tipo 1) to a taxpayer. Also the
''' licence's payment slip, a sundry-revenue guide (tb_receitas_diversas, system 6) found again by
''' its description. Loaded values go into the default instance of FrmFiscalAlvara.
''' </summary>
Public Class dbFiscalAlvara

    Private Function Escalar(ByVal cmd As SqlCommand) As Object
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim valor As Object = cmd.ExecuteScalar()
        conn.Close()
        If IsDBNull(valor) Then Return Nothing
        Return valor
    End Function

    ''' <summary>
    ''' The holders' codes come as text, the type of the code box the screen matches them with.
    ''' </summary>
    Private Sub Lista(ByVal sql As String, ByVal valor As String)
        Dim da As New SqlDataAdapter(sql, conn)
        Dim ds As New DataSet
        da.Fill(ds)
        FrmFiscalAlvara.CmbFiscal.DataSource = ds.Tables(0).DefaultView
        FrmFiscalAlvara.CmbFiscal.DisplayMember = "nome"
        FrmFiscalAlvara.CmbFiscal.ValueMember = valor
        FrmFiscalAlvara.CmbFiscal.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' The businesses not cancelled, by name, for "definitivo" licences.
    ''' </summary>
    Public Sub AlimentaCadFiscal()
        Lista("select cast(cadastro as varchar(20)) as cadastro, razaosocial as nome from tb_cadastro_fiscal where data_cancelamento is null order by razaosocial", "cadastro")
    End Sub

    ''' <summary>
    ''' The taxpayers, by name, for "eventual" licences.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Lista("select cast(codigo as varchar(20)) as codigo, nome from tb_contribuinte where dt_exclusao is null order by nome", "codigo")
    End Sub

    Public Sub limpar()
        With FrmFiscalAlvara
            .TxtExercicio.Text = WkExercicio
            .TxtNumero_Alvara.Text = ""
            If .CmbTipo.SelectedIndex <> 0 Then .CmbTipo.SelectedIndex = 0
            .TxtCadastro.Text = ""
            .CmbFiscal.SelectedIndex = -1
            .TxtValidade.Value = Today
            .TxtObservacoes.Text = ""
            .TxtCodigo_Mensagem.Text = ""
            .ChPrefeito.Checked = False
            .TxtHorario_Func_Ini.Text = ""
            .TxtHorario_Func_Fin.Text = ""
            .TxtHoraSabIni.Text = ""
            .TxtHoraSabFin.Text = ""
            .TxtHoraDomIni.Text = ""
            .TxtHoraDomFin.Text = ""
            .TxtHoraFerIni.Text = ""
            .TxtHoraFerFin.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Loads the licence with this id. The type goes first, because changing it reloads the list of
    ''' holders and clears the holder; the observations go last, because choosing the holder brings
    ''' in its standard message.
    ''' </summary>
    Public Sub Carregar(ByVal id As Double)
        Dim da As New SqlDataAdapter("Select * from tb_fiscal_alvara where id = @id", conn)
        da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
        Dim ds As New DataSet
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        With FrmFiscalAlvara
            .CmbTipo.SelectedIndex = If(IsDBNull(row("tipo")), 0, CInt(row("tipo")))
            .TxtExercicio.Text = row("exercicio").ToString
            .TxtNumero_Alvara.Text = row("numero_alvara").ToString
            .TxtCadastro.Text = row("cadastro").ToString
            .CmbFiscal.SelectedValue = row("cadastro").ToString
            If Not IsDBNull(row("validade")) Then .TxtValidade.Value = row("validade")
            .TxtHorario_Func_Ini.Text = row("horario_func_ini").ToString
            .TxtHorario_Func_Fin.Text = row("horario_func_fin").ToString
            .TxtHoraSabIni.Text = row("HoraSabIni").ToString
            .TxtHoraSabFin.Text = row("HoraSabFin").ToString
            .TxtHoraDomIni.Text = row("HoraDomIni").ToString
            .TxtHoraDomFin.Text = row("HoraDomFin").ToString
            .TxtHoraFerIni.Text = row("HoraFerIni").ToString
            .TxtHoraFerFin.Text = row("HoraFerFin").ToString
            .TxtObservacoes.Text = row("observacoes").ToString
        End With
    End Sub

    ''' <summary>
    ''' Moves through the licences in force of the year on screen (the working year on a blank
    ''' screen), by number.
    ''' </summary>
    Private Sub Mover(ByVal sql As String, ByVal numero As Double)
        Try
            Dim exercicio As String = FrmFiscalAlvara.TxtExercicio.Text
            Dim cmd As New SqlCommand("Select id from tb_fiscal_alvara where data_exclusao is null and exercicio = @exercicio and numero_alvara = (" & sql & ")")
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = If(exercicio = "", WkExercicio, CInt(exercicio))
            cmd.Parameters.Add("@numero", SqlDbType.BigInt).Value = numero
            Dim id As Object = Escalar(cmd)
            If id IsNot Nothing Then Carregar(CDbl(id))
        Catch ex As Exception
        End Try
    End Sub

    Private Const Vigentes As String = " from tb_fiscal_alvara where data_exclusao is null and exercicio = @exercicio"

    Public Sub MovePrimeiro()
        Mover("select min(numero_alvara)" & Vigentes, 0)
    End Sub

    Public Sub MoveUltimo()
        Mover("select max(numero_alvara)" & Vigentes, 0)
    End Sub

    Public Sub MoveAnterior(ByVal numero As Double)
        Mover("select max(numero_alvara)" & Vigentes & " and numero_alvara < @numero", numero)
    End Sub

    Public Sub MoveProximo(ByVal numero As Double)
        Mover("select min(numero_alvara)" & Vigentes & " and numero_alvara > @numero", numero)
    End Sub

    ''' <summary>
    ''' Licences of the year and type (-1: both), all of them or those of the typed register or
    ''' taxpayer code (porCodigo) or whose holder's name holds the typed text. The id stays the first
    ''' column, which the double click reads.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As String, ByVal porCodigo As Boolean, ByVal exercicio As Integer, ByVal tipo As Integer)
        Try
            Dim sql As String = "SELECT a.id, a.exercicio, a.numero_alvara, a.cadastro, COALESCE(f.razaosocial, c.nome) AS nome, a.validade, a.tipo, a.observacoes " &
                                "FROM tb_fiscal_alvara a LEFT JOIN tb_cadastro_fiscal f ON a.tipo = 0 AND f.cadastro = a.cadastro " &
                                "LEFT JOIN tb_contribuinte c ON a.tipo = 1 AND c.codigo = a.cadastro " &
                                "WHERE a.data_exclusao IS NULL AND a.exercicio = @exercicio"
            If tipo >= 0 Then sql &= " AND a.tipo = @tipo"
            If parametro <> "" Then sql &= If(porCodigo, " AND a.cadastro = @cadastro", " AND COALESCE(f.razaosocial, c.nome) LIKE @nome")
            Dim da As New SqlDataAdapter(sql & " ORDER BY a.numero_alvara", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo
            If parametro <> "" Then
                If porCodigo Then
                    da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CDbl(parametro)
                Else
                    da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "%" & parametro & "%"
                End If
            End If
            Dim ds As New DataSet
            da.Fill(ds)
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The licences in force of the holder in the year, of the type on screen: a register and a
    ''' taxpayer may share a code.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim cmd As New SqlCommand("Select count(*) from tb_fiscal_alvara where exercicio = @exercicio and cadastro = @cadastro and tipo = @tipo and data_exclusao is null")
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = FrmFiscalAlvara.CmbTipo.SelectedIndex
        Return CInt(Escalar(cmd))
    End Function

    ''' <summary>
    ''' "S" when the business holds, valid on that date, every document its CNAE codes require; the
    ''' rule of the licence generation.
    ''' </summary>
    Public Function VerificaCnaeAlvara(ByVal cadastro As Double, ByVal validade As Date)
        Return New dbFiscalGeracaoAlvara().VerificaCnaeAlvara(cadastro, validade)
    End Function

    ''' <summary>
    ''' Writes the licence and returns its number; "" when it fails. With no number it is a new
    ''' licence and takes the year's next number; with one, that licence of the year is rewritten.
    ''' </summary>
    Public Function Gravar(ByVal exercicio As Integer, ByVal numero_alvara As String, ByVal cadastro As Double, ByVal validade As Date, ByVal observacoes As String, ByVal tipo As Integer, ByVal horario_func_ini As String, ByVal horario_func_fin As String, ByVal HoraSabIni As String, ByVal HoraSabFin As String, ByVal HoraDomIni As String, ByVal HoraDomFin As String, ByVal HoraFerIni As String, ByVal HoraFerFin As String) As String
        Try
            Dim cmd As New SqlCommand("", conn)
            If numero_alvara = "" Then
                Dim proximo As New SqlCommand("Select max(numero_alvara) from tb_fiscal_alvara where exercicio = @exercicio")
                proximo.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                Dim maior As Object = Escalar(proximo)
                numero_alvara = If(maior Is Nothing, 1, CLng(maior) + 1)
                cmd.CommandText = "INSERT INTO tb_fiscal_alvara (exercicio,numero_alvara,cadastro,validade,observacoes,datageracao,usuario,tipo,horario_func_ini,horario_func_fin,HoraSabIni,HoraSabFin,HoraDomIni,HoraDomFin,HoraFerIni,HoraFerFin) " &
                                  "VALUES (@exercicio,@numero_alvara,@cadastro,@validade,@observacoes,GETDATE(),@usuario,@tipo,@horario_func_ini,@horario_func_fin,@HoraSabIni,@HoraSabFin,@HoraDomIni,@HoraDomFin,@HoraFerIni,@HoraFerFin)"
            Else
                cmd.CommandText = "UPDATE tb_fiscal_alvara SET cadastro = @cadastro,validade = @validade,observacoes = @observacoes,usuario = @usuario,tipo = @tipo,horario_func_ini = @horario_func_ini,horario_func_fin = @horario_func_fin," &
                                  "HoraSabIni = @HoraSabIni,HoraSabFin = @HoraSabFin,HoraDomIni = @HoraDomIni,HoraDomFin = @HoraDomFin,HoraFerIni = @HoraFerIni,HoraFerFin = @HoraFerFin " &
                                  "WHERE exercicio = @exercicio and numero_alvara = @numero_alvara and data_exclusao is null"
            End If
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@numero_alvara", SqlDbType.BigInt).Value = CLng(numero_alvara)
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@validade", SqlDbType.Date).Value = validade
            cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@tipo", SqlDbType.Int).Value = tipo
            cmd.Parameters.Add("@horario_func_ini", SqlDbType.VarChar, 50).Value = horario_func_ini
            cmd.Parameters.Add("@horario_func_fin", SqlDbType.VarChar, 50).Value = horario_func_fin
            cmd.Parameters.Add("@HoraSabIni", SqlDbType.VarChar, 10).Value = HoraSabIni
            cmd.Parameters.Add("@HoraSabFin", SqlDbType.VarChar, 10).Value = HoraSabFin
            cmd.Parameters.Add("@HoraDomIni", SqlDbType.VarChar, 10).Value = HoraDomIni
            cmd.Parameters.Add("@HoraDomFin", SqlDbType.VarChar, 10).Value = HoraDomFin
            cmd.Parameters.Add("@HoraFerIni", SqlDbType.VarChar, 10).Value = HoraFerIni
            cmd.Parameters.Add("@HoraFerFin", SqlDbType.VarChar, 10).Value = HoraFerFin
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim gravados As Integer = cmd.ExecuteNonQuery()
            conn.Close()
            If gravados = 0 Then Return ""
            Return numero_alvara
        Catch ex As Exception
            conn.Close()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Takes the licence out of force; it stays in the table with the date and user of the
    ''' exclusion.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal numero_alvara As Double, ByVal cadastro As Double)
        Dim cmd As New SqlCommand("update tb_fiscal_alvara set data_exclusao = GETDATE(), usuario = @usuario where exercicio = @exercicio and numero_alvara = @numero_alvara and cadastro = @cadastro and data_exclusao is null")
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@numero_alvara", SqlDbType.BigInt).Value = numero_alvara
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Escalar(cmd)
    End Sub

    ''' <summary>
    ''' The id of the licence in force with this year, number and holder; "" when there is none.
    ''' </summary>
    Public Function BuscaId(ByVal exercicio As String, ByVal numero_alvara As String, ByVal cadastro As String) As String
        Try
            Dim cmd As New SqlCommand("Select id from tb_fiscal_alvara where exercicio = @exercicio and numero_alvara = @numero_alvara and cadastro = @cadastro and data_exclusao is null")
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = CInt(exercicio)
            cmd.Parameters.Add("@numero_alvara", SqlDbType.BigInt).Value = CLng(numero_alvara)
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CLng(cadastro)
            Dim id As Object = Escalar(cmd)
            Return If(id Is Nothing, "", id.ToString)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Puts the standard message code of the business in its box, which shows the message; a
    ''' business without one leaves the box empty.
    ''' </summary>
    Public Sub CarregarMensagem(ByVal cadastro As String)
        FrmFiscalAlvara.TxtCodigo_Mensagem.Text = ""
        If cadastro = "" Then Exit Sub
        Dim cmd As New SqlCommand("Select codigo_mensagem from tb_cadastro_fiscal where cadastro = @cadastro")
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CLng(cadastro)
        Dim codigo As Object = Escalar(cmd)
        If codigo IsNot Nothing AndAlso CInt(codigo) <> 0 Then FrmFiscalAlvara.TxtCodigo_Mensagem.Text = codigo.ToString
    End Sub

    ''' <summary>
    ''' Writes the text of the standard message with this code into the observations.
    ''' </summary>
    Public Sub BuscaMensagem(ByVal codigo As String)
        Try
            FrmFiscalAlvara.TxtObservacoes.Text = New dbFiscalGeracaoAlvara().BuscaMensagem(CInt(codigo))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The taxpayer who holds the business, 0 when there is none.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal cadastro As String) As Double
        Dim cmd As New SqlCommand("Select contribuinte from tb_cadastro_fiscal where cadastro = @cadastro")
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CLng(cadastro)
        Dim contribuinte As Object = Escalar(cmd)
        Return If(contribuinte Is Nothing, 0, CDbl(contribuinte))
    End Function

    ''' <summary>
    ''' Above 0 when the business is a MEI (individual micro-entrepreneur), which pays no licence.
    ''' </summary>
    Public Function VerificaMEI(ByVal cadastro As Double) As Integer
        Dim cmd As New SqlCommand("Select count(*) from tb_cadastro_fiscal where cadastro = @cadastro and regime = 'MEI'")
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        Return CInt(Escalar(cmd))
    End Function

    ''' <summary>
    ''' Above 0 when the licence fee (the parameters' system and tributo) of the business and year
    ''' has an instalment neither paid nor cancelled.
    ''' </summary>
    Public Function VerificaPagamentoAlvara(ByVal cadastro As String, ByVal exercicio As Integer) As Integer
        Dim cmd As New SqlCommand("Select count(*) from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @cadastro and ano = @ano and tributo = @tributo and pagamento is null and data_cancelamento is null")
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = wkAlvaraSistema
        cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CLng(cadastro)
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = wkAlvaraTributo
        Return CInt(Escalar(cmd))
    End Function

    ''' <summary>
    ''' The guides in force with this description (the licence's own text keys its guide).
    ''' </summary>
    Public Function VerificaGuiaDiversa(ByVal descricao As String) As Integer
        Dim cmd As New SqlCommand("Select count(*) from tb_receitas_diversas where descricao = @descricao and data_exclusao is null")
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 255).Value = descricao
        Return CInt(Escalar(cmd))
    End Function

    ''' <summary>
    ''' The number of the guide in force with this description, 0 when there is none.
    ''' </summary>
    Public Function VerificaNumeroGuiaDiversa(ByVal descricao As String) As Double
        Dim cmd As New SqlCommand("Select max(numero_guia) from tb_receitas_diversas where descricao = @descricao and data_exclusao is null")
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 255).Value = descricao
        Dim numero As Object = Escalar(cmd)
        Return If(numero Is Nothing, 0, CDbl(numero))
    End Function

    ''' <summary>
    ''' Writes the guide's header and returns its number.
    ''' </summary>
    Public Function GravarGuiaDiversa(ByVal data_emissao As Date, ByVal contribuinte As Double, ByVal valor_total As Decimal, ByVal descricao As String, ByVal data_vencimento As Date, ByVal quantidade_parcela As Integer) As Double
        Dim cmd As New SqlCommand("INSERT INTO tb_receitas_diversas (data_emissao,contribuinte,valor_total,descricao,data_vencimento,quantidade_parcela,data,usuario) " &
                                  "VALUES (@data_emissao,@contribuinte,@valor_total,@descricao,@data_vencimento,@quantidade_parcela,GETDATE(),@usuario); SELECT SCOPE_IDENTITY()")
        cmd.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
        cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 255).Value = descricao
        cmd.Parameters.Add("@data_vencimento", SqlDbType.Date).Value = data_vencimento
        cmd.Parameters.Add("@quantidade_parcela", SqlDbType.Int).Value = quantidade_parcela
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        Return CDbl(Escalar(cmd))
    End Function

    ''' <summary>
    ''' The guide's single item: the tributo, once, at the value.
    ''' </summary>
    Public Sub GravarGuiaDiversaItens(ByVal numero_guia As Double, ByVal tributo As Integer, ByVal valor As Decimal)
        Dim cmd As New SqlCommand("INSERT INTO tb_receitas_diversas_tributos (numero_guia,tributo,quantidade,valor,valor_base,aliquota) VALUES (@numero_guia,@tributo,1,@valor,@valor,0)")
        cmd.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        Escalar(cmd)
    End Sub

End Class
