''' <summary>
''' Runs a web-service call with no synchronization context. Mono's WCF client hands its answer back
''' through the calling thread's context, which a screen's thread, blocked in the call, never runs, so
''' a call made from a screen would wait until its timeout.
''' </summary>
Friend Module ChamadaSemContexto

    Friend Function SemContexto(Of T)(chamada As Func(Of T)) As T
        Dim contexto = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            Return chamada()
        Finally
            Threading.SynchronizationContext.SetSynchronizationContext(contexto)
        End Try
    End Function

End Module
