using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Reply that carries the purchased lots received from accounting, together with the
    /// authentication token.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    [CLSCompliant(false)]
    public class CoreSageUnitMasterResponse : CoreMessage
    {
        #region Constructors

        public CoreSageUnitMasterResponse() : base() { }
        public CoreSageUnitMasterResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }
        /// <summary>
        /// The list is stored as given, so a null list produces a reply with no lot records.
        /// </summary>
        public CoreSageUnitMasterResponse(string AuthToken, List<SageUnitMaster> pSageUnitMasterList)
        {
            this.AuthToken = AuthToken;
            this.SageUnitMasterList = pSageUnitMasterList;
        }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// LIST SageUnitMaster object
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public List<SageUnitMaster> SageUnitMasterList;

        #endregion
    }
}
