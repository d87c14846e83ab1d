Public Class DataContextProvider
    ''' <summary>
    ''' Returns a new context on every call; the caller must dispose it.
    ''' </summary>
    Public Shared Function CreateDataContext() As DbAlroRioDataContext
        Dim sc As String = My.Settings.AlroRioConnectionString
        Dim ctx As New DbAlroRioDataContext(sc)
        Return ctx
    End Function
End Class
