Public Module Enlaces

    Private Rutaisam As String = "6UAxmiA404ZsbmRN6EAC+/0d4N94GHZFTXwjqtK8BPs="
    Private Rutanyta As String = "nPqp8ANEN4i7O5WEnvchiKmvUSyWfIY1ijylfpur82hqkmimW4OruOMWduku+zWS"
    Private Rutainfntd As String = "zZacev20OPSW+RL84SbOdA=="
    Private Rutadirnt As String = "9hay0gcJIW6Er6XyNKl+iw=="

    ''' <summary>
    ''' Fields initialize in declaration order, so each encrypted path must be declared above the
    ''' line that decrypts it. A failure here happens when the module first loads and makes every
    ''' member unusable, not just these paths.
    ''' </summary>
    Private InternoEnDll As String = DesencriptaTELRARA(77, Rutaisam)
    Private InternoEnTELRARA As String = DesencriptaTELRARA(77, Rutanyta)
    Private ExternoEnBase As String = DesencriptaTELRARA(77, Rutainfntd)
    Private ExternoEnBase0 As String = DesencriptaTELRARA(77, Rutadirnt)

    ''' <summary>
    ''' A new UtilCodEqTELRARA is created on every call.
    ''' </summary>
    Public Function EncriptaTELRARA(ByVal TipoDeDato As Integer, ByVal DatoAEncriptar As String) As String
        Dim NuevoTELRARA As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Return NuevoTELRARA.EncriptaTELRARA(TipoDeDato, DatoAEncriptar)
    End Function

    Public Function DesencriptaTELRARA(ByVal TipoDeDato As Integer, ByVal DatoADesencriptar As String) As String
        Dim NuevoTELRARA As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Return NuevoTELRARA.DesencriptaTELRARA(TipoDeDato, DatoADesencriptar)
    End Function

    Public Function DamElIDEquipo(ByVal RFC As String, ByVal TipoDeDato As Integer) As String
        Dim NuevoCodEquip As New TELRARACodEquip.TELRARACodEquip
        Return NuevoCodEquip.DameSerieDelEquipo(RFC, TipoDeDato)
    End Function

    Public Function EscribeRegedTELRARA(ByVal SubLlave As String, ByVal NombreDato As String, ByVal ValorDato As String) As String
        Dim NewReged As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Return NewReged.IngresaReged(SubLlave, NombreDato, ValorDato)
    End Function

    Public Function DameRegedTELRARA(ByVal SubLlave As String, ByVal NombreDato As String) As String
        Dim NewReged As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Return NewReged.DameReged(SubLlave, NombreDato)
    End Function

    ''' <summary>
    ''' All four deletes share one Try, so the first failure shows its message and the remaining
    ''' files are skipped.
    ''' </summary>
    Public Sub InstalAtributos()
        Try
            My.Computer.FileSystem.DeleteFile(InternoEnDll)
            My.Computer.FileSystem.DeleteFile(InternoEnTELRARA)
            My.Computer.FileSystem.DeleteFile(ExternoEnBase)
            My.Computer.FileSystem.DeleteFile(ExternoEnBase0)
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' One failing SetAttr also skips the rest; vbNormal clears read-only, hidden and system
    ''' attributes.
    ''' </summary>
    Public Sub RegresaAtributos()
        Try
            SetAttr(InternoEnDll, vbNormal)
            SetAttr(InternoEnTELRARA, vbNormal)
            SetAttr(ExternoEnBase, vbNormal)
            SetAttr(ExternoEnBase0, vbNormal)
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

End Module
