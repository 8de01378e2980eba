using System;
using System.Runtime.Serialization;
using Microsoft.VisualBasic;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// One inventory unit tied to a production run. The unit numbers are held as text, although the
    /// constructor takes them as integers.
    /// </summary>
    [Serializable]
    [DataContract]
    public class UnitMaster
    {
        #region Constructors

        public UnitMaster() { }

        /// <summary>
        /// Constructor for UnitMaster
        /// </summary>
        /// <param name="ProdRun"></param>
        /// <param name="InboundUnit"></param>
        /// <param name="OutboundUnit"></param>
        /// <param name="UMCost"></param>
        /// <param name="TotalMaterialCost"></param>
        /// <param name="CountedBy"></param>
        /// <param name="UnusedMaterialAmt"></param>
        /// <param name="MaterialUM"></param>
        /// <param name="ItemCode"></param>
        /// <param name="Lengths"></param>
        /// <param name="OutputProcess"></param>
        /// <param name="Vendor"></param>
        /// <param name="PO_Nbr"></param>
        public UnitMaster(string ProdRun, Int64 InboundUnit, Int64 OutboundUnit,
                            decimal UMCost, decimal TotalMaterialCost,
                            string CountedBy, int UnusedMaterialAmt, string MaterialUM, string ItemCode,
                            int Lengths, string OutputProcess, string Vendor, string PO_Nbr)
        {
            this.ProdRun = ProdRun;
            // The Int64 unit numbers are turned into text in the current culture. For example,
            // 1042 becomes "1042".
            this.InboundUnit = InboundUnit.ToString();
            this.OutboundUnit = OutboundUnit.ToString();
            this.UMCost = UMCost;
            this.TotalMaterialCost = TotalMaterialCost;
            this.CountedBy = CountedBy;
            this.UnusedMaterialAmt = UnusedMaterialAmt;
            this.MaterialUM = MaterialUM;
            this.ItemCode = ItemCode;
            this.Lengths = Lengths;
            this.OutputProcess = OutputProcess;
            this.Vendor = Vendor;
            this.PO_Nbr = PO_Nbr;
            // The timestamp is taken when the object is built, in local time, so a record made
            // this way always carries its creation time.
            this.TimeStamp = DateAndTime.Now;
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// Property RecId
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public Int64 RecId { get; set; }

        /// <summary>
        /// Property ProdRun
        /// </summary>
        [DataMember(IsRequired = true, Order = 1)]
        public string ProdRun { get; set; }

        /// <summary>
        /// Property InboundUnit
        /// </summary>
        [DataMember(IsRequired = true, Order = 2)]
        public string InboundUnit { get; set; }

        /// <summary>
        /// Property OutboundUnit
        /// </summary>
        [DataMember(IsRequired = true, Order = 3)]
        public string OutboundUnit { get; set; }

        /// <summary>
        /// Property UMCost
        /// </summary>
        [DataMember(IsRequired = true, Order = 4)]
        public decimal UMCost { get; set; }

        /// <summary>
        /// Property CountedBy
        /// </summary>
        [DataMember(IsRequired = false, Order = 5)]
        public string CountedBy { get; set; }

        /// <summary>
        /// Property UnusedMaterialAmt
        /// </summary>
        [DataMember(IsRequired = false, Order = 6)]
        public int UnusedMaterialAmt { get; set; }

        /// <summary>
        /// Property MaterialUM
        /// </summary>
        [DataMember(IsRequired = false, Order = 7)]
        public string MaterialUM { get; set; }

        /// <summary>
        /// Property ItemCode
        /// </summary>
        [DataMember(IsRequired = false, Order = 8)]
        public string ItemCode { get; set; }

        /// <summary>
        /// Property Lengths
        /// </summary>
        [DataMember(IsRequired = false, Order = 9)]
        public int Lengths { get; set; }

        /// <summary>
        /// Property OutputProcess
        /// </summary>
        [DataMember(IsRequired = false, Order = 10)]
        public string OutputProcess { get; set; }

        /// <summary>
        /// Property Vendor
        /// </summary>
        [DataMember(IsRequired = false, Order = 11)]
        public string Vendor { get; set; }

        /// <summary>
        /// Property PO_Nbr
        /// </summary>
        [DataMember(IsRequired = false, Order = 12)]
        public string PO_Nbr { get; set; }

        /// <summary>
        /// Property TimeStamp
        /// </summary>
        [DataMember(IsRequired = true, Order = 13)]
        public DateTime TimeStamp { get; set; }

        /// <summary>
        /// Property TotalMaterialCost
        /// </summary>
        [DataMember(IsRequired = false, Order = 14)]
        public decimal TotalMaterialCost { get; set; }

        #endregion
    }
}
