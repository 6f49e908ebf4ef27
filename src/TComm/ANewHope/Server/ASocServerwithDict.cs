using CR.Logging;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using TComm.Sock;
using TComSettings.Sock;

namespace TComm.ANewHope.Server
{
    /// <summary>
    /// TCP server listening on the settings' ListeningPort. Every accepted connection gets a holder
    /// (GetNewSocHolder) and its own reading thread; each chunk read goes to OnReceiveBytes as a
    /// BawithSoc carrying its socket, and a result that is not null is sent back on that socket.
    /// The bytes are handed on as they arrive: splitting them into messages is the holders' work.
    /// </summary>
    public class ASocServerwithDict : LoggingClass
    {
        protected IServerSettings _settings;
        protected ADictBase _ADictBase;
        private Socket _listener;
        private volatile bool _running;

        public ASocServerwithDict(IServerSettings settings)
        {
            _settings = settings;
            _ADictBase = new ASocketDict(this);
        }

        public IServerSettings Settings => _settings;

        /// <summary>
        /// When true every chunk read and sent is logged.
        /// </summary>
        public bool LogReadandWrite { get; set; }

        public bool IsConnectedandRunning => _running;

        /// <summary>
        /// Address to listen on; by default every local address.
        /// </summary>
        protected virtual IPAddress Getipaddress(IPVersion pv)
        {
            return pv == IPVersion.Version6 ? IPAddress.IPv6Any : IPAddress.Any;
        }

        public virtual ADictBase.ASocHolder GetNewSocHolder(Socket soc)
        {
            return new ADictBase.ASocHolder(soc, _ADictBase);
        }

        /// <summary>
        /// Binds, listens and starts accepting. False, with the reason logged, when the address
        /// or port cannot be had.
        /// </summary>
        public virtual bool Connect()
        {
            if (_running)
                return true;
            try
            {
                IPAddress ip = Getipaddress(IPVersion.Version4);
                _listener = new Socket(ip.AddressFamily, SocketType.Stream, ProtocolType.Tcp);
                _listener.Bind(new IPEndPoint(ip, _settings.ListeningPort));
                _listener.Listen(100);
                _running = true;
                Socket listener = _listener;
                new Thread(() => AcceptLoop(listener)) { IsBackground = true, Name = _settings.Name + " accept" }.Start();
                LogAlways(_settings.Name + " listening on " + IPFunctions.GetLocaEndpointString(_listener));
                return true;
            }
            catch (Exception ex)
            {
                Logex("listen on port " + _settings.ListeningPort, ex, null);
                _listener?.Close();
                _listener = null;
                return false;
            }
        }

        private void AcceptLoop(Socket listener)
        {
            while (_running)
            {
                Socket soc;
                try
                {
                    soc = listener.Accept();
                }
                catch (Exception ex)
                {
                    if (!_running || ex is ObjectDisposedException)
                        return;
                    Logex("accept", ex, null);
                    continue;
                }
                _ADictBase.Add(soc);
                LogAlways(_settings.Name + " connected " + IPFunctions.GetRemoteEndpointString(soc));
                new Thread(() => ReadLoop(soc)) { IsBackground = true, Name = _settings.Name + " read" }.Start();
            }
        }

        private void ReadLoop(Socket soc)
        {
            string remote = IPFunctions.GetRemoteEndpointString(soc);
            byte[] buf = new byte[_settings.ReceiveBuffLen > 0 ? _settings.ReceiveBuffLen : 8192];
            try
            {
                int n;
                while (_running && (n = soc.Receive(buf)) > 0)
                {
                    byte[] got = new byte[n];
                    Array.Copy(buf, got, n);
                    BawithSoc ba = new BawithSoc(got) { Soc = soc };
                    if (LogReadandWrite)
                        LogAlways(_settings.Name + " read " + remote + " " + ba.GetCPlusPlusString(false));
                    try
                    {
                        BawithSoc reply = OnReceiveBytes(ba);
                        if (reply != null)
                        {
                            if (reply.Soc == null)
                                reply.Soc = soc;
                            SendBuff(reply);
                        }
                    }
                    catch (Exception ex)
                    {
                        Logex("handling read", ex, soc);
                    }
                }
            }
            catch (Exception ex)
            {
                if (_running)
                    Logex("read", ex, soc);
            }
            _ADictBase.Remove(soc);
            soc.Close();
            LogAlways(_settings.Name + " disconnected " + remote);
        }

        /// <summary>
        /// Hands the bytes to the holder of the connection they came in on.
        /// </summary>
        public virtual BawithSoc OnReceiveBytes(BawithSoc ba)
        {
            ADictBase.ASocHolder holder = _ADictBase.GetHolder(ba.Soc);
            return holder?.OnReceiveBytes(ba);
        }

        /// <summary>
        /// Sends the bytes on ba.Soc; false, logged, when that fails.
        /// </summary>
        public bool SendBuff(BawithSoc ba)
        {
            try
            {
                lock (ba.Soc)
                    ba.Soc.Send(ba.Buff, 0, ba.Length, SocketFlags.None);
                if (LogReadandWrite)
                    LogAlways(_settings.Name + " sent " + IPFunctions.GetRemoteEndpointString(ba.Soc) + " " + ba.GetCPlusPlusString(false));
                return true;
            }
            catch (Exception ex)
            {
                Logex("send", ex, ba.Soc);
                return false;
            }
        }

        public void Logex(string msg, Exception ex, Socket soc)
        {
            string where = soc == null ? "" : " " + IPFunctions.GetRemoteEndpointString(soc);
            LogException(_settings.Name + " " + msg + where + " ", ex);
        }

        /// <summary>
        /// Stops listening and closes every connection.
        /// </summary>
        public virtual void Close()
        {
            _running = false;
            try
            {
                _listener?.Close();
            }
            catch (Exception ex)
            {
                Logex("close", ex, null);
            }
            _listener = null;
            _ADictBase.CloseAll();
        }

        /// <summary>
        /// The server's open connections, each with its holder.
        /// </summary>
        public abstract class ADictBase
        {
            public readonly ASocServerwithDict parent;

            protected ADictBase(ASocServerwithDict parent)
            {
                this.parent = parent;
            }

            public abstract void Add(Socket soc);
            public abstract ASocHolder GetHolder(Socket soc);
            public abstract void Remove(Socket soc);
            public abstract void CloseAll();

            /// <summary>
            /// One connection. Derived holders deal with its bytes (messages, replies); this one
            /// ignores them.
            /// </summary>
            public class ASocHolder
            {
                public Socket ClientSoc { get; }

                /// <summary>
                /// A holder with no connection, fed by hand.
                /// </summary>
                public ASocHolder()
                {
                }

                public ASocHolder(Socket soc, ADictBase parent)
                {
                    ClientSoc = soc;
                }

                public virtual BawithSoc OnReceiveBytes(BawithSoc ba)
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Holders by socket, so two connections from one address keep their own state.
        /// </summary>
        public class ASocketDict : ADictBase
        {
            private readonly Dictionary<Socket, ASocHolder> _dict = new Dictionary<Socket, ASocHolder>();

            public ASocketDict(ASocServerwithDict parent) : base(parent)
            {
            }

            public override void Add(Socket soc)
            {
                ASocHolder holder = parent.GetNewSocHolder(soc);
                lock (_dict)
                    _dict[soc] = holder;
            }

            public override ASocHolder GetHolder(Socket soc)
            {
                lock (_dict)
                    return soc != null && _dict.TryGetValue(soc, out ASocHolder holder) ? holder : null;
            }

            public override void Remove(Socket soc)
            {
                lock (_dict)
                    _dict.Remove(soc);
            }

            public override void CloseAll()
            {
                List<Socket> all;
                lock (_dict)
                {
                    all = new List<Socket>(_dict.Keys);
                    _dict.Clear();
                }
                foreach (Socket soc in all)
                {
                    try
                    {
                        soc.Shutdown(SocketShutdown.Both);
                    }
                    catch (Exception)
                    {
                        // already closed by its reading thread
                    }
                    soc.Close();
                }
            }
        }
    }
}
