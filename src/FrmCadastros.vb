''' <summary>
''' Loads one taxpayer's registrations and routes the selected one to other forms. On load, the
''' water loader always runs on objCadastros, and the IPTU, ISS and road loaders also run unless
''' wkUsuarioAgua is "Sim". Each loader gets the taxpayer number from the hidden TxtContribuinte.
''' Every button reads the sistema and cadastro cells of the grid's current row, copies them into
''' another form's text boxes, and shows that form modally. The caller must fill the hidden
''' TxtContribuinte, TxtSistema and TxtCadastro before the form is shown, because Load reads them.
''' </summary>
Public Class FrmCadastros
    ''' <summary>
    ''' Every loader call and the direct lookup go through this one instance, which is created
    ''' together with the form.
    ''' </summary>
    Protected objCadastros As New dbCadastros

    ''' <summary>
    ''' Runs once, when the form is first shown, so text placed in the hidden boxes later has no
    ''' effect here.
    ''' </summary>
    Private Sub FrmCadastros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If wkUsuarioAgua = "Sim" Then
            'Gerua apenas Cadastro de Agua
            objCadastros.GerarCadastrosAgua(TxtContribuinte.Text)
        Else
            'Gerar Cadastros de todos os sistemas
            objCadastros.GerarCadastrosAgua(TxtContribuinte.Text)
            ' These three loaders run only when wkUsuarioAgua is not exactly "Sim".
            objCadastros.GerarCadastrosIPTU(TxtContribuinte.Text)
            objCadastros.GerarCadastrosISS(TxtContribuinte.Text)
            objCadastros.GerarCadastrosEstrada(TxtContribuinte.Text)
        End If

        'Se o usuário digitar no cadastro o sistema e o número do cadastro, deverá ser aberto automaticamente

        If TxtSistema.Text <> "" And TxtCadastro.Text <> "" Then

            ' The lookup runs only after the loaders, and only when both boxes are non-empty.
            ' Filling just one of them does nothing.
            objCadastros.BuscaCadastro(TxtSistema.Text, TxtCadastro.Text)

        End If

    End Sub

    ''' <summary>
    ''' Picks the form to open from the system code: 1 water, 2 IPTU, 3 or 4 fiscal, 5 road. Any
    ''' other code opens nothing and shows no message.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim W_sistema As Integer = 0, W_cadastro As Double = 0

        ' Opening is refused whenever the form was started with a system and registration preset.
        If TxtSistema.Text <> "" And TxtCadastro.Text <> "" Then
            MsgBox("Opção Inválida no momento!")
            Exit Sub
        End If

        ' AllowUserToAddRows is False, so there is no placeholder row, and a count above zero
        ' means real rows exist.
        If GridItens.Rows.Count > 0 Then
            ' Value is an Object converted implicitly. A cell that holds non-numeric text throws
            ' here.
            W_sistema = GridItens.CurrentRow.Cells("sistema").Value
            W_cadastro = GridItens.CurrentRow.Cells("cadastro").Value

            If W_sistema = 1 Then
                ' The Double is turned back into text, for example 1234.0 becomes "1234".
                FrmCadlig_Agua.TxtCadastro.Text = W_cadastro
                FrmCadlig_Agua.TxtConsulta.Text = "S"


                FrmCadlig_Agua.ShowDialog()
            End If

            If W_sistema = 2 Then
                'IPTU
                FrmCadastro_Iptu.TxtCadastro.Text = W_cadastro
                FrmCadastro_Iptu.TxtExercicio.Text = WkExercicio
                FrmCadastro_Iptu.txtconsulta.Text = "S"


                FrmCadastro_Iptu.ShowDialog()
            End If

            ' Codes 3 and 4 both open the same fiscal form.
            If W_sistema = 3 Or W_sistema = 4 Then
                'ISS/Vigilancia
                FrmCadastro_Fiscal.TxtCadastro.Text = W_cadastro
                FrmCadastro_Fiscal.TxtConsulta.Text = "S"

                FrmCadastro_Fiscal.ShowDialog()
            End If

            If W_sistema = 5 Then
                FrmCadastro_Estrada.TxtCadastro.Text = W_cadastro
                FrmCadastro_Estrada.TxtConsulta.Text = "S"

                FrmCadastro_Estrada.ShowDialog()
            End If

        Else
            MsgBox("Nenhum Cadastro Selecionado para Abertura!")
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'Certidão Negativa
        Dim W_sistema As Integer = 0, W_cadastro As Double = 0


        If GridItens.Rows.Count > 0 Then
            W_sistema = GridItens.CurrentRow.Cells("sistema").Value
            W_cadastro = GridItens.CurrentRow.Cells("cadastro").Value

            FrmCertidaoNegativa.TxtExercicio.Text = WkExercicio
            FrmCertidaoNegativa.TxtCadastro.Text = W_cadastro
            ' Unlike opening a record, this passes the system code itself in TxtConsulta, for
            ' example 2 becomes "2".
            FrmCertidaoNegativa.TxtConsulta.Text = W_sistema

            FrmCertidaoNegativa.ShowDialog()

        Else
            MsgBox("Nenhum Cadastro Selecionado para Emissão da Certidão Negativa!")
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim W_sistema As Integer = 0, W_cadastro As Double = 0


        If GridItens.Rows.Count > 0 Then
            W_sistema = GridItens.CurrentRow.Cells("sistema").Value
            W_cadastro = GridItens.CurrentRow.Cells("cadastro").Value

            FrmConsulta_Valores.TxtCadastro.Text = W_cadastro
            FrmConsulta_Valores.TxtConsulta.Text = W_sistema
            FrmConsulta_Valores.TxtContribuinte.Text = TxtContribuinte.Text
            ' The taxpayer goes into both the text box and the combo's selected value, so both
            ' show the same person.
            FrmConsulta_Valores.CmbContribuinte.SelectedValue = CInt(Val(TxtContribuinte.Text))

            FrmConsulta_Valores.ShowDialog()

        Else
            MsgBox("Nenhum Cadastro Selecionado para Consulta de Débitos!")
        End If
    End Sub

    Private Sub BtValorVenal_Click(sender As Object, e As EventArgs) Handles BtValorVenal.Click
        Dim W_sistema As Integer = 0, W_cadastro As Double = 0


        If GridItens.Rows.Count > 0 Then
            W_sistema = GridItens.CurrentRow.Cells("sistema").Value

            ' Only system 2 is accepted, and this is checked before the registration cell is read.
            If W_sistema <> 2 Then
                MsgBox("Sistema Inválido para Emissão da Certidão de Valor Venal!")
                Exit Sub
            End If

            W_cadastro = GridItens.CurrentRow.Cells("cadastro").Value

            FrmCertidaoValorVenal.TxtExercicio.Text = WkExercicio
            FrmCertidaoValorVenal.TxtCadastro.Text = W_cadastro
            FrmCertidaoValorVenal.TxtConsulta.Text = W_sistema

            FrmCertidaoValorVenal.ShowDialog()

        Else
            MsgBox("Nenhum Cadastro Selecionado para Emissão da Certidão de Valor Venal!")
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim W_sistema As Integer = 0, W_cadastro As Double = 0


        If GridItens.Rows.Count > 0 Then
            W_sistema = GridItens.CurrentRow.Cells("sistema").Value
            W_cadastro = GridItens.CurrentRow.Cells("cadastro").Value

            ' The payment slip form gets the taxpayer, the registration and the system code
            ' together.
            FrmExtrato_Dam.TxtContribuinte.Text = TxtContribuinte.Text
            FrmExtrato_Dam.TxtCadastro.Text = W_cadastro
            FrmExtrato_Dam.TxtConsulta.Text = W_sistema

            FrmExtrato_Dam.ShowDialog()

        Else
            MsgBox("Nenhum Cadastro Selecionado para Consulta de Débitos!")
        End If
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick

    End Sub
End Class
