using System;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Plain reply to an insert or update: the result code alone, together with the authentication token.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    [CLSCompliant(false)]
    public class CoreResponse : CoreMessage
    {
        #region Constructors

        public CoreResponse() : base() { }
        public CoreResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = false, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// Int64: record id of an inserted record
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public Int64 RecId;

        #endregion
    }
}
