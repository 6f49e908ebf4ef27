/*
 * Sends a byte buffer over a fresh TCP connection on each call: it resolves the server, connects
 * within TimeoutMS, sends, optionally reads once, shuts down and disposes the socket, and turns
 * any failure into a logged false.
 */
using CR.Bytes;
using CR.Logging;
using System;
using System.Net;
using System.Net.Sockets;
using TComSettings.Sock;

namespace TComm.Sock.AlwaysConect
{
    /// <summary>
    /// Client that opens a new connection to IPAddress:RemotePort for every send and closes it
    /// afterwards.
    /// </summary>
    public class ConenctEachTimeClient : LoggingClass
    {
        private readonly IClientRegularConnectSettings _settings;

        public ConenctEachTimeClient(IClientRegularConnectSettings settings)
        {
            _settings = settings;
        }

        /// <summary>
        /// Connects, sends, with awaitreply reads once (up to TimeoutMS), then closes. False,
        /// logged, when any step fails.
        /// </summary>
        public bool SendBuff(ByteAppender ba, bool awaitreply)
        {
            try
            {
                IPAddress ip = IPFunctions.FetchServerIP(_settings.IPAddress);
                using (Socket soc = new Socket(ip.AddressFamily, SocketType.Stream, ProtocolType.Tcp))
                {
                    // The same TimeoutMS limits both the send and the reply read; 0 means no limit
                    // for either.
                    soc.ReceiveTimeout = _settings.TimeoutMS;
                    soc.SendTimeout = _settings.TimeoutMS;
                    IAsyncResult ar = soc.BeginConnect(ip, _settings.RemotePort, null, null);
                    if (_settings.TimeoutMS > 0 && !ar.AsyncWaitHandle.WaitOne(_settings.TimeoutMS))
                        throw new TimeoutException("no answer in " + _settings.TimeoutMS + " ms");
                    soc.EndConnect(ar);
                    soc.Send(ba.Buff, 0, ba.Length, SocketFlags.None);
                    // Only one read is made and its bytes are dropped; a reply slower than
                    // TimeoutMS throws and gives false, while a server closing without answering
                    // still gives true.
                    if (awaitreply)
                        soc.Receive(new byte[_settings.ReceiveBuffLen > 0 ? _settings.ReceiveBuffLen : 8192]);
                    soc.Shutdown(SocketShutdown.Both);
                }
                return true;
            }
            catch (Exception ex)
            {
                LogException(_settings.AMName + " send to " + _settings.IPAddress + " port " + _settings.RemotePort + " ", ex);
                return false;
            }
        }
    }
}
