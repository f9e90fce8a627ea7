Public Enum FiltroStatusSinter
    Todos = 0
    Pendentes = 1
    Enviados = 2
    ErrosEnvio = 3
    Inconsistentes = 4
End Enum
