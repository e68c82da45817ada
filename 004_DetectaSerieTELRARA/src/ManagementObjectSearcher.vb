''' <summary>
''' Stores the query string passed to its constructor and has no other behavior.
''' </summary>
Friend Class ManagementObjectSearcher

    Private _Consulta As String

    Public Sub New(Consulta As String)
        Me._Consulta = Consulta
    End Sub
End Class
