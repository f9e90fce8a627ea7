<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEmissaoBoleto
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Field initializer, so each form instance gets its own object before the constructor body
    ''' runs. Protected lets derived forms use the same instance.
    ''' </summary>
    Protected objEmissao_Boleto As New dbEmissao_Boleto

    ''' <summary>
    ''' Every WithEvents control field is Nothing until InitializeComponent runs, so no control may
    ''' be accessed before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, so managed components
            ' must not be touched. components stays Nothing if no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its window handle and controls even
            ' if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
