' Loads the grid's focused record into objCadLig_Agua, and on New resets status, clears fields and
' fills TxtCadastro with a generated code.
Partial Public Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form

    Public Sub Carregar()
        Try
            ' Val yields 0 for non-numeric text, such as "abc"; if no cell value comes back,
            ' ToString throws and the catch shows the message.
            objCadLig_Agua.Carregar(Val(GridView1.GetFocusedRowCellValue("cadastro").ToString))
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
            Exit Sub
        End Try
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' "N" marks new-record mode.
        Status = "N"
        WIContribAnterior = 0
        objCadLig_Agua.limpar("S")
        BotaoNovoAlterar(ToolBotoes, Frame)
        Tbeneficios.Clear()
        TxtCadastro.Text = objCadLig_Agua.codigoautomatico()
        TxtCadastro.Focus()
    End Sub
End Class
