using System;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Reply to a ticket (label) lookup: the label found, or the label number asked for.
    /// </summary>
    [Serializable]
    [DataContract]
    [DebuggerDisplay("{ToString(),nq}")]
    [CLSCompliant(false)]
    public class CoreTicketLogResponse : CoreMessage
    {
        #region Constructors

        public CoreTicketLogResponse() : base() { }
        public CoreTicketLogResponse(ErrorCode ErrCode, string ErrMsg) : base(ErrCode, ErrMsg) { }
        public CoreTicketLogResponse(string AuthToken, VelvalinLabel TicketResponse)
        {
            this.AuthToken = AuthToken;
            this.TicketResponse = TicketResponse;
            this.LabelNum = TicketResponse == null ? null : TicketResponse.LabelNum;
        }

        #endregion

        #region Public Members

        /// <summary>
        /// String: Authentication Token
        /// </summary>
        [DataMember(IsRequired = false, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// VelvalinLabel: the ticket found
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public VelvalinLabel TicketResponse;

        /// <summary>
        /// String: label number (the highest one, for a highest-number lookup)
        /// </summary>
        [DataMember(IsRequired = false, Order = 2)]
        public string LabelNum;

        #endregion
    }
}
