using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Reply that carries the finished-goods item codes, together with the authentication token.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    [CLSCompliant(false)]
    public class CoreFGItemCodeLogResponse : CoreMessage
    {
        #region Constructors

        public CoreFGItemCodeLogResponse() : base() { }
        public CoreFGItemCodeLogResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }
        public CoreFGItemCodeLogResponse(string AuthToken, List<FGItemCode> pFGItemCodeList)
        {
            this.AuthToken = AuthToken;
            this.FGItemCodeList = pFGItemCodeList;
        }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = false, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// LIST FGItemCode object
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public List<FGItemCode> FGItemCodeList;

        #endregion
    }
}
