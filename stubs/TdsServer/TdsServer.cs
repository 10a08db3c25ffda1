// Stand-in for SQL Server, the host that the DBConnection dialog talks to. It listens on loopback and speaks
// just the TDS (the public [MS-TDS] protocol) that Mono's System.Data.SqlClient sends for the dialog:
// PRELOGIN, answered without encryption; LOGIN7, accepted for the one SQL login it was started with, and
// with integrated security where it carries SSPI data (a Windows login: the Kerberos ticket is taken as it
// comes, unchecked), and refused otherwise with SQL Server's login-failed error; the batch
// "SELECT name FROM sys.databases", answered with the database names it was started with; any other batch,
// answered with an error.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace TdsServer
{
    public class TdsServer
    {
        private const byte SqlBatch = 0x01, TabularResult = 0x04, Login7 = 0x10, PreLogin = 0x12;
        private const string DatabasesQuery = "SELECT name FROM sys.databases";

        private readonly TcpListener m_Listener;
        private readonly string m_User;
        private readonly string m_Password;
        private readonly string[] m_Databases;

        public TdsServer(int port, string user, string password, IEnumerable<string> databases)
        {
            m_Listener = new TcpListener(IPAddress.Loopback, port);
            m_User = user;
            m_Password = password;
            m_Databases = databases.ToArray();
        }

        /// <summary>
        /// The port it listens on; the one the system chose where it was started on port 0.
        /// </summary>
        public int Port
        {
            get { return ((IPEndPoint)m_Listener.LocalEndpoint).Port; }
        }

        public void Start()
        {
            // A restarted server takes its port back from connections that are still closing.
            m_Listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
            m_Listener.Start();
            new Thread(AcceptClients) { IsBackground = true }.Start();
        }

        public void Stop()
        {
            m_Listener.Stop();
        }

        /// <summary>
        /// TdsServer.exe [--port N] user password database...
        /// </summary>
        public static void Main(string[] args)
        {
            int port = 1433;
            if (args.Length > 1 && args[0] == "--port")
            {
                port = int.Parse(args[1]);
                args = args.Skip(2).ToArray();
            }
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: TdsServer.exe [--port N] user password database...");
                Environment.Exit(2);
            }
            var server = new TdsServer(port, args[0], args[1], args.Skip(2));
            server.Start();
            Console.WriteLine("Listening on 127.0.0.1:{0}; Ctrl+C ends it.", server.Port);
            Thread.Sleep(Timeout.Infinite);
        }

        private void AcceptClients()
        {
            try
            {
                while (true)
                {
                    TcpClient client = m_Listener.AcceptTcpClient();
                    new Thread(() => Serve(client)) { IsBackground = true }.Start();
                }
            }
            catch (SocketException)
            {
                // Stop() ends the listener.
            }
            catch (ObjectDisposedException)
            {
            }
        }

        private void Serve(TcpClient client)
        {
            using (client)
            using (NetworkStream stream = client.GetStream())
            {
                try
                {
                    bool loggedIn = false;
                    byte type;
                    byte[] message;
                    while (ReadMessage(stream, out type, out message))
                    {
                        if (type == PreLogin)
                            Send(stream, PreLoginResponse());
                        else if (type == Login7)
                            Send(stream, Login(message, out loggedIn));
                        else if (type == SqlBatch && loggedIn)
                            Send(stream, Batch(message));
                        else
                            return;
                    }
                }
                catch (IOException)
                {
                    // The client went away.
                }
            }
        }

        /// <summary>
        /// Reads one message: the data of its packets up to the one marked end of message.
        /// </summary>
        private static bool ReadMessage(Stream stream, out byte type, out byte[] message)
        {
            var data = new MemoryStream();
            var header = new byte[8];
            type = 0;
            message = null;
            while (true)
            {
                if (!ReadFully(stream, header, header.Length))
                    return false;
                type = header[0];
                var body = new byte[((header[2] << 8) | header[3]) - header.Length];
                if (!ReadFully(stream, body, body.Length))
                    return false;
                data.Write(body, 0, body.Length);
                if ((header[1] & 0x01) != 0)
                {
                    message = data.ToArray();
                    return true;
                }
            }
        }

        private static bool ReadFully(Stream stream, byte[] buffer, int count)
        {
            for (int read = 0, n; read < count; read += n)
            {
                n = stream.Read(buffer, read, count - read);
                if (n == 0)
                    return false;
            }
            return true;
        }

        /// <summary>
        /// Sends a tabular result in one packet marked end of message.
        /// </summary>
        private static void Send(Stream stream, byte[] data)
        {
            int length = data.Length + 8;
            var packet = new byte[length];
            packet[0] = TabularResult;
            packet[1] = 0x01;
            packet[2] = (byte)(length >> 8);
            packet[3] = (byte)length;
            packet[6] = 1;
            Buffer.BlockCopy(data, 0, packet, 8, data.Length);
            stream.Write(packet, 0, packet.Length);
        }

        private static byte[] PreLoginResponse()
        {
            // Options VERSION (6 bytes) and ENCRYPTION (1 byte, ENCRYPT_NOT_SUP), then the terminator.
            return new byte[] { 0x00, 0x00, 0x0B, 0x00, 0x06, 0x01, 0x00, 0x11, 0x00, 0x01, 0xFF, 16, 0, 0x10, 0x00, 0, 0, 0x02 };
        }

        private byte[] Login(byte[] login, out bool loggedIn)
        {
            string user = LoginString(login, 40);
            string password = new string(LoginString(login, 44).Select(UnscramblePasswordChar).ToArray());
            bool integratedSecurity = (login[25] & 0x80) != 0;
            bool sspiData = BitConverter.ToUInt16(login, 80) > 0;

            var tokens = new BinaryWriter(new MemoryStream(), Encoding.Unicode);
            loggedIn = integratedSecurity ? sspiData : user == m_User && password == m_Password;
            if (!loggedIn)
            {
                WriteError(tokens, 18456, 1, 14, string.Format("Login failed for user '{0}'.", user));
                WriteDone(tokens, 0x0002, 0, 0);
                return ((MemoryStream)tokens.BaseStream).ToArray();
            }

            // LOGINACK: interface SQL_TSQL, TDS 7.4, program name and version.
            const string program = "Microsoft SQL Server";
            tokens.Write((byte)0xAD);
            tokens.Write((ushort)(1 + 4 + 1 + program.Length * 2 + 4));
            tokens.Write((byte)1);
            tokens.Write(new byte[] { 0x74, 0x00, 0x00, 0x04 });
            WriteBVarChar(tokens, program);
            tokens.Write(new byte[] { 16, 0, 0x10, 0x00 });
            WriteDone(tokens, 0, 0, 0);
            return ((MemoryStream)tokens.BaseStream).ToArray();
        }

        /// <summary>
        /// The string whose offset and length in characters stand at the given place of a LOGIN7 message.
        /// </summary>
        private static string LoginString(byte[] login, int place)
        {
            int offset = BitConverter.ToUInt16(login, place);
            int length = BitConverter.ToUInt16(login, place + 2);
            return Encoding.Unicode.GetString(login, offset, length * 2);
        }

        /// <summary>
        /// LOGIN7 sends each byte of the password with its nibbles swapped, then XORed with 0xA5.
        /// </summary>
        private static char UnscramblePasswordChar(char scrambled)
        {
            byte[] bytes = BitConverter.GetBytes(scrambled);
            for (int i = 0; i < bytes.Length; i++)
            {
                int b = bytes[i] ^ 0xA5;
                bytes[i] = (byte)(((b << 4) & 0xF0) | (b >> 4));
            }
            return BitConverter.ToChar(bytes, 0);
        }

        private byte[] Batch(byte[] batch)
        {
            int headersLength = BitConverter.ToInt32(batch, 0);
            string sql = Encoding.Unicode.GetString(batch, headersLength, batch.Length - headersLength).Trim();

            var tokens = new BinaryWriter(new MemoryStream(), Encoding.Unicode);
            if (sql != DatabasesQuery)
            {
                WriteError(tokens, 102, 1, 15, "This server answers only '" + DatabasesQuery + "'.");
                WriteDone(tokens, 0x0002, 0, 0);
                return ((MemoryStream)tokens.BaseStream).ToArray();
            }

            // COLMETADATA: one nullable NVARCHAR(128) column "name", collation Latin1_General_CI_AS.
            tokens.Write((byte)0x81);
            tokens.Write((ushort)1);
            tokens.Write((uint)0);
            tokens.Write((ushort)0x0001);
            tokens.Write((byte)0xE7);
            tokens.Write((ushort)256);
            tokens.Write(new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 });
            WriteBVarChar(tokens, "name");
            foreach (string database in m_Databases)
            {
                tokens.Write((byte)0xD1);
                tokens.Write((ushort)(database.Length * 2));
                tokens.Write(Encoding.Unicode.GetBytes(database));
            }
            // DONE_COUNT after a SELECT.
            WriteDone(tokens, 0x0010, 0xC1, m_Databases.Length);
            return ((MemoryStream)tokens.BaseStream).ToArray();
        }

        private static void WriteError(BinaryWriter tokens, int number, byte state, byte severity, string message)
        {
            const string server = "TdsServer";
            tokens.Write((byte)0xAA);
            tokens.Write((ushort)(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4));
            tokens.Write(number);
            tokens.Write(state);
            tokens.Write(severity);
            tokens.Write((ushort)message.Length);
            tokens.Write(Encoding.Unicode.GetBytes(message));
            WriteBVarChar(tokens, server);
            WriteBVarChar(tokens, "");
            tokens.Write(1);
        }

        private static void WriteDone(BinaryWriter tokens, ushort status, ushort command, long rows)
        {
            tokens.Write((byte)0xFD);
            tokens.Write(status);
            tokens.Write(command);
            tokens.Write(rows);
        }

        private static void WriteBVarChar(BinaryWriter tokens, string text)
        {
            tokens.Write((byte)text.Length);
            tokens.Write(Encoding.Unicode.GetBytes(text));
        }
    }
}
