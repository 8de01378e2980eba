using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Reply that carries the inventory unit records, together with the authentication token.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    [CLSCompliant(false)]
    public class CoreUnitMasterResponse : CoreMessage
    {
        #region Constructors

        public CoreUnitMasterResponse() : base() { }
        public CoreUnitMasterResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }
        /// <summary>
        /// The list reference is stored without a copy, and a null list is accepted as is.
        /// </summary>
        public CoreUnitMasterResponse(string AuthToken, List<UnitMaster> pUnitMasterList)
        {
            this.AuthToken = AuthToken;
            this.UnitMasterList = pUnitMasterList;
        }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// LIST UnitMaster object
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public List<UnitMaster> UnitMasterList;

        #endregion
    }
}
