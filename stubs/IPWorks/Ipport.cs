// Stands in for nsoftware IPWorks Ipport (a commercial TCP client component that no registry serves):
// only the members TcpClientConnector calls, on System.Net.Sockets.
using System;
using System.Collections.Generic;
using System.Net.Sockets;
using System.Threading;

namespace nsoftware.IPWorks
{
    public class IpportConnectedEventArgs : EventArgs
    {
        public IpportConnectedEventArgs(int statusCode, string description) { StatusCode = statusCode; Description = description; }
        public int StatusCode { get; }
        public string Description { get; }
    }

    public class IpportDisconnectedEventArgs : IpportConnectedEventArgs
    {
        public IpportDisconnectedEventArgs(int statusCode, string description) : base(statusCode, description) { }
    }

    public class IpportConnectionStatusEventArgs : IpportConnectedEventArgs
    {
        public IpportConnectionStatusEventArgs(string connectionEvent, int statusCode, string description) : base(statusCode, description) { ConnectionEvent = connectionEvent; }
        public string ConnectionEvent { get; }
    }

    public class IpportErrorEventArgs : EventArgs
    {
        public IpportErrorEventArgs(int errorCode, string description) { ErrorCode = errorCode; Description = description; }
        public int ErrorCode { get; }
        public string Description { get; }
    }

    public class IpportDataInEventArgs : EventArgs
    {
        public IpportDataInEventArgs(byte[] textB) { TextB = textB; }
        public byte[] TextB { get; }
    }

    public class IpportReadyToSendEventArgs : EventArgs { }

    // Code 135 = the send would block. A blocking Send never raises it here.
    public class IPWorksIpdaemonException : Exception
    {
        public IPWorksIpdaemonException(int code, string message) : base(message) { Code = code; }
        public int Code { get; }
    }

    public class Ipport
    {
        public event EventHandler<IpportConnectedEventArgs> OnConnected;
        public event EventHandler<IpportConnectionStatusEventArgs> OnConnectionStatus;
        public event EventHandler<IpportDataInEventArgs> OnDataIn;
        public event EventHandler<IpportDisconnectedEventArgs> OnDisconnected;
        public event EventHandler<IpportErrorEventArgs> OnError;
        public event EventHandler<IpportReadyToSendEventArgs> OnReadyToSend;

        Socket socket;
        readonly Dictionary<string, string> config = new Dictionary<string, string> { { "InBufferSize", "65536" }, { "OutBufferSize", "65536" } };

        public bool KeepAlive { get; set; }

        // The component's own runtime licence: taken, nothing is checked.
        public string RuntimeLicense { get; set; }

        public bool Connected { get { var s = socket; return s != null && s.Connected; } }

        public int BytesSent { get; private set; }

        // "Name=Value" sets a setting, "Name" reads it.
        public string Config(string setting)
        {
            int eq = setting.IndexOf('=');
            if (eq < 0) return config.TryGetValue(setting.Trim(), out var value) ? value : "";
            config[setting.Substring(0, eq).Trim()] = setting.Substring(eq + 1).Trim();
            return "";
        }

        // Blocking connect; the outcome is raised through OnConnected (StatusCode > 0 = failed).
        public void Connect(string host, int port)
        {
            var s = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
            try
            {
                s.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.KeepAlive, KeepAlive);
                s.ReceiveBufferSize = int.Parse(config["InBufferSize"]);
                s.SendBufferSize = int.Parse(config["OutBufferSize"]);
                s.Connect(host, port);
            }
            catch (SocketException ex)
            {
                s.Close();
                OnConnected?.Invoke(this, new IpportConnectedEventArgs((int)ex.SocketErrorCode, ex.Message));
                return;
            }
            socket = s;
            OnConnectionStatus?.Invoke(this, new IpportConnectionStatusEventArgs("Connection established", 0, "OK"));
            OnConnected?.Invoke(this, new IpportConnectedEventArgs(0, "OK"));
            OnReadyToSend?.Invoke(this, new IpportReadyToSendEventArgs());
            new Thread(() => Receive(s)) { IsBackground = true, Name = "Ipport" }.Start();
        }

        // A close asked for here raises no OnDisconnected; a close by the peer or an error does.
        public void Disconnect()
        {
            Interlocked.Exchange(ref socket, null)?.Close();
        }

        public void Send(byte[] data)
        {
            var s = socket;
            if (s == null) throw new InvalidOperationException("Not connected.");
            BytesSent = s.Send(data);
        }

        void Receive(Socket s)
        {
            var buffer = new byte[65536];
            int code = 0;
            string description = "Connection closed by the remote host.";
            try
            {
                int n;
                while ((n = s.Receive(buffer)) > 0)
                {
                    var chunk = new byte[n];
                    Array.Copy(buffer, chunk, n);
                    OnDataIn?.Invoke(this, new IpportDataInEventArgs(chunk));
                }
            }
            catch (SocketException ex) { code = (int)ex.SocketErrorCode; description = ex.Message; }
            catch (ObjectDisposedException) { }
            catch (Exception ex) { OnError?.Invoke(this, new IpportErrorEventArgs(1, ex.Message)); }
            s.Close();
            if (Interlocked.CompareExchange(ref socket, null, s) == s)
                OnDisconnected?.Invoke(this, new IpportDisconnectedEventArgs(code, description));
        }
    }
}
