using System;
using System.Runtime.Serialization;
using System.Diagnostics.CodeAnalysis;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// One purchased lot as received from accounting. Only RecId and LotSerialNo are required on
    /// the wire.
    /// </summary>
    [Serializable]
    [DataContract]
    public class SageUnitMaster
    {
        #region Constructors

        public SageUnitMaster() { }

        /// <summary>
        /// Constructor for SageUnitMaster
        /// </summary>
        /// <param name="LotSerialNo">LotSerialNo</param>
        /// <param name="PurchaseOrderNo">PurchaseOrderNo</param>
        /// <param name="UnitOfMeasure">UnitOfMeasure</param>
        /// <param name="UnitCost">UnitCost</param>
        /// <param name="VendorNo">VendorNo</param>
        /// <param name="ItemCode">ItemCode</param>
        /// <param name="LotQtyReceived">LotQtyReceived</param>
        /// <param name="ProcessDateTime">ProcessDateTime</param>
        /// <param name="Thickness">Thickness</param>
        /// <param name="Species">Species</param>
        /// <param name="Grade">Grade</param>
        public SageUnitMaster(string LotSerialNo,string PurchaseOrderNo, string UnitOfMeasure, decimal UnitCost, string VendorNo, string ItemCode,
                                decimal LotQtyReceived, DateTime ProcessDateTime, string Thickness, string Species, string Grade)

        {
            // RecId is not among the parameters, so it stays 0 unless someone sets it afterwards.
            this.LotSerialNo = LotSerialNo;
            this.PurchaseOrderNo = PurchaseOrderNo;
            this.UnitOfMeasure= UnitOfMeasure;
            this.UnitCost = UnitCost;
            this.VendorNo = VendorNo;
            this.ItemCode = ItemCode;
            this.LotQtyReceived = LotQtyReceived;
            this.ProcessDateTime = ProcessDateTime;
            this.Thickness = Thickness;
            this.Species = Species;
            this.Grade = Grade;
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// Property RecId
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public Int64 RecId { get; set; }

        /// <summary>
        /// Property LotSerialNo
        /// </summary>
        [DataMember(IsRequired = true, Order = 1)]
        public string LotSerialNo { get; set; }

        /// <summary>
        /// Property PurchaseOrderNo
        /// </summary>
        [DataMember(IsRequired = false, Order = 2)]
        public string PurchaseOrderNo { get; set; }

        /// <summary>
        /// Property UnitOfMeasure
        /// </summary>
        [DataMember(IsRequired = false, Order = 3)]
        public string UnitOfMeasure { get; set; }

        /// <summary>
        /// Property UnitCost
        /// </summary>
        [DataMember(IsRequired = false, Order = 4)]
        public decimal UnitCost { get; set; }

        /// <summary>
        /// Property VendorNo
        /// </summary>
        [DataMember(IsRequired = false, Order = 5)]
        public string VendorNo { get; set; }

        /// <summary>
        /// Property ItemCode
        /// </summary>
        [DataMember(IsRequired = false, Order = 6)]
        public string ItemCode { get; set; }

        /// <summary>
        /// Property LotQtyReceived
        /// </summary>
        [DataMember(IsRequired = false, Order = 7)]
        public decimal LotQtyReceived { get; set; }

        /// <summary>
        /// Property ProcessDateTime
        /// </summary>
        [DataMember(IsRequired = false, Order = 8)]
        public DateTime ProcessDateTime { get; set; }

        /// <summary>
        /// Property Thickness
        /// </summary>
        [DataMember(IsRequired = false, Order = 9)]
        public string Thickness { get; set; }

        /// <summary>
        /// Property Species
        /// </summary>
        [DataMember(IsRequired = false, Order = 10)]
        public string Species { get; set; }

        /// <summary>
        /// Property Grade
        /// </summary>
        [DataMember(IsRequired = false, Order = 11)]
        public string Grade { get; set; }


        #endregion
    }
}
