/*
 * Runs a TCP listener that accepts many clients and keeps one SocHolder per remote IP address.
 * Connectandstart binds and listens on the configured address and port, then starts an accept
 * loop. In that loop OnConnectRequest registers each new socket in the dictionary, starts reading
 * on it and re-arms the next accept. Received data comes back through onReadOK, which finds the
 * holder by the socket's remote address and lets it produce a reply. SendToIPAddress and SendToAll
 * send outgoing bytes through the same dictionary, and CloseandStop or Dispose close the listener
 * and shut down the clients.
 */
using CR.Bytes;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Text;
using TComm.Common;
using TComSettings.Sock;

namespace TComm.Sock
{
    public class SockServer : ComSocketBase, IDisposable
    {
        /// <summary>
        /// Holds the listening socket and its closed flag, which IsConnected and the accept loop
        /// both read.
        /// </summary>
        public BaseInfoSoc _ListenInfo;

        protected ISockDictionary _dictSocket;



        public SockServer(IServerSettings settings) : base(settings)
        {
            _ListenInfo = new BaseInfoSoc();
            disposedValue = false;
            // The dictionary factory is virtual and is called from this constructor, so a subclass
            // override runs before the subclass constructor body has set that subclass's own
            // fields.
            _dictSocket = GetNewsocDictionary();
        }
        /// <summary>
        /// holds a network session
        /// </summary>
        public class SocHolder
        {
            /// <summary>
            /// Updatesoc can swap this socket when the same address connects again, so ClientSoc
            /// may return a different socket over time.
            /// </summary>
            protected Socket _soc;
            protected SockServer _server;
            public SocHolder(Socket soc)
            {
                _soc = soc;
            }

            public SocHolder(Socket soc, SockServer server) : this(soc)
            {
                _server = server;
            }
            /// <summary>
            /// useful ipendpoint as easy to read string
            /// </summary>
            public virtual string RemoteEndpointString => IPFunctions.GetRemoteEndpointString(_soc);
            /// <summary>
            /// returns the connection property from the socket
            /// </summary>
            public bool Connected => _soc.Connected;

            public void Updatesoc(Socket soc)
            {
                // The old socket is closed before it is replaced, so a second connection from the
                // same address ends the first one.
                _soc.Close();
                _soc = soc;
            }

            public void Shutdown(SocketShutdown how)
            {
                if (_soc.Connected)
                    _soc.Shutdown(how);
            }

            public Socket ClientSoc => _soc;
            
            /// <summary>
            /// Returns no reply by default; subclasses override it to answer received data.
            /// </summary>
            public virtual SendInfo OnReceiveOk(BaseInfoSoc bufinfo, SockServer parent)
            {
                return default(SendInfo);
            }
        }
        /// <summary>
        /// dictionary of IPAdress<-->Socket
        /// you need to update funcitons
        /// if our connection method uses something
        /// other than Socket
        /// </summary>
        public interface ISockDictionary
        {
            void AddUpdateSocket(Socket soc);
            void Disconnectall();
            SocHolder getSocket(Socket sc);
            SocHolder getSocket(string ipaddress);
            IList<SocHolder> GetAll();
        }
        /// <summary>
        /// holds all active sockets
        /// </summary>
        public class SocDictionary : ISockDictionary
        {
            private SockServer _parent;

            /// <summary>
            /// Keyed by remote address without the port, so clients that share an IP address share
            /// one entry. A socket whose address cannot be read is stored under the empty string.
            /// </summary>
            private Dictionary<string, SocHolder> _dict;

            public SocDictionary(SockServer parent)
            {
                _dict = new Dictionary<string, SocHolder>();
                _parent = parent;
            }

            public void AddUpdateSocket(Socket soc)
            {
                string ipAddress = IPFunctions.GetIPAddress(soc);
                // Every access to the dictionary takes this lock, because accepts and reads arrive
                // on separate async callbacks.
                lock (_dict)
                {
                    if (_dict.ContainsKey(ipAddress))
                        _dict[ipAddress].Updatesoc(soc);
                    else
                        _dict.Add(ipAddress, _parent.GetNewSocHolder(soc));
                }
            }

            /// <summary>
            /// Shuts down the connected sockets but does not close them or remove their entries.
            /// </summary>
            public void Disconnectall()
            {
                lock (_dict)
                {
                    foreach (SocHolder holder in _dict.Values)
                    {
                        if (holder.Connected)
                            holder.Shutdown(SocketShutdown.Both);
                    }
                }
            }

            public SocHolder getSocket(string ipaddress)
            {
                lock (_dict)
                {
                    if (_dict.ContainsKey(ipaddress))
                        return _dict[ipaddress];
                    else
                        return null;
                }

            }

            public SocHolder getSocket(Socket soc)
            {
                string ipAddress = IPFunctions.GetIPAddress(soc);
                lock (_dict)
                {
                    if (_dict.ContainsKey(ipAddress))
                        return _dict[ipAddress];
                    else
                        return null;
                }
            }

            public IList<SocHolder> GetAll()
            {
                // Copies the holders into a new list under the lock, so callers can iterate it
                // while other threads add entries.
                List<SocHolder> lret = new List<SocHolder>();
                lock (_dict)
                {
                    foreach (SocHolder holder in _dict.Values)
                        lret.Add(holder);
                }
                return lret;
            }
        }
        #region IDisposable Support
        private bool disposedValue = false; // To detect redundant calls

        /// <summary>
        /// SocDictionary calls this factory for each new address; override it to supply a custom
        /// holder.
        /// </summary>
        public virtual SocHolder GetNewSocHolder(Socket soc)
        {
            return new SocHolder(soc);
        }

        protected virtual ISockDictionary GetNewsocDictionary()
        {
            return new SocDictionary(this);
        }

        public override void CloseandStop(bool basnyc = false)
        {
            // Closing the listener is reported with Fail_No_Reason; if any step throws, the same
            // status is reported again with the exception attached.
            ErrInfo oldResult = new ErrInfo(ActionResult.Fail_No_Reason);
            try

            {

                _ListenInfo.Close();
                UpdateStatus(oldResult, _ListenInfo);
                // Clients are shut down after the listener is closed, and their entries stay in
                // the dictionary.
                _dictSocket.Disconnectall();
            }
            catch (Exception ex)
            {
                oldResult.ex = ex;
                UpdateStatus(oldResult, _ListenInfo);
            }

        }

        /// <summary>
        /// Reflects only whether the listener is closed, not whether any client is connected.
        /// </summary>
        public override bool IsConnected {
            get
            {
                if(_ListenInfo != null)
                    return !_ListenInfo.isClosed;
                return false;
            }
        }

        public override void Connectionfail(ErrInfo info,BaseInfoSoc otherdata)
        {
            
        }

        protected virtual IPVersion GetIPVersion => IPVersion.Version4;

        public override SendInfo onReadOK(BaseInfoSoc bufinfo)
        {
            // Routes incoming data to the holder registered for the socket's remote address; data
            // from an address that is not in the dictionary gets no reply.
            SocHolder holder = _dictSocket.getSocket(bufinfo.soc);
            if(holder != null)
                return holder.OnReceiveOk(bufinfo,this);
            return null;
        }

        bool BindMe()
        {
            ErrInfo oldResult = new ErrInfo(ActionResult.Exception);
            try
            {
                

                // A malformed address in the settings throws here and is caught below, so BindMe
                // returns false.
                IPAddress ipadd = IPFunctions.FetchServerIP(Settings.IPAddress);
                AddressFamily addfam = IPFunctions.GetaddressFamily(GetIPVersion);
                LogInDebug("Trying bind on " + ipadd.ToString() + " " + addfam.ToString());
                _ListenInfo.soc = new Socket(addfam, SocketType.Stream, ProtocolType.Tcp);
                _ListenInfo.soc.Bind(new IPEndPoint(ipadd, Settings.ListeningPort));
                // Up to 100 pending connections can wait in the queue before they are accepted.
                _ListenInfo.soc.Listen(100);
                _ListenInfo.SetDebugstr();
                _ListenInfo.isClosed = false;
                return true;
            }
            catch (Exception ex)
            {
                oldResult.ex = ex;
                return false;
            }
            finally
            {
                // Runs on success and on failure, so each bind attempt posts a status, with the
                // exception attached when one occurred.
                UpdateStatus(oldResult, _ListenInfo);
            }
                
        }


        public IServerSettings Settings {
            get => (IServerSettings)_settings;
            set { _settings = value; }
        }

        public override bool Connectandstart()
        {
            // Accepting starts only after a successful bind; from then on the Listening status is
            // posted in the finally block whether BeginAccept succeeds or throws.
            if (BindMe())
            {
                ErrInfo oldres = new ErrInfo(ActionResult.Listening);
                try
                {
                    _ListenInfo.soc.BeginAccept(new AsyncCallback(OnConnectRequest), _ListenInfo);
                    return true;
                }
                catch (Exception ex)
                {
                    oldres.ex = ex;

                }
                finally
                {
                    UpdateStatus(oldres, _ListenInfo);
                }
            }
            return false;
        }
        private void OnConnectRequest(IAsyncResult ar)
        {
            // This status is posted for each accepted client once reading on it has begun.
            ErrInfo oldres = new ErrInfo(ActionResult.Connected_read_waiting);
            BaseInfoSoc state = (BaseInfoSoc)ar.AsyncState;

            BaseInfoSoc newstate = new BaseInfoSoc();
            
            try
            {
                // Once the listener is closed, an accept callback that arrives late does nothing
                // here.
                if (!_ListenInfo.isClosed)
                {
                    //we've got a connection
                    newstate.soc = state.soc.EndAccept(ar);
                    newstate.isClosed = false;
                    newstate.SetDebugstr();
                    // The socket must be registered before BeginRead so that onReadOK can find its
                    // holder for the first data received.
                    _dictSocket.AddUpdateSocket(newstate.soc);
                    BeginRead(newstate);
                    UpdateStatus(oldres, newstate);
                }
            }
            catch (Exception ex)
            {
                //WE have a problem
                newstate.isClosed = true;
                oldres.ex = ex;
                // Accept failures are reported against the listener, not against the new
                // connection.
                UpdateStatus(oldres, _ListenInfo);
            }
            finally
            {
                // Re-arming in finally keeps the accept loop going after a failed accept, as long
                // as the listener state is not closed.
                if (!state.isClosed)
                    state.soc.BeginAccept(new AsyncCallback(OnConnectRequest), state);
            }
        }

        protected virtual void Dispose(bool disposing)
        {
            // CloseandStop runs at most once however many times Dispose is called.
            if (!disposedValue)
            {
                CloseandStop();
                
            }
            disposedValue = true;
        }
        

        // This code added to correctly implement the disposable pattern.
        public void Dispose()
        {
            // Do not change this code. Put cleanup code in Dispose(bool disposing) above.
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

        

        /// <summary>
        /// Succeeds only if the listener is open, a holder exists for the exact address string and
        /// its socket is connected. Each failed check logs the payload text and returns false.
        /// </summary>
        public bool SendToIPAddress(ByteAppender ba,string sIPaddress)
        {
            if (IsConnected)
            {
                SocHolder holder = _dictSocket.getSocket(sIPaddress);
                if (holder != null)
                {
                    if (holder.Connected)
                    {
                        // The send is queued on the send worker, so true means it was started, not
                        // that it finished.
                        _sendData.RunAsyncAction(new BaseInfoSoc(holder.ClientSoc, ba));
                        return true;
                    }
                    else
                        LogAlways(_settings.Name + " " + sIPaddress + " target socket not connected" + ba.GetString);
                }
                else
                    LogAlways(_settings.Name + " " + sIPaddress + " ip address not found " + ba.GetString);
            }
            else
                LogAlways(_settings.Name +  " listener not connected " + ba.GetString);
            return false;
        }

        public void SendToAll(ByteAppender ba)
        {
            // Works on a snapshot from GetAll and skips holders whose socket is no longer
            // connected; no failure is reported to the caller.
            foreach (SocHolder holder in _dictSocket.GetAll())
            {
                if (holder.Connected)
                    _sendData.RunAsyncAction(new SendInfo(holder.ClientSoc, ba));
            }
        }
    }
}
