''' <summary>
''' Form for maintaining fiscal item groups. The save and delete buttons check the group code and
''' description boxes, convert the code to an integer and call the shared objFiscalGrupoItem to
''' write or remove the record, then reload the grid and call Limpar. Double-clicking a grid row
''' copies its grupo and descricaogrupo values back into the boxes through Carregar.
''' </summary>
Public Class FrmFiscalGrupoItem
    Protected objFiscalGrupoItem As New dbFiscalGrupoItem

    Private Sub FrmFiscalGrupoItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objFiscalGrupoItem.Limpar()
        objFiscalGrupoItem.AlimentaGrid(GridConsulta, GridView1)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim resposta As String = ""
        ' Or evaluates both tests, and a blank code or a blank description stops the save before
        ' any conversion.
        If TxtGrupo.Text = "" Or TxtDescricaoGrupo.Text = "" Then
            MsgBox("Erro - Favor preencher campos obrigatórios!")
            Exit Sub
        End If
        Dim codigo As Integer
        Try
            codigo = CInt(TxtGrupo.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox("Erro - Código do grupo inválido!")
            Exit Sub
        End Try
        ' The code treats an empty returned string as success, and only then reloads the grid and
        ' calls Limpar.
        resposta = objFiscalGrupoItem.Gravar(codigo, TxtDescricaoGrupo.Text)
        If resposta <> "" Then
            MsgBox("Erro na gravação do item!")
        Else
            objFiscalGrupoItem.AlimentaGrid(GridConsulta, GridView1)
            objFiscalGrupoItem.Limpar()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If TxtGrupo.Text = "" Or TxtDescricaoGrupo.Text = "" Then
            MsgBox("Registro não encontrado para exclusão!")
            Exit Sub
        End If
        Dim codigo As Integer
        Try
            codigo = CInt(TxtGrupo.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MsgBox("Erro - Código do grupo inválido!")
            Exit Sub
        End Try
        ' The delete result is not checked, so the grid is reloaded and Limpar called either way.
        objFiscalGrupoItem.DeletaRegistro(codigo)
        objFiscalGrupoItem.AlimentaGrid(GridConsulta, GridView1)
        objFiscalGrupoItem.Limpar()
    End Sub


    'Metodo que carrega os campos citados abaixo de acordo com o CODIGO da linha selecionada no Grid
    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick
        ' An empty grid has no focused row to read, so Carregar runs only when rows exist.
        If GridView1.RowCount > 0 Then
            Carregar()
        End If
    End Sub


    'Realiza a carga de um objeto de um coluna para um campo.
    Sub Carregar()
        Try
            ' Val reads the leading number of the cell text, so "15" becomes 15, which is then
            ' converted back to text for the box.
            TxtGrupo.Text = Val(GridView1.GetFocusedRowCellValue("grupo").ToString)
            TxtDescricaoGrupo.Text = GridView1.GetFocusedRowCellValue("descricaogrupo").ToString
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Nortec Sistemas")
        End Try

    End Sub

End Class
