/*
 * Lets a send operation carry a second buffer for its reply, so a reply longer than one read can
 * be gathered in pieces. SendInfoWithReply creates a ReplyBuffHolder built from itself and returns
 * it from GetReplyInfo once SetBuffReplyAddspace has attached a buffer. ReplyBuffHolder adds up
 * every ByteCount set on it and uses that total as the offset and remaining size of the next read.
 */
using CR.Bytes;
using System;
using System.Net.Sockets;

namespace TComm.Sock
{
    public class SendInfoWithReply : SendInfo
    {
        ReplyBuffHolder _ReplyBuffHolder;
        public SendInfoWithReply(BaseInfoSoc ri, ByteAppender ba, AsyncCallback asc) : base(ri, ba, asc)
        {
            // The holder is built from this object and shares its callback; it has no buffer until
            // SetBuffReplyAddspace is called.
            _ReplyBuffHolder = new ReplyBuffHolder(this, asc);
        }

        public void SetBuffReplyAddspace(ByteAppender ba, int extraLen)
        {
            _ReplyBuffHolder.AddSpaceAfterTotalReceived(ba, extraLen);
        }
        public override SendInfo GetReplyInfo(ComSocketBase parent)
        {
            // Until a reply buffer is attached, replies go through the base SendInfo logic.
            if (_ReplyBuffHolder.ba != null)
                return _ReplyBuffHolder;
            else
                return base.GetReplyInfo(parent);
        }
    }

    public class ReplyBuffHolder : SendInfo
    {
        private int _totalLenReceived;
        public ReplyBuffHolder(BaseInfoSoc ri, AsyncCallback asc) : base(ri, asc)
        {

        }
        /// <summary>
        /// amount actually read
        /// </summary>
        public override int ByteCount {
            get => _byteCount;
            set
            {
                _byteCount = value;
                // Each read adds to the running total, so reads of 40 and then 25 bytes leave it
                // at 65.
                _totalLenReceived += value;
            }
        }
        ///start reading again
        internal override int BufReadStartPoint => _totalLenReceived;
        ///read enough to fill buffer
        internal override int BufReadSize => ba.Length - _totalLenReceived;

        /// <summary>
        /// Resizes the buffer to what was already received plus extraLen. With 40 bytes received
        /// and extraLen 20 the length becomes 60, so the next read asks for 20 bytes at offset 40.
        /// </summary>
        public void AddSpaceAfterTotalReceived(ByteAppender ba,int extraLen)
        {
            this.ba = ba;
            ba.Resize(_totalLenReceived + extraLen);
        }
    }
}
