using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Reply that carries the production run records, together with the authentication token.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    [CLSCompliant(false)]
    public class CoreProductionRunMasterResponse : CoreMessage
    {
        #region Constructors

        public CoreProductionRunMasterResponse() : base() { }
        public CoreProductionRunMasterResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }
        /// <summary>
        /// The list is kept by reference. Any caller that changes it later also changes this reply
        /// before it is serialized.
        /// </summary>
        public CoreProductionRunMasterResponse(string AuthToken, List<ProductionRunMaster> pProductionRunList)
        {
            this.AuthToken = AuthToken;
            this.ProductionRunList = pProductionRunList;
        }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// LIST ProductionRunMaster object
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public List<ProductionRunMaster> ProductionRunList;

        #endregion
    }
}
