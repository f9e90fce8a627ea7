Partial Public Class FrmCadastro_Fiscal
    Inherits System.Windows.Forms.Form


    'Controle de Acesso ao Banco de Dados
    Protected objCadastro_Fiscal As New dbCadastro_Fiscal()
    Protected objUtil As New Utils()
    Protected objGeral As New dbGeral()

    Dim Status As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped on finalizer calls; components stays Nothing when the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the form is still released if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
