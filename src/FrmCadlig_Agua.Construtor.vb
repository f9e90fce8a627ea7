Partial Public Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer


    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing the component list throws.
        Try
            ' components is Nothing when the designer added none; finalizer calls pass False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
