''' <summary>
''' Stand-in for Excel, which is not on this machine: it only tells its version, taken from the
''' environment setting EXCEL_VERSION (16.0 where none is set), and quits.
''' </summary>
Public Class Application

    Public ReadOnly Property Version As String
        Get
            Return If(Environment.GetEnvironmentVariable("EXCEL_VERSION"), "16.0")
        End Get
    End Property

    Public Sub Quit()
    End Sub

End Class
