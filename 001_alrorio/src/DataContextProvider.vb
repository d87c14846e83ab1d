Public Class DataContextProvider
    ''' <summary>
    ''' Returns a new context on every call; the caller must dispose it.
    ''' </summary>
    Public Shared Function CreateDataContext() As DbAlroRioDataContext
        Dim sc As String = "Data Source=dbserver.example,5433;Initial Catalog=AlroRio;Persist Security Info=True;User ID=report-reader;Password=<password>"
        Dim ctx As New DbAlroRioDataContext(sc)
        Return ctx
    End Function
End Class
