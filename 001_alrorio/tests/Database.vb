''' <summary>
''' Starts the SQL Server stand-in on a port of its own with a new database file made from the
''' schema, points the program's setting at it, and stops it when the tests are done.
''' </summary>
Public Class Database
    Implements IDisposable

    Private ReadOnly server As Process

    Public Sub New()
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "alrorio.slnx"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim dll = Path.Combine(root, "stubs", "SqlServerStandIn", "bin", "Debug", "net10.0", "SqlServerStandIn.dll")
        Dim schema = Path.Combine(root, "001_alrorio", "db", "AlroRio.sql")
        Dim db = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".db")
        server = Process.Start(New ProcessStartInfo("dotnet", $"""{dll}"" --port 14339 --db ""{db}"" --schema ""{schema}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.StartsWith("listening", server.StandardOutput.ReadLine())
        Global.alrorio.My.MySettings.Default("AlroRioConnectionString") = "Data Source=127.0.0.1,14339;Initial Catalog=AlroRio;User ID=test;Password=test"
    End Sub

    ''' <summary>Stores a view as another session of the program would have.</summary>
    Public Shared Function Seed(ByVal operatore As Decimal, ByVal tipo As String, ByVal nome As String, Optional ByVal xml As String = "<OLAPGrid />") As Decimal
        Using dc = DataContextProvider.CreateDataContext()
            Dim v As New Viste With {.tipovista = tipo, .idoperatore = operatore, .descrizioneVista = nome, .xmlVista = xml}
            dc.Vistes.InsertOnSubmit(v)
            dc.SubmitChanges()
            Return v.idvista
        End Using
    End Function

    Public Shared Function Rows(ByVal operatore As Decimal) As List(Of Viste)
        Using dc = DataContextProvider.CreateDataContext()
            Return (From v In dc.Vistes Where v.idoperatore = operatore Order By v.idvista).ToList()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class

<CollectionDefinition("forms")>
Public Class FormsCollection
    Implements ICollectionFixture(Of Database)
End Class
