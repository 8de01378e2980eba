using System;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Base of every Core reply: the result code and its message.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    public class CoreMessage
    {
        #region Constructors

        public CoreMessage()
        {
            this.ErrCode = ErrorCode.NoError;
            this.ErrMsg = string.Empty;
        }

        public CoreMessage(ErrorCode ErrCode, string ErrMsg)
        {
            this.ErrCode = ErrCode;
            this.ErrMsg = ErrMsg;
        }

        #endregion

        #region Public Members

        /// <summary>
        /// ErrorCode: result of the request
        /// </summary>
        [DataMember(IsRequired = true, Order = 100)]
        public ErrorCode ErrCode;

        /// <summary>
        /// String: text that goes with ErrCode
        /// </summary>
        [DataMember(IsRequired = false, Order = 101)]
        public string ErrMsg;

        /// <summary>
        /// True for every ErrCode but NoError.
        /// </summary>
        public bool IsError
        {
            get { return ErrCode != ErrorCode.NoError; }
        }

        public override string ToString()
        {
            return string.Format("{0} ErrCode: {1} ErrMsg: {2}", GetType().Name, ErrCode, ErrMsg);
        }

        #endregion
    }
}
