using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Reply to a finished-goods label lookup. It echoes the requested label number next to the
    /// matching records, so the caller can pair each reply with its request.
    /// </summary>
    [Serializable]
    [DataContract]
    [CLSCompliant(false)]
    [DebuggerDisplay("{ToString(),nq}")]
    public class CoreFGDetailsLogResponse : CoreMessage
    {
        #region Constructors

        public CoreFGDetailsLogResponse() : base() { }
        public CoreFGDetailsLogResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }
        /// <summary>
        /// Unlike the error constructor, this one does not chain to a base constructor explicitly,
        /// so any state CoreMessage sets on errors is left at its defaults.
        /// </summary>
        public CoreFGDetailsLogResponse(string AuthToken, string LabelNum)
        {
            this.AuthToken = AuthToken;
            this.LabelNum = LabelNum;
        }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// String: LABEL OR LIFETIME LABEL number to lookup
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public string LabelNum;


        /// <summary>
        /// LIST: VelvalinFGDetailsLog - list of matching log
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public List<VelvalinFGDetails> VelvalinFGDetailList;

        #endregion
    }
}
