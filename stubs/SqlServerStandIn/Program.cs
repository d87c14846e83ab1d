// Stand-in for SQL Server, the server that holds the AlroRio database, which can't be had here.
// It listens on 127.0.0.1, speaks the part of TDS 7.4 that SqlClient sends for DbAlroRioDataContext,
// and hands each statement on to SQLite (see Database.cs and TdsSession.cs).
using System.Net;
using System.Net.Sockets;
using System.Text;

static class Program
{
    static int Main(string[] args)
    {
        int port = 14330;
        string? db = null, schema = null;
        bool log = false;
        for (int i = 0; i < args.Length; i++)
            switch (args[i])
            {
                case "--port" when i + 1 < args.Length: port = int.Parse(args[++i]); break;
                case "--db" when i + 1 < args.Length: db = args[++i]; break;
                case "--schema" when i + 1 < args.Length: schema = args[++i]; break;
                case "--log": log = true; break;
                default: db = schema = null; i = args.Length; break;
            }
        if (db == null || schema == null)
        {
            Console.Error.WriteLine("usage: SqlServerStandIn [--port 14330] --db FILE --schema AlroRio.sql [--log]");
            return 2;
        }
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        var database = new Database(db, File.ReadAllText(schema));
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"listening on 127.0.0.1:{port}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => new TdsSession(client, database, log).Run()) { IsBackground = true }.Start();
        }
    }
}
