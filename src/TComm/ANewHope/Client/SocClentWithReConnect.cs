/*
 * Keeps one TCP connection to a server alive and passes what it reads to an overridable handler.
 * Connect sets _running and starts a keeper thread that wakes every RetryConnectwaitSecs and calls
 * TryConnect when the link is down; each successful connect starts a read thread for that socket.
 * The read thread hands every chunk to OnReceiveBytes, signals _replied so a SendBuff waiting for
 * an answer can return, and sends back any non-null result. _conlock guards which socket is
 * current, _sendlock lets only one send and its reply wait run at a time, and Close clears
 * _running, stops the keeper and shuts the socket down.
 */
using CR.Bytes;
using CR.Logging;
using System;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using TComm.Sock;
using TComSettings.Sock;

namespace TComm.ANewHope.Client
{
    /// <summary>
    /// TCP client to the settings' IPAddress and RemotePort that keeps its connection: Connect
    /// starts a keeper thread that calls SendHeartBeatOrReconnect every RetryConnectwaitSecs, which
    /// connects again when the link is down. Each chunk read goes to OnReceiveBytes, and a result
    /// that is not null is sent back.
    /// </summary>
    public class SocClentWithReConnect : LoggingClass
    {
        protected IClientRegularConnectSettings _settings;
        private Socket _soc;
        private volatile bool _running;
        /// <summary>
        /// Each keeper thread waits on the event it was started with, so Close ends it and a later
        /// Connect starts a fresh one with a new event.
        /// </summary>
        private ManualResetEvent _stop;
        /// <summary>
        /// Set by the read thread after every chunk and reset by SendBuff just before sending, so a
        /// wait only ends on data read after that send began.
        /// </summary>
        private readonly AutoResetEvent _replied = new AutoResetEvent(false);
        private readonly object _conlock = new object();
        private readonly object _sendlock = new object();

        public SocClentWithReConnect(IClientRegularConnectSettings settings)
        {
            _settings = settings;
        }

        public bool IsConnectedandRunning
        {
            get
            {
                // Read once so the null check and the Connected check use the same socket even if
                // another thread sets _soc to null meanwhile.
                Socket soc = _soc;
                return _running && soc != null && soc.Connected;
            }
        }

        /// <summary>
        /// Tries to connect now and keeps trying from then on until Close. True when connected now.
        /// </summary>
        public virtual bool Connect()
        {
            if (!_running)
            {
                // Set before TryConnect runs, since TryConnect refuses to connect while _running
                // is false.
                _running = true;
                ManualResetEvent stop = new ManualResetEvent(false);
                _stop = stop;
                new Thread(() => KeepConnected(stop)) { IsBackground = true, Name = _settings.AMName + " keeper" }.Start();
            }
            return TryConnect();
        }

        private void KeepConnected(ManualResetEvent stop)
        {
            // A setting of zero or less falls back to 30 seconds, e.g. 0 gives a 30000 ms wait.
            int waitms = (_settings.RetryConnectwaitSecs > 0 ? _settings.RetryConnectwaitSecs : 30) * 1000;
            // WaitOne returns true only once Close sets the event, which ends the loop; a timeout
            // means another round.
            while (!stop.WaitOne(waitms))
            {
                try
                {
                    SendHeartBeatOrReconnect();
                }
                catch (Exception ex)
                {
                    LogException(_settings.AMName + " heartbeat or reconnect ", ex);
                }
            }
        }

        /// <summary>
        /// Runs every RetryConnectwaitSecs while started: connects again when the link is down.
        /// </summary>
        protected virtual void SendHeartBeatOrReconnect()
        {
            if (!IsConnectedandRunning)
                TryConnect();
        }

        private bool TryConnect()
        {
            lock (_conlock)
            {
                // Checked again inside the lock so the keeper and a caller racing here do not open
                // two connections.
                if (IsConnectedandRunning)
                    return true;
                if (!_running)
                    return false;
                Socket soc = null;
                try
                {
                    IPAddress ip = IPFunctions.FetchServerIP(_settings.IPAddress);
                    soc = new Socket(ip.AddressFamily, SocketType.Stream, ProtocolType.Tcp);
                    // A LocalPort above zero fixes the client's own port, bound on the any-address
                    // of the server's address family.
                    if (_settings.LocalPort > 0)
                        soc.Bind(new IPEndPoint(ip.AddressFamily == AddressFamily.InterNetworkV6 ? IPAddress.IPv6Any : IPAddress.Any, _settings.LocalPort));
                    IAsyncResult ar = soc.BeginConnect(ip, _settings.RemotePort, null, null);
                    // With TimeoutMS of zero or less there is no limit, and EndConnect blocks
                    // until the connect completes or fails.
                    if (_settings.TimeoutMS > 0 && !ar.AsyncWaitHandle.WaitOne(_settings.TimeoutMS))
                        throw new TimeoutException("no answer in " + _settings.TimeoutMS + " ms");
                    soc.EndConnect(ar);
                    _soc = soc;
                    // Captured so the read thread keeps its own socket even after _soc is replaced
                    // or cleared.
                    Socket reading = soc;
                    new Thread(() => ReadLoop(reading)) { IsBackground = true, Name = _settings.AMName + " read" }.Start();
                    LogAlways(_settings.AMName + " connected to " + IPFunctions.GetRemoteEndpointString(soc));
                    return true;
                }
                catch (Exception ex)
                {
                    // The half-made socket is closed so a failed try leaves nothing open and _soc
                    // unchanged.
                    soc?.Close();
                    LogException(_settings.AMName + " connect to " + _settings.IPAddress + " port " + _settings.RemotePort + " ", ex);
                    return false;
                }
            }
        }

        private void ReadLoop(Socket soc)
        {
            // One buffer reused for every read; a ReceiveBuffLen of zero or less gives 8192 bytes.
            byte[] buf = new byte[_settings.ReceiveBuffLen > 0 ? _settings.ReceiveBuffLen : 8192];
            try
            {
                int n;
                // A read of 0 bytes means the server closed its side; an exception leaves the loop
                // through the catch instead.
                while ((n = soc.Receive(buf)) > 0)
                {
                    // Only the n bytes read are copied, so the handler never sees leftover bytes
                    // from an earlier, longer read.
                    byte[] got = new byte[n];
                    Array.Copy(buf, got, n);
                    BawithSoc ba = new BawithSoc(got) { Soc = soc };
                    BawithSoc reply = null;
                    try
                    {
                        reply = OnReceiveBytes(ba);
                    }
                    catch (Exception ex)
                    {
                        LogException(_settings.AMName + " handling read ", ex);
                    }
                    // Set before sending the reply: a caller waiting in SendBuff holds _sendlock,
                    // so sending first would block this thread on that lock while the caller waits
                    // for this very signal.
                    _replied.Set();
                    if (reply != null)
                        SendBuff(reply, false);
                }
            }
            catch (Exception ex)
            {
                if (_running)
                    LogException(_settings.AMName + " read ", ex);
            }
            lock (_conlock)
            {
                // Cleared only if no newer connection has already replaced this socket, so a late
                // exit does not drop the current link.
                if (_soc == soc)
                    _soc = null;
            }
            soc.Close();
            LogAlways(_settings.AMName + " disconnected");
        }

        /// <summary>
        /// Bytes read from the server; a result that is not null is sent back.
        /// </summary>
        public virtual BawithSoc OnReceiveBytes(BawithSoc ba)
        {
            return null;
        }

        public bool SendBuff(BawithSoc ba)
        {
            return SendBuff(ba, ba.awaitreply);
        }

        /// <summary>
        /// Sends the bytes; with awaitreply it then waits up to TimeoutMS for the server to send
        /// something back. False, logged, when not connected, when the send fails or no reply came.
        /// </summary>
        public bool SendBuff(ByteAppender ba, bool awaitreply)
        {
            Socket soc = _soc;
            if (soc == null || !_running)
            {
                LogAlways(_settings.AMName + " not connected, not sent " + ba.GetCPlusPlusString(false));
                return false;
            }
            lock (_sendlock)
            {
                try
                {
                    // Reset before sending so a chunk that arrived earlier does not count as the
                    // answer.
                    _replied.Reset();
                    soc.Send(ba.Buff, 0, ba.Length, SocketFlags.None);
                    LogInDebug(_settings.AMName + " sent " + ba.GetCPlusPlusString(false));
                }
                catch (Exception ex)
                {
                    LogException(_settings.AMName + " send ", ex);
                    return false;
                }
                // Any chunk read counts as the reply; its bytes go to OnReceiveBytes, not to this
                // caller.
                if (awaitreply && !_replied.WaitOne(_settings.TimeoutMS))
                {
                    LogAlways(_settings.AMName + " no reply in " + _settings.TimeoutMS + " ms");
                    return false;
                }
                return true;
            }
        }

        /// <summary>
        /// Stops the keeper and closes the connection.
        /// </summary>
        public virtual void Close()
        {
            // Cleared first so TryConnect refuses new connections and the read loop's ending is
            // not logged as an error.
            _running = false;
            _stop?.Set();
            Socket soc;
            lock (_conlock)
            {
                // Taken and cleared under _conlock so a TryConnect or ReadLoop running alongside
                // sees no current socket afterwards.
                soc = _soc;
                _soc = null;
            }
            if (soc != null)
            {
                try
                {
                    // Shutting down makes the read thread's blocked Receive return or throw, so
                    // that thread leaves its loop.
                    soc.Shutdown(SocketShutdown.Both);
                }
                catch (Exception)
                {
                    // the peer has gone already
                }
                soc.Close();
            }
        }
    }
}
