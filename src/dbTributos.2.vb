' Loads, navigates, saves and deletes rows of tb_tributos, keyed by exercicio, sistema and
' tributo, and mirrors them onto the FrmTributos form through the shared connection conn. The
' Alimenta loaders bind the form's combo boxes to lookup lists, so that Carregar can select each
' saved code by value. The Move methods find a neighbouring key and hand it to Carregar, which
' clears the form with limpar and fills it from one row. Gravar counts rows with the key to choose
' between INSERT and UPDATE. Commands open conn only when it is closed and close it afterwards,
' while data adapters open and close it on their own.
Imports System.Data.OleDb
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
''' <summary>
''' Holds no state of its own; every method works on conn, WkExercicio and the controls of
''' FrmTributos.
''' </summary>
Public Class dbTributos

    
    ''' <summary>
    ''' Shows the first record of the year in WkExercicio. All rows of that year are fetched, but
    ''' only the first in key order is used, and only its key, because Carregar reads the row again.
    ''' If the year has no rows, Rows(0) raises and the Catch passes the exception on to the caller
    ''' instead of showing it, unlike moveproximo and moveanterior.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            'Inicializando os dados
            Call limpar()

            Dim DsTributosMovePrimeiro As New DataSet
            Dim DaTributosMovePrimeiro As New SqlDataAdapter("Select * from tb_tributos where exercicio = " & WkExercicio & " order by exercicio,sistema,tributo", conn)
            DaTributosMovePrimeiro.Fill(DsTributosMovePrimeiro)

            'Populando os dados 
            Dim LixoTributosMovePrimeiro As DataRow

            LixoTributosMovePrimeiro = DsTributosMovePrimeiro.Tables(0).Rows(0)


            ' The key values go out as strings and are converted back to Integer for Carregar's
            ' parameters.
            Call Carregar(LixoTributosMovePrimeiro("exercicio").ToString, LixoTributosMovePrimeiro("sistema").ToString, LixoTributosMovePrimeiro("tributo").ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Moves to the next key after the one given, within the same exercicio, comparing sistema
    ''' first and tributo second. With rows (2,7) and (3,1) and a current key of sistema 2, tributo
    ''' 5, the filter keeps both rows and TOP 1 in ascending order picks (2,7); from (2,7) it then
    ''' picks (3,1). Errors go to a message box rather than to the caller.
    ''' </summary>
    Public Sub moveproximo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Try
            'Inicializando os dados
            Call limpar()

            Dim DsTributosMoveproximo As New DataSet
            Dim DaTributosMoveproximo As New SqlDataAdapter("select top 1 * from tb_tributos where exercicio = " & exercicio & " and (sistema > " & sistema & " or (sistema = " & sistema & " and tributo > " & tributo & ")) order by exercicio,sistema,tributo", conn)
            DaTributosMoveproximo.Fill(DsTributosMoveproximo)

            'Populando os dados 
            Dim LixoTributosMoveProximo As DataRow

            ' With no further row the form stays as limpar left it, cleared to the current fiscal
            ' year.
            If DsTributosMoveproximo.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            LixoTributosMoveproximo = DsTributosMoveproximo.Tables(0).Rows(0)


            Call Carregar(LixoTributosMoveProximo("exercicio").ToString, LixoTributosMoveproximo("sistema").ToString, LixoTributosMoveproximo("tributo").ToString)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of moveproximo: keeps keys below the given one in the same exercicio and takes the
    ''' highest by sorting descending. From (3,1), with rows (2,7) and (2,9), it picks (2,9).
    ''' </summary>
    Public Sub moveanterior(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Try
            'Inicializando os dados
            Call limpar()

            Dim DsTributosMoveAnterior As New DataSet
            Dim DaTributosMoveAnterior As New SqlDataAdapter("select top 1 * from tb_tributos where exercicio = " & exercicio & " and (sistema < " & sistema & " or (sistema = " & sistema & " and tributo < " & tributo & ")) order by exercicio desc,sistema desc,tributo desc", conn)
            DaTributosMoveAnterior.Fill(DsTributosMoveAnterior)

            'Populando os dados 
            Dim LixoTributosMoveAnterior As DataRow

            ' Before the first row the form stays as limpar left it, as in moveproximo.
            If DsTributosMoveAnterior.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            LixoTributosMoveAnterior = DsTributosMoveAnterior.Tables(0).Rows(0)


            Call Carregar(LixoTributosMoveAnterior("exercicio").ToString, LixoTributosMoveAnterior("sistema").ToString, LixoTributosMoveAnterior("tributo").ToString)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same as MovePrimeiro but sorted descending, so Rows(0) is the last key of the year; an empty
    ''' year raises to the caller in the same way.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            'Inicializando os dados
            Call limpar()

            Dim DsTributosMoveUltimo As New DataSet
            Dim DaTributosMoveUltimo As New SqlDataAdapter("Select * from tb_tributos where exercicio = " & WkExercicio & " order by exercicio desc,sistema desc,tributo desc", conn)
            DaTributosMoveUltimo.Fill(DsTributosMoveUltimo)

            'Populando os dados 
            Dim LixoTributosMoveUltimo As DataRow

            LixoTributosMoveUltimo = DsTributosMoveUltimo.Tables(0).Rows(0)


            Call Carregar(LixoTributosMoveUltimo("exercicio").ToString, LixoTributosMoveUltimo("sistema").ToString, LixoTributosMoveUltimo("tributo").ToString)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many rows carry the full key, so 0 means the key is free. No return type is
    ''' declared, so the count comes back as an Object holding an Integer.
    ''' </summary>
    Public Function VerificaChave(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Dim vercod As New SqlCommand("", conn)
        Dim dado As Integer
        vercod.CommandText = "Select count(*) from tb_tributos WHERE exercicio = " & exercicio & " and tributo = " & tributo & " and sistema= " & sistema
        vercod.Connection = conn
        ' Commands, unlike data adapters, need an open connection. Opening only when it is closed
        ' avoids an error if conn is already open, and the Close afterwards leaves it closed for
        ' the next caller.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        dado = vercod.ExecuteScalar()
        conn.Close()
        Return dado

    End Function
    ''' <summary>
    ''' Removes the row with the full key. A key with no row deletes nothing and raises no error,
    ''' because the affected count is not checked.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)
        Dim delete As New SqlCommand("", conn)
        delete.CommandText = "delete from tb_tributos WHERE exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & tributo
        delete.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        delete.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Saves one record as an upsert: a count on the key picks INSERT when the key is new and
    ''' UPDATE otherwise. The same command object serves first for the count and then for the write.
    ''' </summary>
    Public Sub Gravar(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer, ByVal descricao As String, ByVal plano As Integer, ByVal valor As Decimal, ByVal lei As String, ByVal correcao As Integer, ByVal multa As Integer, ByVal juros As Integer, ByVal correcao_div As Integer, ByVal multa_div As Integer, ByVal juros_div As Integer, ByVal dividaativa As Integer, ByVal honorario As Integer, ByVal tipo_arrecadacao As Integer)

        Dim Incluir As New SqlCommand("", conn)
        Dim dado As Integer

        Incluir.CommandText = "Select count(*) from tb_tributos WHERE exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & tributo
        Incluir.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        dado = Incluir.ExecuteScalar()
        conn.Close()

        If dado = 0 Then
            ' The INSERT names no columns, so the sixteen values must follow the table's column
            ' order, starting with the three key columns.
            Incluir.CommandText = "INSERT INTO tb_tributos VALUES (@exercicio,@sistema,@tributo,@descricao,@plano,@valor,@lei,@correcao,@multa,@juros,@correcao_div,@multa_div,@juros_div,@dividaativa,@honorario,@id_tipo_arrecadacao)"
            ' Key parameters are bound only for INSERT, because the UPDATE writes the key into its
            ' WHERE text and never changes it.
            Incluir.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            Incluir.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Incluir.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        Else
            Incluir.CommandText = "UPDATE tb_tributos SET descricao=@descricao,plano = @plano,valor=@valor,lei=@lei,correcao=@correcao,multa=@multa,juros=@juros,correcao_div=@correcao_div,multa_div=@multa_div,juros_div=@juros_div,dividaativa=@dividaativa,honorario=@honorario,id_tipo_arrecadacao=@id_tipo_arrecadacao WHERE exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & tributo
        End If

        ' These parameters serve both branches. They are added only after the count has run, so
        ' the count query carries none. descricao is sent as up to 150 characters.
        Incluir.Parameters.Add("@descricao", SqlDbType.VarChar, 150).Value = descricao
        Incluir.Parameters.Add("@plano", SqlDbType.Int).Value = plano
        Incluir.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        Incluir.Parameters.Add("@lei", SqlDbType.VarChar).Value = lei
        Incluir.Parameters.Add("@correcao", SqlDbType.Int).Value = correcao
        Incluir.Parameters.Add("@multa", SqlDbType.Int).Value = multa
        Incluir.Parameters.Add("@juros", SqlDbType.Int).Value = juros
        Incluir.Parameters.Add("@correcao_div", SqlDbType.Int).Value = correcao_div
        Incluir.Parameters.Add("@multa_div", SqlDbType.Int).Value = multa_div
        Incluir.Parameters.Add("@juros_div", SqlDbType.Int).Value = juros_div
        Incluir.Parameters.Add("@dividaativa", SqlDbType.Int).Value = dividaativa
        Incluir.Parameters.Add("@honorario", SqlDbType.Int).Value = honorario
        Incluir.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = tipo_arrecadacao


        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Incluir.ExecuteNonQuery()
        conn.Close()

    End Sub


    ''' <summary>
    ''' Fills the form from the row with the given key. It clears the form first, so fields that are
    ''' null in the row stay blank or unselected rather than keeping the previous record's value. If
    ''' no row has the key, Rows(0) raises to the caller, since there is no Try here.
    ''' </summary>
    Public Sub Carregar(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal tributo As Integer)

        Call limpar()
        'Populando os dados

        Dim DsTributos As New DataSet
        Dim DaTributos As New SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo", conn)
        DaTributos.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        DaTributos.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        DaTributos.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo

        DaTributos.Fill(DsTributos)
        Dim Lixo As DataRow

        Lixo = DsTributos.Tables(0).Rows(0)

        FrmTributos.TxtExercicio.Text = Lixo("exercicio").ToString
        ' Combo boxes are set through SelectedValue, which looks the value up among the items
        ' bound by the matching Alimenta method, so those lists need to be loaded before a record
        ' is shown.
        FrmTributos.CmbSistema.SelectedValue = Lixo("sistema").ToString
        FrmTributos.TxtTributo.Text = Lixo("tributo").ToString

        If Not IsDBNull(Lixo("descricao").ToString) Then
            FrmTributos.TxtDescricao.Text = Lixo("descricao").ToString
        Else
            FrmTributos.TxtDescricao.Text = ""
        End If
        If Not IsDBNull(Lixo("plano")) Then
            FrmTributos.CmbPlano.SelectedValue = Lixo("plano").ToString
        End If
        FrmTributos.TxtValor.Text = Lixo("valor").ToString
        If Not IsDBNull(Lixo("lei").ToString) Then
            FrmTributos.TxtLei.Text = Lixo("lei").ToString
        Else
            FrmTributos.TxtLei.Text = ""
        End If
        If Not IsDBNull(Lixo("correcao")) Then
            FrmTributos.CmbCorrecao.SelectedValue = Lixo("correcao").ToString
        End If
        If Not IsDBNull(Lixo("multa")) Then
            FrmTributos.CmbMulta.SelectedValue = Lixo("multa").ToString
        End If
        If Not IsDBNull(Lixo("juros")) Then
            FrmTributos.CmbJuros.SelectedValue = Lixo("juros").ToString
        End If
        If Not IsDBNull(Lixo("correcao_Div")) Then
            FrmTributos.CmbCorrecao_Div.SelectedValue = Lixo("correcao_Div").ToString
        End If
        If Not IsDBNull(Lixo("multa_Div")) Then
            FrmTributos.CmbMulta_Div.SelectedValue = Lixo("multa_Div").ToString
        End If
        If Not IsDBNull(Lixo("juros_Div")) Then
            FrmTributos.CmbJuros_Div.SelectedValue = Lixo("juros_Div").ToString
        End If
        If Not IsDBNull(Lixo("dividaativa")) Then
            FrmTributos.CmbDividaAtiva.SelectedValue = Lixo("dividaativa").ToString
        End If
        If Not IsDBNull(Lixo("honorario")) Then
            FrmTributos.CmbHonorario.SelectedValue = Lixo("honorario").ToString
        Else
            FrmTributos.CmbHonorario.SelectedValue = -1
        End If
        If Not IsDBNull(Lixo("id_tipo_arrecadacao")) Then
            FrmTributos.CmbArrecadacao.SelectedValue = Lixo("id_tipo_arrecadacao").ToString
        Else
            FrmTributos.CmbArrecadacao.SelectedValue = -1
        End If
    End Sub
    ''' <summary>
    ''' Resets every form field: the year box to WkExercicio, text boxes to empty, the value box to
    ''' "0,00", and each combo to no selection through SelectedIndex -1. Carregar and every Move
    ''' method call it first.
    ''' </summary>
    Public Sub limpar()

        FrmTributos.TxtExercicio.Text = WkExercicio
        FrmTributos.CmbSistema.SelectedIndex = -1
        FrmTributos.CmbArrecadacao.SelectedIndex = -1
        FrmTributos.TxtTributo.Text = ""
        FrmTributos.TxtDescricao.Text = ""
        FrmTributos.CmbPlano.SelectedIndex = -1
        FrmTributos.TxtValor.Text = "0,00"
        FrmTributos.TxtLei.Text = ""
        FrmTributos.CmbCorrecao.SelectedIndex = -1
        FrmTributos.CmbMulta.SelectedIndex = -1
        FrmTributos.CmbJuros.SelectedIndex = -1
        FrmTributos.CmbCorrecao_Div.SelectedIndex = -1
        FrmTributos.CmbMulta_Div.SelectedIndex = -1
        FrmTributos.CmbJuros_Div.SelectedIndex = -1
        FrmTributos.CmbDividaAtiva.SelectedIndex = -1
        FrmTributos.CmbHonorario.SelectedIndex = -1

    End Sub
    ''' <summary>
    ''' Binds grid to the records of year parametro. An empty parametro1 lists the whole year in key
    ''' order; otherwise only records whose description contains parametro1 anywhere are listed,
    ''' sorted by description, so "agua" is searched as %agua%. A Nothing parametro1 counts as
    ''' empty, because VB compares Nothing as equal to "".
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal parametro As Integer, ByVal parametro1 As String)
        Try
            Dim Ds As New DataSet

            Dim SQL As String

            If parametro1 = "" Then
                SQL = "SELECT * FROM tb_tributos WHERE exercicio = " & parametro & " ORDER BY sistema,tributo"
            Else
                SQL = "SELECT * FROM tb_tributos WHERE exercicio = " & parametro & " and descricao LIKE @nome ORDER BY descricao"
            End If

            Dim SqlComando As New SqlCommand(SQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                If parametro1 <> "" Then
                    ' The search text travels as a parameter, so quotes in it reach LIKE as data,
                    ' but % and _ typed by the user still act as wildcards.
                    SqlComando.Parameters.Add("nome", SqlDbType.VarChar).Value = "%" & parametro1 & "%"
                End If
                Dim Da As New SqlDataAdapter(SqlComando)

                Ds.EnforceConstraints = False

                Da.Fill(Ds)

            Catch eBD As OleDbException
                Throw New Exception("Erro BD : " + eBD.Message)

            Catch ex As Exception
                ' Errors other than the one rethrown above are shown to the user, and the method
                ' then goes on to bind whatever the DataSet holds.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                SqlComando.Dispose()

            End Try
            ' Preencher Grid de modo simplificado
            grid.DataSource = Ds
            ' A DataSet used as DataSource needs DataMember to name the table, and ToString of a
            ' DataTable returns its TableName.
            grid.DataMember = Ds.Tables(0).ToString
            ' The three narrow widths go to the first three columns, which, by the column order
            ' Gravar's INSERT relies on, are exercicio, sistema and tributo. The outer Catch
            ' silently drops failures here, such as a DataSet left without a table.
            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 55
            grid.Columns(2).Width = 55

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binds CmbArrecadacao to collection types whose inativo is null or 'N'. Each item shows bank
    ''' code, bank description and type joined by dashes, and its value is the type id that Gravar
    ''' stores as id_tipo_arrecadacao. The inner join leaves out types with no matching bank, and a
    ''' saved record whose type is now inactive finds no item for Carregar to select.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim adaptador As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where tb_tipo_arrecadacao.inativo is null or tb_tipo_arrecadacao.inativo = 'N' order by tb_cadbanc.descricao", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbArrecadacao.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmTributos.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    Public Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole system description. The value is codigo, which is
            ' what Gravar stores in sistema.
            Dim adaptador As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbSistema.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbSistema.DisplayMember = "coluna12"
            FrmTributos.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Binds CmbPlano to the tb_planolocal rows of the given year, joined to tb_planodecontas on
    ''' both id and exercicio so that only entries of the same year pair up. Each item shows the
    ''' account code and description, cut to 10 and 100 characters by the casts, and its value is
    ''' tb_planolocal.id, which Carregar matches against the plano column. Errors are shown in a
    ''' message box.
    ''' </summary>
    Public Sub AlimentaPlanos(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbPlano.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbPlano.DisplayMember = "descri"
            FrmTributos.CmbPlano.ValueMember = "id"
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Runs the same query as AlimentaPlanos and binds the result to CmbHonorario, but errors are
    ''' swallowed without notice. Each loader builds its own DataSet, so each combo keeps its own
    ''' binding position; if one view were shared, the selections of those combos would move
    ''' together.
    ''' </summary>
    Public Sub AlimentaHonorario(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbHonorario.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbHonorario.DisplayMember = "descri"
            FrmTributos.CmbHonorario.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same list as AlimentaPlanos, bound to CmbCorrecao through its own DataSet; a failure leaves
    ''' the combo as it was, with no message.
    ''' </summary>
    Public Sub AlimentaCorrecao(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbCorrecao.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbCorrecao.DisplayMember = "descri"
            FrmTributos.CmbCorrecao.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same list as AlimentaPlanos, bound to CmbMulta; failures are swallowed silently.
    ''' </summary>
    Public Sub AlimentaMulta(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbMulta.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbMulta.DisplayMember = "descri"
            FrmTributos.CmbMulta.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same list as AlimentaPlanos, bound to CmbJuros; failures are swallowed silently.
    ''' </summary>
    Public Sub AlimentaJuros(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbJuros.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbJuros.DisplayMember = "descri"
            FrmTributos.CmbJuros.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same list as AlimentaPlanos, bound to CmbMulta_Div, whose value Gravar saves as multa_div;
    ''' failures are swallowed silently.
    ''' </summary>
    Public Sub AlimentaMultaDiv(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbMulta_Div.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbMulta_Div.DisplayMember = "descri"
            FrmTributos.CmbMulta_Div.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same list as AlimentaPlanos, bound to CmbJuros_Div, whose value Gravar saves as juros_div;
    ''' failures are swallowed silently.
    ''' </summary>
    Public Sub AlimentaJurosDiv(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbJuros_Div.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbJuros_Div.DisplayMember = "descri"
            FrmTributos.CmbJuros_Div.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same list as AlimentaPlanos, bound to CmbCorrecao_Div, whose value Gravar saves as
    ''' correcao_div; failures are swallowed silently.
    ''' </summary>
    Public Sub AlimentaCorrecaoDiv(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbCorrecao_Div.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbCorrecao_Div.DisplayMember = "descri"
            FrmTributos.CmbCorrecao_Div.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same list as AlimentaPlanos, bound to CmbDividaAtiva, whose value Gravar saves as
    ''' dividaativa; failures are swallowed silently.
    ''' </summary>
    Public Sub AlimentaDividaAtiva(ByVal exercicio As Integer)
        Try
            Dim adaptador As New SqlDataAdapter("select tb_planolocal.id as id,tb_planolocal.id_planodecontas,(cast(tb_planodecontas.codigo as VARCHAR(10)) + ' - ' + cast(tb_planodecontas.descricao as VARCHAR(100))) as descri,tb_planolocal.exercicio,tb_planodecontas.exercicio,tb_planolocal.descricao from tb_planolocal inner join tb_planodecontas on tb_planolocal.id_planodecontas = tb_planodecontas.id and tb_planolocal.exercicio = tb_planodecontas.exercicio where tb_planolocal.exercicio = " & exercicio & "" & "", conn)
            Dim Ds As New DataSet
            adaptador.Fill(Ds)
            FrmTributos.CmbDividaAtiva.DataSource = Ds.Tables(0).DefaultView
            FrmTributos.CmbDividaAtiva.DisplayMember = "descri"
            FrmTributos.CmbDividaAtiva.ValueMember = "id"
        Catch ex As Exception

        End Try

    End Sub


End Class
