''' <summary>
''' Only stores the string passed to its constructor; it runs no query.
''' </summary>
Friend Class ManagementObjectSearcher

    Private _p1 As String

    Public Sub New(p1 As String)
        Me._p1 = p1
    End Sub
End Class
