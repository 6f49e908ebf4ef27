using CR.Bytes;
using CR.Logging;
using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using TComm.Sock;
using TComSettings.Common;

namespace TComm.SycroSocket
{
    /// <summary>
    /// This provides us with a socket connection
    /// easy to update for thread or tasks
    /// synchronous socket connection
    /// </summary>
    public class BaseSock : LoggingClass
    {

        /// <summary>
        /// Must be set through Init before logging or connecting; LogData and the endpoint helpers
        /// read it without a null check.
        /// </summary>
        protected TComSettings.SycroSocket.ISettings _settings;



        SockBuff _sb;

        private bool _AsyncReceive;
        public bool AsyncReceive {
            get => _AsyncReceive;
            set { _AsyncReceive = value; }
        }

        private bool _AlwaysLogRead;
        private bool _AlwaysLogsend;
        public ByteAppender _lastSend;

        private int _loopcount;// just so we know something is going on

        public BaseSock() :base()
        {
            AsyncReceive = true;
            AlwaysLogRead = false;
            AlwaysLogsend = false;
        }
        public void Listen(int backlog)
        {
            _sb?.Listen(backlog);
        }

        /// <summary>
        /// False until Connect or BindMe has created the socket buffer.
        /// </summary>
        public virtual bool IsConnected => _sb?.IsConnected ?? false;

        /// <summary>
        /// do the equivalent of connect+ open comm port
        /// try to connect a socket
        /// if connect ok return true
        /// Else return false and try again
        /// </summary>
        /// <returns></returns>
        public bool Connect()
        {
            //first we will get an ip address and port
            //using connect type information
            socendpoit ipendpoint = socendpoit.GetNewSocEP(this);// deals with more than 1 address
            // A null endpoint means the settings could not be turned into an address, which is
            // already logged.
            if (ipendpoint == null)
                return false;
            Socket socA = ipendpoint.Soc;
            // The buffer is kept even if connect fails, so OnConnectfail and CloseandShutdown
            // still have it.
            _sb = GetNewSetSocket(socA);

            
            try
            {
                LogInDebug("Try to connect " + ipendpoint.EndPoint.ToString());
                socA.Connect(ipendpoint.EndPoint);

                LogInDebug("Socket connected to " + socA.RemoteEndPoint.ToString());
                return true;
            }
            catch (ArgumentNullException ane)
            {
                LogInDebug("ArgumentNullException : " + ane.ToString());
                OnConnectfail(ane,_sb);
            }
            catch (SocketException se)
            {
                LogException("connect", se);
                OnConnectfail(se, _sb);
            }
            catch (Exception ex)
            {
                LogException("Unexpected exception  connect", ex);
                OnConnectfail(ex, _sb);
                
            }
            return false;

        }

        /// <summary>
        /// we will be listening on a socket
        /// for an in coming connection
        /// </summary>
        /// <returns></returns>
        protected bool BindMe()
        {
            /////trying to bind
            try
            {
                socendpoit ipendpoint = socendpoit.GetNewSocEP(this);// deals with more than 1 address
                LogInDebug("Trying bind on " + ipendpoint.ipadd.ToString() + " " + ipendpoint.AddressFamily.ToString());
                // Binds only; callers must call Listen before Accept.
                _sb = GetNewSetSocket(ipendpoint.Soc);
                ipendpoint.Soc.Bind(ipendpoint.EndPoint);
                LogInDebug("Bind  OK " + ipendpoint.ipadd.ToString() + " " + ipendpoint.AddressFamily.ToString());
                return true;
            }
            catch (Exception ex)
            {
                LogException("BindMe", ex);
                return false;
            }
        }

        /// <summary>
        /// if true will  always send  header msg msg end  message read from the connection  
        /// </summary>
        public bool AlwaysLogRead {
            get => _AlwaysLogRead;
            set { _AlwaysLogRead = value; }
        }

        /// <summary>
        /// if true will   header msg msg end 
        /// when a message is send 
        /// </summary>
        public bool AlwaysLogsend {
            get => _AlwaysLogsend;
            set { _AlwaysLogsend = value; }
        }


        protected virtual void OnConnectfail(Exception ex, SockBuff sb)
        {
        }

        public SockBuff Accept()
        {
            // Throws if neither Connect nor BindMe has run, because _sb is still null.
            return _sb.Accept(this);
        }

        public virtual SockBuff GetNewSocket()
        {
            return new SockBuff(this);
        }

        protected SockBuff GetNewSetSocket(Socket soc)
        {
            
            SockBuff sb = GetNewSocket();
            sb.SetSock(soc);
            return sb;
        }

        protected SockBuff GetSoc()
        {
            return _sb;
        }
        /// <summary>
        /// This function will just copy the bits
        /// we get one from the OveridableSocketFunctions
        /// </summary>
        /// <param name="sb"></param>
        /// <returns></returns>
        protected SockBuff GetNewSetSocket(SockBuff sb)
        {
            SockBuff sbnew = GetNewSocket();
            
            sbnew.SetSock(sb);
            
            return sbnew;
        }

        public virtual void Init(TComSettings.SycroSocket.ISettings settings, CR.Logging.ALogBase logger)
        {
            _logger = logger;
            _settings = settings;
        }

        protected virtual IPVersion GetIPVersion => IPVersion.Version4;

        #region Basic read write version for send and recieve or srever and client

        /// <summary>
        /// handle the conversions and return response
        /// to send back if no response return
        /// null or empty
        /// </summary>
        /// <param name="sb"></param>
        /// <returns></returns>
        public virtual ByteAppender HandleReceive(SockBuff sb)
        {
            return default(ByteAppender);
        }


        public override void LogData(string msg, bool bonlyinDebug)
        {
            base.LogData(_settings.Name + " " + msg , bonlyinDebug);
        }

        /// <summary>
        /// log always header msg msg end 
        /// 
        /// </summary>
        /// <param name="msg"></param>
        public override void LogAlways(string msg)
        {
            base.LogAlways(_settings.Name + " " + msg);
        }

        /// <summary>
        /// if global debug true header msg msg end 
        /// if local debug try true header msg msg end 
        /// </summary>
        /// <param name="msg"></param>
        public override void LogInDebug(string msg)
        {
            base.LogInDebug(_settings.Name + " " + msg);
        }

        /// <summary>
        /// logs an exception header msg msg detail
        /// end always AlwaysLog must be true or GLobalDebug true
        /// LocalDebug true
        /// </summary>
        /// <param name="preamble"></param>
        /// <param name="ex"></param>
        public override void LogException(string preamble, Exception ex)
        {
            // No separator is added between the name and the preamble.
            base.LogException(_settings.Name + preamble, ex);
        }

        private object GrtMeifreceiveLog()
         {
            return null;
            }

        internal void LoglastSend()
        {
            if (_lastSend != null)
            {
                    LogAlways("last send was" + _lastSend.GetCPlusPlusString(false));
            }
            else
            {
                    LogAlways("last send was nothing");
                }
            }

        /// <summary>
        /// not really portable looks for more data
        /// interrup should return the appender to send back
        /// or nothing.
        /// Log information from sockbuff sb
        /// for this to work property must be 
        /// resoned  to true to  ges out of this function
        /// This style function is herited by client socket
        /// scanner tcp server
        /// </summary>
        /// <param name="sb"></param>
        protected virtual void TryReceiveSendLoop<t>(SockBuff sb
            , int Receivbuffen = -1) where t: ByteAppender, new()
        {
            sb.TryReceive = true;
            _loopcount = 0;
            // The loop only ends when something sets sb.TryReceive to false, for example
            // HandleReceive.
            while (sb.TryReceive)
            {
                // The -1 sentinel is replaced from settings on the first pass and stays fixed
                // afterwards.
                if (Receivbuffen == -1)
                    Receivbuffen = _settings.Receivebuflen;
                if (AsyncReceive)
                    sb.ReceiveAsync<t>(Receivbuffen);
                else
                    sb.Receive<t>(Receivbuffen);
                

                // A null reply sends nothing; otherwise the buffer is cleared before sending so
                // the next receive starts empty.
                ByteAppender ba = HandleReceive(sb);
                if (ba != null)
                {
                    sb.ClearBuff();
                    // Kept so LoglastSend can report it after a failure.
                    _lastSend = ba;
                    sb.Send(ba);
                }
                
            }

        }
        #endregion
        #region classes to deal with ipv4 and v6
        private class socendpoit
        {
            public Socket Soc;
            public EndPoint EndPoint;
            public IPAddress ipadd;
            public AddressFamily AddressFamily;

            internal static socendpoit GetNewSocEP(BaseSock parent)
            {
                try
                {
                    socendpoit ret = new socendpoit();
                    ret.ipadd = IPFunctions.FetchServerIP(parent._settings.IPAddress);
                    // The address family comes from GetIPVersion and has to match the configured
                    // address, or creating the endpoint or socket fails.
                    ret.AddressFamily = IPFunctions.GetaddressFamily(parent.GetIPVersion);
                    ret.EndPoint = new IPEndPoint(ret.ipadd, parent._settings.Port);
                    ret.Soc = new Socket(ret.AddressFamily, SocketType.Stream, ProtocolType.Tcp);

                    return ret;
                    
                }
                catch (Exception ex)
                {
                    parent?.LogException("GetNewSocEP",ex);
                    return null;
                }
            }
        }

        #endregion

        public virtual void CloseandShutdown()
        {

            if (_sb != null)
            {
                // Both directions are shut down before the socket is closed.
                _sb.Shutdown(SocketShutdown.Both);
                _sb.Close();
            }
        }
    }


}
