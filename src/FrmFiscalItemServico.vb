' Maintains the service-item table by group, sub-item and fiscal year in a form where a group code
' text box and a group description combo drive each other and filter the grid. Typing a code and
' leaving the box, or picking from the combo, reloads the grid for that group. Double-clicking a
' grid row copies it into the editors. The save and delete buttons pass those editor values to
' objFiscalItemServico, then reload the grid and call Limpar.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class FrmFiscalItemServico
    ''' <summary>
    ''' Does every lookup, load, save and delete for the form; the form holds no data of its own.
    ''' </summary>
    Protected objFiscalItemServico As New dbFiscalItemServico
    Private Sub TxtGrupo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrupo.TextChanged
        ' Clearing the code also clears the combo selection, so the two controls never show
        ' different groups.
        If TxtGrupo.Text = "" Then
            CmbGrupoDescricao.SelectedValue = -1
        End If
    End Sub

    Private Sub TxtGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrupo.LostFocus
        If TxtGrupo.Text <> "" Then
            ' When the lookup returns an empty string, the combo and grid follow the typed code;
            ' any other result is treated as an unknown group, so the code is cleared and focus
            ' returns to the box.
            Dim WkDescricao As String = CStr(objFiscalItemServico.BuscaGrupo(CDbl(TxtGrupo.Text)))
            If WkDescricao = "" Then
                CmbGrupoDescricao.SelectedValue = CInt(Val(TxtGrupo.Text))
                objFiscalItemServico.AlimentaGrid(GridConsulta, GridView1, TxtGrupo.Text)
            Else
                MsgBox("Grupo não Cadastrado!")
                TxtGrupo.Text = ""
                TxtGrupo.Focus()
            End If
        End If
    End Sub

    Private Sub TxtGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGrupo.KeyPress
        ' ValidaTextBox.SoNumeros returns 0 for rejected keys, and a 0 result discards the
        ' keystroke.
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = CType(ValidaTextBox.SoNumeros(KeyAscii), Short)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FrmFiscalItemServico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Group data is loaded before anything else runs. The fiscal year comes from
        ' CadSis.WkExercicio, and an empty group filter lists items of all groups.
        objFiscalItemServico.AlimentaGrupo()
        objFiscalItemServico.Limpar()
        TxtExercicio.Text = CStr(CadSis.WkExercicio)
        objFiscalItemServico.AlimentaGrid(GridConsulta, GridView1, "")
    End Sub

    Private Sub CmbGrupoDescricao_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbGrupoDescricao.SelectedIndexChanged
        Try
            ' Any exception here, for example from the conversion or from the grid reload, is
            ' ignored so the combo keeps working.
            TxtGrupo.Text = CStr(CmbGrupoDescricao.SelectedValue)
            objFiscalItemServico.AlimentaGrid(GridConsulta, GridView1, TxtGrupo.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbGrupoDescricao_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbGrupoDescricao.TextChanged
        Try
            TxtGrupo.Text = CStr(CmbGrupoDescricao.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CmbGrupoDescricao_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbGrupoDescricao.KeyUp
        ' Pressing Delete clears both the combo and the code box together.
        If e.KeyCode = Keys.Delete Then
            CmbGrupoDescricao.SelectedIndex = -1
            TxtGrupo.Text = ""
        End If
    End Sub

    Private Sub TxtAliquota_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAliquota.TextChanged
        ' Utils.TextBoxMoeda reformats the rate on every change, while the KeyPress handler limits
        ' what can be typed.
        Utils.TextBoxMoeda(TxtAliquota)
    End Sub

    Private Sub TxtSubItemLista_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSubItemLista.TextChanged

    End Sub

    Private Sub TxtSubItemLista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSubItemLista.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = CType(ValidaTextBox.SoNumeros(KeyAscii), Short)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAliquota_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAliquota.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        KeyAscii = CType(ValidaTextBox.SoNumeros(KeyAscii), Short)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim WkRetorno As String = ""
        ' These required fields must hold text before the CInt and CDec conversions below run. The
        ' rate field is not checked here.
        If TxtLeiMunicipal.Text = "" Or TxtGrupo.Text = "" Or CmbGrupoDescricao.Text = "" Or TxtSubItemLista.Text = "" Or TxtDescItemLista.Text = "" Then
            MsgBox("Erro - Favor preencher campos obrigatórios!")
            Exit Sub
        End If
        WkRetorno = CStr(objFiscalItemServico.Gravar(CInt(TxtGrupo.Text), CInt(TxtSubItemLista.Text), TxtDescItemLista.Text, CDec(TxtAliquota.Text), CInt(TxtExercicio.Text), ChIssRetido.Checked, TxtLeiMunicipal.Text))
        ' Gravar signals success with an empty string; any other value means the item was not
        ' saved.
        If WkRetorno <> "" Then
            MsgBox("Erro na gravação do item!")
            Exit Sub
        End If
        ' The grid is reloaded using TxtGrupo before Limpar is called.
        objFiscalItemServico.AlimentaGrid(GridConsulta, GridView1, TxtGrupo.Text)
        objFiscalItemServico.Limpar()
    End Sub

    Private Sub GridView1_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        ' RowHandle 1, 3, 5 and so on, which are the second, fourth and sixth visible rows, get
        ' the alternate colour; even handles keep the default.
        If e.RowHandle Mod 2 = 1 Then  'Linha Impar com um fundo de cor 
            e.Appearance.BackColor = Drawing.Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(211, Byte), Integer))
        End If
    End Sub

    Private Sub GridConsulta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridConsulta.Click

    End Sub

    Private Sub GridConsulta_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridConsulta.DoubleClick
        ' Double-clicking an empty grid does nothing, so Carregar always reads from an existing
        ' focused row.
        If GridView1.RowCount > 0 Then
            Carregar()
        End If
    End Sub
    ''' <summary>
    ''' Copies the focused grid row into the editors. Val turns numeric cells into plain numbers, so
    ''' a cell value of 12 becomes "12". Setting TxtGrupo also moves the combo through the group
    ''' sync handlers. Any failure is shown in a message box, not thrown.
    ''' </summary>
    Public Sub Carregar()
        Try
            TxtExercicio.Text = CStr(Val(GridView1.GetFocusedRowCellValue("Exercicio").ToString))
            TxtGrupo.Text = CStr(Val(GridView1.GetFocusedRowCellValue("Grupo").ToString))
            CmbGrupoDescricao.SelectedValue = CInt(Val(GridView1.GetFocusedRowCellValue("Grupo").ToString))
            TxtSubItemLista.Text = CStr(Val(GridView1.GetFocusedRowCellValue("SubItemLista").ToString))
            TxtDescItemLista.Text = GridView1.GetFocusedRowCellValue("DescItemLista").ToString
            TxtAliquota.Text = GridView1.GetFocusedRowCellValue("Aliquota").ToString
            ' A NULL ISSRetido shows as unchecked; otherwise its text, such as "True", is
            ' converted to Boolean.
            If IsDBNull(GridView1.GetFocusedRowCellValue("ISSRetido")) Then
                ChIssRetido.Checked = False
            Else
                ChIssRetido.Checked = CType(GridView1.GetFocusedRowCellValue("ISSRetido").ToString, Boolean)
            End If
            TxtLeiMunicipal.Text = GridView1.GetFocusedRowCellValue("lei_municipal").ToString
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software - " & ex.Message)
        End Try
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TxtGrupo.Text = "" Or CmbGrupoDescricao.Text = "" Or TxtSubItemLista.Text = "" Or TxtDescItemLista.Text = "" Then
            MsgBox("Registro não encontrado para exclusão!")
            Exit Sub
        End If

        ' The record is deleted by group, sub-item and fiscal year. The description field is
        ' checked above but is not part of the key.
        objFiscalItemServico.DeletaRegistro(CInt(TxtGrupo.Text), CInt(TxtSubItemLista.Text), CInt(TxtExercicio.Text))
        objFiscalItemServico.AlimentaGrid(GridConsulta, GridView1, TxtGrupo.Text)
        objFiscalItemServico.Limpar()
    End Sub
End Class
