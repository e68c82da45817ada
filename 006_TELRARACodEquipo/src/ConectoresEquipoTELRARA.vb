''' <summary>
''' Shared fields of the equipment-ID program: the five series as generated (RFC, initial,
''' additional, extra and equipment code), their copies by name, the registry path last written and
''' the type number of its encryption. Fields initialise in declaration order, so EncripTlac must
''' stay above TipoTlacNac.
''' </summary>
Public Module ConectoresEquipoTELRARA
    Public ElIDgenerado1, ElIDgenerado2, ElIDgenerado3, ElIDgenerado4, ElIDgenerado5 As String
    Public LaSerieRFC, LaSerieNombre, LaSeriePagoEfect, LaSerieAsignada As String
    Public LaRutaEscribeRegistro As String
    Private EncripTlac As String = "wI1NhjOVc5Te0JIxwgVZEA=="
    Public TipoTlacNac As Integer = CInt((New UtilerCodEqTELRARA.UtilCodEqTELRARA).DesencriptaTELRARA(2, EncripTlac))
End Module
