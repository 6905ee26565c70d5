// Stand-in for the maker's licence server, which can't be had here. It listens where AppRoleV1's
// Client.Send connects (approle.vendor.example, pointed at 127.0.0.1 by the README's hosts line,
// port 5190), reads one comma-separated request a connection and always refuses it with "false".
using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace LicenceServer
{
    public static class Program
    {
        public static void Main()
        {
            TcpListener listener = Start();
            Console.WriteLine("Licence server stand-in on " + listener.LocalEndpoint + ": every request is refused.");
            Thread.Sleep(Timeout.Infinite);
        }

        // Starts listening and answers on a background thread.
        public static TcpListener Start()
        {
            var listener = new TcpListener(IPAddress.Loopback, 5190);
            listener.Start();
            new Thread(() => Serve(listener)) { IsBackground = true }.Start();
            return listener;
        }

        private static void Serve(TcpListener listener)
        {
            while (true)
            {
                using (Socket client = listener.AcceptSocket())
                {
                    try
                    {
                        var buffer = new byte[1024];
                        int length = client.Receive(buffer);
                        Console.WriteLine("refused: " + Encoding.UTF8.GetString(buffer, 0, length));
                        client.Send(Encoding.UTF8.GetBytes("false"));
                    }
                    catch (SocketException)
                    {
                    }
                }
            }
        }
    }
}
