// Stand-in for SQL Server, which cannot be had on this machine: it listens on 127.0.0.1 and speaks
// enough of TDS 7.4 for Mono's System.Data.SqlClient (pre-login without encryption, SQL log-in, SQL
// batches, RPC calls of stored procedures), and runs each statement on MariaDB, one MariaDB database
// for each Initial Catalog (created on the first log-in to it).
//
//   dotnet SqlServer.dll <port> <user> <password> <MariaDB connection string>
using System;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace SqlServer
{
    static class Program
    {
        static void Main(string[] args)
        {
            TcpListener escucha = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
            escucha.Start();
            Console.WriteLine("SQL Server stand-in on 127.0.0.1:" + args[0]);
            while (true)
            {
                TcpClient cliente = escucha.AcceptTcpClient();
                new Thread(() => new Conexion(cliente, args[1], args[2], args[3]).Atender()) { IsBackground = true }.Start();
            }
        }
    }
}
