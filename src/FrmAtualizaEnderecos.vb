''' <summary>
''' Form for changing the neighbourhood and postal code on records tied to one street code in the
''' Agua, Fiscal or Iptu module. The street code box and the street combo box mirror each other
''' through their change handlers. The chosen code also drives a lookup through
''' objAtualizaEnderecos. A module is picked with radio buttons or pictures, and each pick calls
''' Limpar1. The grid is then loaded and rows are marked before Atualizar is called with the street
''' code and whichever of the two values are checked.
''' </summary>
Public Class FrmAtualizaEnderecos
    ''' <summary>
    ''' Single helper created with the form and shared by every handler, so each call acts on the
    ''' same state.
    ''' </summary>
    Protected objAtualizaEnderecos As New dbAtualizaEnderecos()

    Private Sub FrmAtualizaEnderecos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo box is fed before Limpar runs, so the clear acts on a populated list.
        objAtualizaEnderecos.AlimentaLogradouro()
        objAtualizaEnderecos.Limpar()
    End Sub

    Private Sub btConsLogr_Click(sender As Object, e As EventArgs) Handles btConsLogr.Click
        Dim FrmPesqLogr As New FrmPesquisaLogradouro()
        Dim dr As DialogResult
        Dim wCodLogr As String
        Dim wBairroLogr As String = ""
        Dim wCepLogr As String = ""
        dr = FrmPesqLogr.ShowDialog()
        ' The dialog result in dr is never checked, so a cancelled search is caught only by the
        ' empty code test below.
        wCodLogr = FrmPesqLogr.codContrib
        wBairroLogr = FrmPesqLogr.wBairroLogr
        wCepLogr = FrmPesqLogr.wCepLogr

        ' In VB, Nothing compares equal to "", so a missing or blank code returns focus without
        ' touching the fields.
        If wCodLogr = vbNullString Or wCodLogr = "" Then 'SE NAO SELECIONAR O CODIGO DE LOGRADOURO FICARÁ EM BRANCO
            CmbLogradouro.Focus()
            Exit Sub
        End If

        ' The list is refed before SelectedValue is set, so a street registered inside the dialog
        ' can be selected.
        If FrmPesqLogr.WNOVO = "S" Then objAtualizaEnderecos.AlimentaLogradouro() 'REALIMENTA O COMBOBOX CASO TENHA CADASTRADO UM NOVO LOGRADOURO
        TxtCod_Logradouro.Text = wCodLogr
        ' Val reads leading digits, so "12" selects value 12, and text with no digits gives 0.
        CmbLogradouro.SelectedValue = CInt(Val(wCodLogr))
        TxtBairro.Text = wBairroLogr
        TxtCep.Text = wCepLogr
    End Sub

    Private Sub TxtCod_Logradouro_TextChanged(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.TextChanged
        ' Clearing the code also clears the combo selection, neighbourhood and postal code,
        ' keeping the three fields consistent.
        If TxtCod_Logradouro.Text = "" Then
            CmbLogradouro.SelectedValue = -1
            TxtBairro.Text = ""
            TxtCep.Text = ""
        End If
    End Sub

    Private Sub TxtCod_Logradouro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCod_Logradouro.KeyPress
        Dim iKey As Short
        iKey = Asc(e.KeyChar)
        ' Keys for which SoNumeros returns 0 are marked handled, so the character never reaches
        ' the box.
        iKey = ValidaTextBox.SoNumeros(iKey)
        If iKey = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCod_Logradouro_LostFocus(sender As Object, e As EventArgs) Handles TxtCod_Logradouro.LostFocus
        If TxtCod_Logradouro.Text <> "" Then
            ' Setting SelectedValue here can also raise the combo's change handlers, which write
            ' the code back and repeat the lookup.
            CmbLogradouro.SelectedValue = CInt(Val(TxtCod_Logradouro.Text))
            'VERIFICA SE EXISTE UM BAIRRO CADASTRADO PARA O LOGRADOURO SELECIONADO
            objAtualizaEnderecos.BuscaLogradouroBairro(TxtCod_Logradouro.Text)
        End If
    End Sub

    Private Sub CmbLogradouro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedIndexChanged
        Try
            ' SelectedValue is an Object, so an empty selection can make this conversion throw,
            ' and the Catch drops it with nothing changed.
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
            'VERIFICA SE EXISTE UM BAIRRO CADASTRADO PARA O LOGRADOURO SELECIONADO
            If TxtCod_Logradouro.Text <> "" Then
                ' The lookup runs only when the conversion produced a code.
                objAtualizaEnderecos.BuscaLogradouroBairro(TxtCod_Logradouro.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbLogradouro_TextChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.TextChanged
        Try
            TxtCod_Logradouro.Text = CmbLogradouro.SelectedValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CmbLogradouro_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbLogradouro.SelectedValueChanged
        Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim WModulo As String = ""
        ' When several radios are checked, the last matching test sets the module.
        If RaAgua.Checked Then WModulo = "Agua"
        If RaFiscal.Checked Then WModulo = "Fiscal"
        If RaIptu.Checked Then WModulo = "Iptu"
        If RaRural.Checked Then WModulo = "Rural"

        ' Rural and an empty code never load the grid, so the button then does nothing.
        If TxtCod_Logradouro.Text <> "" And WModulo <> "Rural" Then
            objAtualizaEnderecos.AlimentaGrid(GridContribuinte, GridView1, TxtCod_Logradouro.Text, WModulo)
        End If
    End Sub

    Private Sub ChTodos_Click(sender As Object, e As EventArgs) Handles ChTodos.Click
        ' Passes the checkbox state through, so one click marks or unmarks every row at once.
        objAtualizaEnderecos.marcartodos(ChTodos.Checked)
    End Sub

    Private Sub PicAgua_Click(sender As Object, e As EventArgs) Handles PicAgua.Click
        RaAgua.Checked = True
        ' Each picture checks its radio and clears like a direct radio click does.
        objAtualizaEnderecos.Limpar1()
    End Sub

    Private Sub PicFiscal_Click(sender As Object, e As EventArgs) Handles PicFiscal.Click
        RaFiscal.Checked = True
        objAtualizaEnderecos.Limpar1()
    End Sub

    Private Sub PicIptu_Click(sender As Object, e As EventArgs) Handles PicIptu.Click
        RaIptu.Checked = True
        objAtualizaEnderecos.Limpar1()
    End Sub

    Private Sub PicEstrada_Click(sender As Object, e As EventArgs) Handles PicEstrada.Click
        RaRural.Checked = True
        objAtualizaEnderecos.Limpar1()
    End Sub

    Private Sub RaAgua_CheckedChanged(sender As Object, e As EventArgs) Handles RaAgua.CheckedChanged
    End Sub

    Private Sub RaAgua_Click(sender As Object, e As EventArgs) Handles RaAgua.Click
        objAtualizaEnderecos.Limpar1()
    End Sub

    Private Sub RaFiscal_CheckedChanged(sender As Object, e As EventArgs) Handles RaFiscal.CheckedChanged
    End Sub

    Private Sub RaFiscal_Click(sender As Object, e As EventArgs) Handles RaFiscal.Click
        objAtualizaEnderecos.Limpar1()
    End Sub

    Private Sub RaIptu_CheckedChanged(sender As Object, e As EventArgs) Handles RaIptu.CheckedChanged
    End Sub

    Private Sub RaIptu_Click(sender As Object, e As EventArgs) Handles RaIptu.Click
        objAtualizaEnderecos.Limpar1()
    End Sub

    Private Sub RaRural_CheckedChanged(sender As Object, e As EventArgs) Handles RaRural.CheckedChanged
    End Sub

    Private Sub RaRural_Click(sender As Object, e As EventArgs) Handles RaRural.Click
        objAtualizaEnderecos.Limpar1()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim wCEP As String = ""
        Dim wBairro As String = ""
        Dim wModulo As String = ""
        Dim WMSG As String = ""
        If RaAgua.Checked Then wModulo = "Agua"
        If RaFiscal.Checked Then wModulo = "Fiscal"
        If RaIptu.Checked Then wModulo = "Iptu"
        If RaRural.Checked Then wModulo = "Rural"

        ' At least one of the two fields must be chosen before anything else is checked.
        If ChBairro.Checked = False And ChCEP.Checked = False Then
            MsgBox("Favor selecionar algum item para atualização!")
            Exit Sub
        End If

        If objAtualizaEnderecos.ContarSelecao = 0 Then
            MsgBox("Nenhum registro selecionado para atualização!")
            Exit Sub
        End If

        ' A checked field with a blank box still sends "", so the value passed is empty, not
        ' absent.
        If (ChBairro.Checked = True) And (TxtBairro.Text <> "") Then
            wBairro = TxtBairro.Text
        End If

        If (ChCEP.Checked = True) And (TxtCep.Text <> "") Then
            wCEP = TxtCep.Text
        End If

        ' The button is disabled and the loading picture is shown and refreshed before Atualizar
        ' runs on the UI thread. Without Refresh the picture would not paint until the update
        ' finished.
        Button2.Enabled = False
        PictureCarregando.Visible = True
        PictureCarregando.Refresh()

        'FAZ ATUALIZAÇÃO
        'CHAMA A ROTINA PARA ALTERAR O BAIRRO CEP NO CADASTRO DO CONTRIBUINTE
        WMSG = objAtualizaEnderecos.Atualizar(wModulo, TxtCod_Logradouro.Text, wBairro, wCEP)

        ' Only an empty return counts as success, and a non-empty message produces no box here.
        If WMSG = "" Then
            MsgBox("Operação Concluída!")
        End If

        ' The button and indicator are restored whatever Atualizar returned.
        Button2.Enabled = True
        PictureCarregando.Visible = False
        PictureCarregando.Refresh()
    End Sub
End Class
