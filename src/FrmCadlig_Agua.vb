Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient



Partial Public Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtNomeImob As System.Windows.Forms.TextBox
    Friend WithEvents TxtContriImob As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cadastro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents endereco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents DtGridConsumo As System.Windows.Forms.DataGridView
    Friend WithEvents exercicio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents leitura As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents consumo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents media As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents anormalidade As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btConsLogr As System.Windows.Forms.Button
    Friend WithEvents BtObservacoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents TxtCodCompromissario As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtCodigo_Beneficio As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtData_Termino As System.Windows.Forms.TextBox
    Friend WithEvents TxtData_Beneficio As System.Windows.Forms.TextBox
    Friend WithEvents TxtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GridBeneficios As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data_beneficio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data_termino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button

    ''' <summary>
    ''' Shared by both methods below: it loads a record in Carregar and clears the form and proposes
    ''' the next code in BtNovo_Click, so it must be assigned before either runs.
    ''' </summary>
    Protected objCadLig_Agua As New dbCadlig_Agua
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Set to "N" when a new record is started; that is the only value the code here gives it.
    ''' </summary>
    Private Status As String

    ''' <summary>
    ''' Must already be a list before BtNovo_Click runs, since Clear is called on it without a
    ''' check.
    ''' </summary>
    Private Tbeneficios As New ArrayList


    Public Sub Carregar()

        Try

            ' Val reads the leading number of the cell text and CInt converts it, so "125" gives
            ' 125, "12a" gives 12 and "" gives 0, and a non-numeric code loads record 0 rather
            ' than failing. If the focused cell value is Nothing, ToString throws and the Catch
            ' below handles it.
            objCadLig_Agua.Carregar(CInt(Val(GridView1.GetFocusedRowCellValue("cadastro").ToString)))


        Catch ex As Exception

            ' Every failure, whether from reading the grid or from the load itself, ends here with
            ' the same fixed message, and the exception details are not shown or kept.
            MsgBox("Erro na Consulta, Informar Norlevo Software")

        End Try

    End Sub



    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click


        ' Status is set first, so it already marks the record as new when the clearing and button
        ' calls below run.
        Status = "N"
        WIContribAnterior = 0

        ' The form is cleared before the code box is filled at the end, so nothing limpar resets
        ' can overwrite the proposed code.
        objCadLig_Agua.limpar("S")
        BotaoNovoAlterar(ToolBotoes, Frame)


        ' Emptying the benefit list keeps benefits from the previously loaded record out of the
        ' new one.
        Tbeneficios.Clear()

        TxtCadastro.Text = objCadLig_Agua.codigoautomatico
        ' Focus moves to the proposed code so the user can accept it or type a different one.
        TxtCadastro.Focus()


    End Sub

End Class
