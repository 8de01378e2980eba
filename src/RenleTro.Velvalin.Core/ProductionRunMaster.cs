using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// One production run of a machine center on a station. Open and close dates stay empty until set, so
    /// they are nullable.
    /// </summary>
    [Serializable]
    [DataContract]
    public class ProductionRunMaster
    {
        #region Constructors

        public ProductionRunMaster() { }

        #endregion

        #region Public Properties

        /// <summary>
        /// Property RecId
        /// </summary>
        [DataMember(IsRequired = false, Order = 0)]
        public Int64 RecId { get; set; }

        /// <summary>
        /// Property ProdRun
        /// </summary>
        [DataMember(IsRequired = true, Order = 1)]
        public string ProdRun { get; set; }

        /// <summary>
        /// Property MachineID
        /// </summary>
        [DataMember(IsRequired = true, Order = 2)]
        public string MachineID { get; set; }

        /// <summary>
        /// Property MachineCenter
        /// </summary>
        [DataMember(IsRequired = true, Order = 3)]
        public string MachineCenter { get; set; }

        /// <summary>
        /// Property StationName
        /// </summary>
        [DataMember(IsRequired = false, Order = 4)]
        public string StationName { get; set; }

        /// <summary>
        /// Property InboundUnits
        /// </summary>
        [DataMember(IsRequired = false, Order = 5)]
        public string InboundUnits { get; set; }

        /// <summary>
        /// Property OutboundUnits
        /// </summary>
        [DataMember(IsRequired = false, Order = 6)]
        public string OutboundUnits { get; set; }

        /// <summary>
        /// Property SavedInboundUnits
        /// </summary>
        [DataMember(IsRequired = false, Order = 7)]
        public string SavedInboundUnits { get; set; }

        /// <summary>
        /// Property SavedOutboundUnits
        /// </summary>
        [DataMember(IsRequired = false, Order = 8)]
        public string SavedOutboundUnits { get; set; }

        /// <summary>
        /// Property Status
        /// </summary>
        [DataMember(IsRequired = false, Order = 9)]
        public string Status { get; set; }

        /// <summary>
        /// Property MaterialUM
        /// </summary>
        [DataMember(IsRequired = false, Order = 10)]
        public string MaterialUM { get; set; }

        /// <summary>
        /// Property ProductSize
        /// </summary>
        [DataMember(IsRequired = false, Order = 11)]
        public string ProductSize { get; set; }

        /// <summary>
        /// Property InputMaterial
        /// </summary>
        [DataMember(IsRequired = false, Order = 12)]
        public double InputMaterial { get; set; }

        /// <summary>
        /// Property OutputMaterial
        /// </summary>
        [DataMember(IsRequired = false, Order = 13)]
        public double OutputMaterial { get; set; }

        /// <summary>
        /// Property TimeStamp
        /// </summary>
        [DataMember(IsRequired = false, Order = 14)]
        public DateTime TimeStamp { get; set; }

        /// <summary>
        /// Property OpenDate
        /// </summary>
        [DataMember(IsRequired = false, Order = 15)]
        public DateTime? OpenDate { get; set; }

        /// <summary>
        /// Property CloseDate
        /// </summary>
        [DataMember(IsRequired = false, Order = 16)]
        public DateTime? CloseDate { get; set; }

        #endregion
    }
}
