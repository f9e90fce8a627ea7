''' <summary>
''' The wait window shown through SplashScreenManager.ShowForm while the daily backup, the
''' installment runs and the ViaRápida imports work. The caption and description that the callers
''' send through SplashScreenManager.Default go to the progress panel.
''' </summary>
Public Class BackupWaitForm
    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        Me.ProgressPanel1.Caption = caption
    End Sub

    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        Me.ProgressPanel1.Description = description
    End Sub
End Class
