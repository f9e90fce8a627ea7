''' <summary>
''' The wait window that SplashScreenManager.ShowForm opens while a screen loads or works. The
''' caption and description that the callers send through SplashScreenManager.Default go to the
''' progress panel.
''' </summary>
Public Class FrmCarregando
    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        Me.ProgressPanel1.Caption = caption
    End Sub

    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        Me.ProgressPanel1.Description = description
    End Sub
End Class
