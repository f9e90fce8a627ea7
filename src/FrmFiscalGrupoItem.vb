Imports MySql.Data.MySqlClient
Imports System.Drawing.Drawing2D
Public Class FrmFiscalGrupoItem
    ''' <summary>
    ''' One shared instance serves the load, save and delete handlers, so grid refresh and Limpar
    ''' always go through the same object.
    ''' </summary>
    Protected objFiscalGrupoItem As New dbFiscalGrupoItem

    Private Sub FrmFiscalGrupoItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objFiscalGrupoItem.Limpar()
        objFiscalGrupoItem.AlimentaGrid(GridConsulta, GridView1)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim vRetorno As String = ""

        ' Code and description are both required before saving; the code text is then converted
        ' with CInt.
        If TxtGrupo.Text = "" Or TxtDescricaoGrupo.Text = "" Or Not Integer.TryParse(TxtGrupo.Text, Nothing) Then
            MsgBox("Erro - Favor preencher campos obrigatórios!")
            Exit Sub
        End If

        vRetorno = objFiscalGrupoItem.Gravar(CInt(TxtGrupo.Text), TxtDescricaoGrupo.Text)

        ' Gravar signals failure with a non-empty string; on failure the grid is not reloaded and
        ' Limpar is not called, so the typed values stay for another try.
        If vRetorno <> "" Then
            MsgBox("Erro na gravação do item!")
            Exit Sub
        End If

        objFiscalGrupoItem.AlimentaGrid(GridConsulta, GridView1)

        objFiscalGrupoItem.Limpar()


    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' Both fields are normally filled by double-clicking a row; only the code is passed to
        ' DeletaRegistro.
        If TxtGrupo.Text = "" Or TxtDescricaoGrupo.Text = "" Or Not Integer.TryParse(TxtGrupo.Text, Nothing) Then
            MsgBox("Registro não encontrado para exclusão!")
            Exit Sub
        End If

        objFiscalGrupoItem.DeletaRegistro(CInt(TxtGrupo.Text))

        objFiscalGrupoItem.AlimentaGrid(GridConsulta, GridView1)

        objFiscalGrupoItem.Limpar()

    End Sub

    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick
        ' The RowCount check keeps Carregar from reading a focused row in an empty grid.
        If GridView1.RowCount > 0 Then
            Carregar()
        End If
    End Sub
    Sub Carregar()
        Try


            ' Val reads the cell text as a number, so "0012" is shown as 12.
            TxtGrupo.Text = Val(GridView1.GetFocusedRowCellValue("grupo").ToString)
            TxtDescricaoGrupo.Text = GridView1.GetFocusedRowCellValue("descricaogrupo").ToString


        Catch ex As Exception
            ' Any failure reading the focused row ends here with a message instead of an unhandled
            ' exception.
            MsgBox("Erro na Consulta, Informar Northwind Sistemas")
        End Try
    End Sub

End Class
