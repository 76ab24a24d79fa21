' Stand-in for the ERP library's BasBE_Utils.Enumerados.TipoOrigemDocumento (only the member PELVETOR uses).
Namespace BasBE_Utils.Enumerados
    Public Enum TipoOrigemDocumento
        Requisicao = 6
    End Enum
End Namespace
