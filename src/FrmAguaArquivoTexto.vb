' Designer-generated partial form that holds a checkbox, two data-access objects created along
' with the form, and a private Decimal starting at zero; its disposal releases the designer
' components before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ChVencOpc As CheckBox

    Protected objGeral As New dbGeral
    Protected objArquivoTexto As New dbAgua_ArquivoTexto
    Dim WkUfmCompetencia As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, and only if the designer
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally runs the base Form disposal even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
