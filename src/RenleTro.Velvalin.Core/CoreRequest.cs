using System;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// The arguments of one Core service operation. Each operation fills only the members it names;
    /// the rest stay empty.
    /// </summary>
    [Serializable]
    [DataContract]
    public class CoreRequest
    {
        #region Public Members

        /// <summary>
        /// String: Authentication Token the station got when it authenticated
        /// </summary>
        [DataMember(IsRequired = false, Order = 0)]
        public string AuthToken;

        /// <summary>
        /// String: identity of the station (authentication)
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public string ClientId;

        /// <summary>
        /// String: the key a lookup searches by (label number, unit id, inbound unit, direction)
        /// </summary>
        [DataMember(IsRequired = false, Order = 2)]
        public string Key;

        /// <summary>
        /// Int64: inbound unit number
        /// </summary>
        [DataMember(IsRequired = false, Order = 3)]
        public Int64 InboundUnit;

        /// <summary>
        /// Int64: outbound unit number
        /// </summary>
        [DataMember(IsRequired = false, Order = 4)]
        public Int64 OutboundUnit;

        /// <summary>
        /// String: machine center of a production run lookup
        /// </summary>
        [DataMember(IsRequired = false, Order = 5)]
        public string MachineCenter;

        /// <summary>
        /// String: machine id of a production run lookup
        /// </summary>
        [DataMember(IsRequired = false, Order = 6)]
        public string MachineID;

        /// <summary>
        /// DateTime: start of a date range
        /// </summary>
        [DataMember(IsRequired = false, Order = 7)]
        public DateTime? From;

        /// <summary>
        /// DateTime: end of a date range
        /// </summary>
        [DataMember(IsRequired = false, Order = 8)]
        public DateTime? To;

        /// <summary>
        /// UnitMaster to insert or update
        /// </summary>
        [DataMember(IsRequired = false, Order = 9)]
        public UnitMaster UnitMaster;

        /// <summary>
        /// ProductionRunMaster to insert or update
        /// </summary>
        [DataMember(IsRequired = false, Order = 10)]
        public ProductionRunMaster ProductionRun;

        /// <summary>
        /// VelvalinLabel (ticket) to insert
        /// </summary>
        [DataMember(IsRequired = false, Order = 11)]
        public VelvalinLabel Label;

        #endregion
    }
}
