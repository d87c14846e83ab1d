''' <summary>
''' Builds a new DbAlroRioDataContext from the AlroRioConnectionString application setting.
''' </summary>
Public Class DataContextProvider
    Public Shared Function CreateDataContext() As DbAlroRioDataContext
        Return New DbAlroRioDataContext(My.Settings.AlroRioConnectionString)
    End Function
End Class
