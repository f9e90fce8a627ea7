' Keeps one base value per year for the rural roads' charge and lets the screen step through the
' stored years. Valor runs a one-value command with a year parameter on the shared connection and
' always closes it; the count, the delete and the navigation queries all go through it. Each Move
' method asks for the smallest or largest year relative to the current one and passes it to
' Carregar, which fills the form only when that year exists. Gravar chooses between update and
' insert from VerificaChave's count.
Imports System.Data.SqlClient

''' <summary>
''' Data of the rural roads' charge base (FrmValorBase_Estrada): one base value a year in
''' tb_valorbase_estrada, read into and written from the screen's default instance.
''' </summary>
Public Class dbValorBase_Estrada

    ''' <summary>
    ''' ExecuteScalar gives Nothing when no row comes back and DBNull for min or max over no rows.
    ''' The Finally closes the connection even when the command throws.
    ''' </summary>
    Private Function Valor(ByVal sql As String, ByVal exercicio As Object) As Object
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            Return cmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try
    End Function

    Public Sub limpar()
        FrmValorBase_Estrada.TxtExercicio.Text = ""
        FrmValorBase_Estrada.TxtValor_Base.Text = ""
    End Sub

    ''' <summary>How many rows the year has (0 or 1).</summary>
    Public Function VerificaChave(ByVal exercicio As String) As Integer
        ' Valor returns Object; the count is converted implicitly to the Integer return value.
        Return Valor("select count(*) from tb_valorbase_estrada where exercicio = @exercicio", exercicio)
    End Function

    ''' <summary>Saves the year's base value: a new row for a new year, else the year's row changes.</summary>
    Public Sub Gravar(ByVal exercicio As String, ByVal valor_base As String)
        Dim sql As String = "update tb_valorbase_estrada set valor_base = @valor_base where exercicio = @exercicio"
        If VerificaChave(exercicio) = 0 Then sql = "insert into tb_valorbase_estrada (exercicio, valor_base) values (@exercicio, @valor_base)"
        Dim cmd As New SqlCommand(sql, conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        ' CDec parses the text with the current culture, so it reads the number as the screen
        ' shows it. Non-numeric text throws here, before the connection is opened.
        cmd.Parameters.Add("@valor_base", SqlDbType.Decimal).Value = CDec(valor_base)
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    Public Sub DeletaRegistro(ByVal exercicio As String)
        ' The delete runs through ExecuteScalar, and its result is discarded.
        Valor("delete from tb_valorbase_estrada where exercicio = @exercicio", exercicio)
    End Sub

    Public Sub Carregar(ByVal exercicio As Double)
        Dim da As New SqlDataAdapter("select exercicio, valor_base from tb_valorbase_estrada where exercicio = @exercicio", conn)
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        Dim dt As New DataTable
        da.Fill(dt)
        ' An unknown year leaves the form as it is.
        If dt.Rows.Count = 0 Then Exit Sub
        FrmValorBase_Estrada.TxtExercicio.Text = dt.Rows(0)("exercicio").ToString
        ' FormatNumber with 4 decimals shows, for example, 12.5 as 12.5000, using the culture's
        ' separators.
        FrmValorBase_Estrada.TxtValor_Base.Text = FormatNumber(dt.Rows(0)("valor_base"), 4)
    End Sub

    Private Sub Mover(ByVal sql As String, Optional ByVal exercicio As Object = 0)
        Dim ano = Valor(sql, exercicio)
        ' Min or max over no rows returns DBNull, for example MoveProximo on the last year, so the
        ' form stays on the current year. ano is converted implicitly to Carregar's Double.
        If ano IsNot Nothing AndAlso Not IsDBNull(ano) Then Carregar(ano)
    End Sub

    Public Sub MovePrimeiro()
        Mover("select min(exercicio) from tb_valorbase_estrada")
    End Sub

    Public Sub MoveUltimo()
        Mover("select max(exercicio) from tb_valorbase_estrada")
    End Sub

    Public Sub MoveAnterior(ByVal exercicio As String)
        Mover("select max(exercicio) from tb_valorbase_estrada where exercicio < @exercicio", exercicio)
    End Sub

    Public Sub MoveProximo(ByVal exercicio As String)
        Mover("select min(exercicio) from tb_valorbase_estrada where exercicio > @exercicio", exercicio)
    End Sub

    ''' <summary>Every year with its base value, for the search panel.</summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView)
        Dim da As New SqlDataAdapter("select exercicio as Exercício, valor_base as [Valor Base] from tb_valorbase_estrada order by exercicio", conn)
        Dim dt As New DataTable
        da.Fill(dt)
        grid.DataSource = dt
        ' N4 shows the base value with four decimals, matching Carregar.
        grid.Columns(1).DefaultCellStyle.Format = "N4"
    End Sub

End Class
