using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Reply that carries the machine center settings together with the authentication token.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    [CLSCompliant(false)]
    public class CoreMachineCenterResponse : CoreMessage
    {
        #region Constructors

        public CoreMachineCenterResponse() : base() { }
        public CoreMachineCenterResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }
        /// <summary>
        /// The list is stored by reference and is not copied, so later changes to the caller's list
        /// show up in the reply.
        /// </summary>
        public CoreMachineCenterResponse(string AuthToken, List<MachineCenter> pMachineCenterList)
        {
            this.AuthToken = AuthToken;
            this.MachineCenterList = pMachineCenterList; 
        }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// LIST MachineCenterMaster object
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public List<MachineCenter> MachineCenterList;

        #endregion
    }
}
