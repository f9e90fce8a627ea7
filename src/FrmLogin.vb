' Login form: on load it checks the startup parameters and the database connection, then
' authenticates the user when Enter is pressed in the password box. On success it opens the main
' MDI window for the typed fiscal year. Every database check goes through the single dbLogin
' instance, and the results land in the Wk variables that the main window relies on.
Imports Arrecadacao.CrtlLogin.Cls_Login

Public Class FrmLogin
    Protected objLogin As New dbLogin()
    Public Sub New()

        ' Esta chamada é necessária pelo Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Company data for the typed year is loaded before WkExercicio is set and MdiPrincipal is
    ''' shown.
    ''' </summary>
    Protected Sub Abertura()
        objLogin.BuscaDadosEmpresa(TxtExercicio.Text)
        WkExercicio = TxtExercicio.Text

        MdiPrincipal.Show()
    End Sub
    Protected Sub AberturaUser()
        FrmUsuario.Show()

    End Sub

    Protected Sub AberturaEmpresa()
        FrmEmpresa.Show()
    End Sub

    Private Sub TxtUsuario_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtUsuario.KeyUp

        If e.KeyCode = Keys.Enter Then
            ' A simulated Tab makes Enter move focus on to the next field.
            SendKeys.Send("{TAB}") : Exit Sub
        End If
    End Sub

    Private Sub TxtSenha_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtSenha.KeyUp

        If e.KeyCode = Keys.Enter Then

            ' Enter does nothing unless both the user and password fields are filled.
            If TxtUsuario.Text <> "" And TxtSenha.Text <> "" Then
                With objLogin
                    ' A True result stops the login and sends the user to register an
                    ' administrator instead.
                    If .VerificaUsuarios() = True Then
                        MsgBox("Favor Cadastrar um usuário administrador no sistema!")
                        AberturaUser()
                        Exit Sub
                    End If

                    If .VerificaLogin(TxtUsuario.Text, TxtSenha.Text) = True Then
                        WkUsuario = TxtUsuario.Text

                        ' The return value of this call is ignored.
                        .VerificaUsuarioAgua(TxtUsuario.Text, TxtSenha.Text)


                        ' Non-administrators lose the Users menu and get a form-control string
                        ' from VerificaControleFormulario. Administrators lose the change-user
                        ' item and get an empty string.
                        If .VerificaAdm(TxtUsuario.Text, TxtSenha.Text) = False Then
                            MdiPrincipal.UsuáriosToolStripMenuItem.Visible = False
                            WkControlaFormulario = .VerificaControleFormulario(WkCodUsuario)
                        Else
                            MdiPrincipal.AlterarUsuárioToolStripMenuItem.Visible = False
                            WkControlaFormulario = ""

                        End If

                        ' A True result means the company is missing for this year, so the user is
                        ' asked whether to duplicate it.
                        If .VerificaExercicioEmpresa(TxtExercicio.Text) = False Then
                            Abertura() : Me.Close()
                            Exit Sub
                        Else
                            ' Yes duplicates the previous year and rebuilds indexes before
                            ' opening. No opens the company form and leaves this login form open.
                            If MsgBox("Empresa não cadastrada para o exercício informado, deseja duplicar os dados do exercício anterior?", vbYesNo) = MsgBoxResult.Yes Then
                                .DuplicarEmpresa(TxtExercicio.Text)
                                .GerarIndice(TxtExercicio.Text)
                                Abertura() : Me.Close()
                                Exit Sub
                            Else
                                AberturaEmpresa()
                            End If

                        End If


                    Else
                        MsgBox("Usuário ou Senha Inválido!")
                        TxtUsuario.Focus()
                        Exit Sub
                    End If
                End With
            End If
        End If
    End Sub

    Private Sub FrmLogin_Activated(sender As Object, e As EventArgs) Handles Me.Activated


    End Sub

    Private Sub FrmLogin_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' End terminates the whole application, not just this form.
        If e.KeyCode = Keys.Escape Then End
    End Sub

    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim buscaparametro As String = ""

        TxtExercicio.Text = Year(Now)


        ' "Erro" from either the parameter load or the connection sends the user to the initial
        ' configuration form.
        buscaparametro = busca_parametros_inicial()
        If buscaparametro = "Erro" Then
            FrmConfiguracaoInicial.Show() : Me.Close() : Exit Sub
        Else

            buscaparametro = objLogin.Conexao()
            If buscaparametro = "Erro" Then
                FrmConfiguracaoInicial.Show() : Me.Close() : Exit Sub
            Else
                objLogin.VerificaEmpresa()
            End If
        End If

    End Sub


    Private Sub TxtExercicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtExercicio.KeyPress
        Dim nTecla As Int16
        nTecla = Asc(e.KeyChar)
        ' A return of 0 from SoNumeros rejects the key, and Handled stops the character from
        ' appearing.
        nTecla = ValidaTextBox.SoNumeros(nTecla)

        If nTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtExercicio_LostFocus(sender As Object, e As EventArgs) Handles TxtExercicio.LostFocus

        ' Only four-character years pass, so "24" is refused and focus returns to the field.
        If TxtExercicio.Text = "" Or Len(TxtExercicio.Text) <> 4 Then
            MsgBox("Exercício Inválido!")
            TxtExercicio.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub TxtSenha_TextChanged(sender As Object, e As EventArgs) Handles TxtSenha.TextChanged

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FrmConfiguracaoInicial.Show()
        Me.Close()
    End Sub

End Class
