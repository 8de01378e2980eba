using System;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Reply to the station's authentication: the token the station sends with its requests.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    [CLSCompliant(false)]
    public class CoreAuthResponse : CoreMessage
    {
        #region Constructors

        public CoreAuthResponse() : base() { }
        public CoreAuthResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }
        public CoreAuthResponse(string AuthToken, string ClientId)
        {
            this.AuthToken = AuthToken;
            this.ClientId = ClientId;
        }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = false, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// String: identity of the station that authenticated
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public string ClientId;

        #endregion
    }
}
