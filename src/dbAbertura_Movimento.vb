Imports System.Data.SqlClient

''' <summary>
''' Opening of the day's cash movement (FrmAbertura_Movimento): a new tb_movimento row with its
''' opening date and user. The open movement is the one without a closing date.
''' </summary>
Public Class dbAbertura_Movimento

    Public Sub Limpar()
        FrmAbertura_Movimento.TxtMovimento.Text = ""
        FrmAbertura_Movimento.TxtUsuario_Abertura.Text = WkUsuario
        FrmAbertura_Movimento.TxtData_Abertura.Value = Today
    End Sub

    ''' <summary>
    ''' The number the new movement will take: one after the highest so far.
    ''' </summary>
    Public ReadOnly Property BuscaMovimento As String
        Get
            Dim cmd As New SqlCommand("select isnull(max(movimento), 0) + 1 from tb_movimento", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim numero As Integer = cmd.ExecuteScalar()
            conn.Close()
            Return Format(numero, "000000")
        End Get
    End Property

    ''' <summary>
    ''' How many movements are still open (no closing date); a new one is opened only at 0.
    ''' </summary>
    Public ReadOnly Property VerificaAberturaDuplicada As Integer
        Get
            Dim cmd As New SqlCommand("select count(*) from tb_movimento where data_fechamento is null", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar()
            conn.Close()
            Return qtd
        End Get
    End Property

    ''' <summary>
    ''' Writes the movement opened on data_abertura by the user; the number the database gives it
    ''' becomes the program's current movement (WkCodigoMovimento), which the settlements record.
    ''' </summary>
    Public Sub Gravar(ByVal movimento As String, ByVal data_abertura As String, ByVal usuario As Integer)
        Dim cmd As New SqlCommand("INSERT INTO tb_movimento (data_abertura, usuario_abertura) VALUES (@data_abertura, @usuario); SELECT SCOPE_IDENTITY()", conn)
        cmd.Parameters.Add("@data_abertura", SqlDbType.DateTime).Value = CDate(data_abertura)
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = usuario
        If conn.State = ConnectionState.Closed Then conn.Open()
        WkCodigoMovimento = CInt(cmd.ExecuteScalar())
        conn.Close()
    End Sub

End Class
