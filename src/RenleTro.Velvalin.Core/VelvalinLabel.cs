using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// One unit ticket (label). Every quantity travels as text, so callers must parse them before doing
    /// any arithmetic. FGDetails holds the finished-goods lines of an FG label.
    /// </summary>
    [Serializable]
    [DataContract]
    public class VelvalinLabel
    {
        #region Constructors

        public VelvalinLabel() { }

        #endregion

        #region Public Properties

        /// <summary>
        /// Property LabelNum
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public string LabelNum { get; set; }

        /// <summary>
        /// Property ItemCode
        /// </summary>
        [DataMember(IsRequired = false, Order = 1)]
        public string ItemCode { get; set; }

        /// <summary>
        /// Property LF
        /// </summary>
        [DataMember(IsRequired = false, Order = 2)]
        public string LF { get; set; }

        /// <summary>
        /// Property BF
        /// </summary>
        [DataMember(IsRequired = false, Order = 3)]
        public string BF { get; set; }

        /// <summary>
        /// Property PC
        /// </summary>
        [DataMember(IsRequired = false, Order = 4)]
        public string PC { get; set; }

        /// <summary>
        /// Property Ply
        /// </summary>
        [DataMember(IsRequired = false, Order = 5)]
        public string Ply { get; set; }

        /// <summary>
        /// Property Cap
        /// </summary>
        [DataMember(IsRequired = false, Order = 6)]
        public string Cap { get; set; }

        /// <summary>
        /// Property Fill
        /// </summary>
        [DataMember(IsRequired = false, Order = 7)]
        public string Fill { get; set; }

        /// <summary>
        /// Property NumOfFill
        /// </summary>
        [DataMember(IsRequired = false, Order = 8)]
        public string NumOfFill { get; set; }

        /// <summary>
        /// Property Width
        /// </summary>
        [DataMember(IsRequired = false, Order = 9)]
        public string Width { get; set; }

        /// <summary>
        /// Property Thickness
        /// </summary>
        [DataMember(IsRequired = false, Order = 10)]
        public string Thickness { get; set; }

        /// <summary>
        /// Property Species
        /// </summary>
        [DataMember(IsRequired = false, Order = 11)]
        public string Species { get; set; }

        /// <summary>
        /// Property Grade
        /// </summary>
        [DataMember(IsRequired = false, Order = 12)]
        public string Grade { get; set; }

        /// <summary>
        /// Property Vendor
        /// </summary>
        [DataMember(IsRequired = false, Order = 13)]
        public string Vendor { get; set; }

        /// <summary>
        /// Property Lengths
        /// </summary>
        [DataMember(IsRequired = false, Order = 14)]
        public string Lengths { get; set; }

        /// <summary>
        /// Property WorkCenter
        /// </summary>
        [DataMember(IsRequired = false, Order = 15)]
        public string WorkCenter { get; set; }

        /// <summary>
        /// Property CountedBy
        /// </summary>
        [DataMember(IsRequired = false, Order = 16)]
        public string CountedBy { get; set; }

        /// <summary>
        /// Property DateField
        /// </summary>
        [DataMember(IsRequired = false, Order = 17)]
        public string DateField { get; set; }

        /// <summary>
        /// Property ProductSize
        /// </summary>
        [DataMember(IsRequired = false, Order = 18)]
        public string ProductSize { get; set; }

        /// <summary>
        /// Property Direction
        /// </summary>
        [DataMember(IsRequired = false, Order = 19)]
        public string Direction { get; set; }

        /// <summary>
        /// Property Type
        /// </summary>
        [DataMember(IsRequired = false, Order = 20)]
        public string Type { get; set; }

        /// <summary>
        /// Property MachineCenter
        /// </summary>
        [DataMember(IsRequired = false, Order = 21)]
        public string MachineCenter { get; set; }

        /// <summary>
        /// Property MachineID
        /// </summary>
        [DataMember(IsRequired = false, Order = 22)]
        public string MachineID { get; set; }

        /// <summary>
        /// Property FGDetails
        /// </summary>
        [DataMember(IsRequired = false, Order = 23)]
        public List<VelvalinFGDetails> FGDetails { get; set; }

        #endregion
    }
}
