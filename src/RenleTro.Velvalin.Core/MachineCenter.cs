using System;
using System.Runtime.Serialization;

 namespace RenleTro.Velvalin.Core
{

    /// <summary>
    /// Settings for a single machine center. Most of the flags mark which fields production run
    /// setup must collect for this machine.
    /// </summary>
    [Serializable]
    [DataContract]
    public class MachineCenter
    {
        #region Public Properties

        // tracking bug #68 Machine Center
        [DataMember(IsRequired = true, Order = 0)]
        public int RecordId;
            
        [DataMember(IsRequired = true, Order = 1)]
        public string  MachineCode;

        /// <summary>
        /// Every flag up to Order 13 is IsRequired, so a sender must always write it, even when its
        /// value is false.
        /// </summary>
        [DataMember(IsRequired = true, Order = 2)]
        public bool MachineIDRequired;
        
        // #75 Run # Required, Start/End Time Required
        [DataMember(IsRequired = true, Order = 3)]
        public bool RunNumberRequired;

        [DataMember(IsRequired = true, Order = 4)]
        public bool StartTimeRequired;

        [DataMember(IsRequired = true, Order = 5)]
        public bool EndTimeRequired;

        // #76 In Spec Thickness, Visual grade , In Spec Species
        [DataMember(IsRequired = true, Order = 6)]
        public bool ThicknessRequired;
        
        [DataMember(IsRequired = true, Order = 7)]
        public bool SpeciesRequired;
        
        [DataMember(IsRequired = true, Order = 8)]
        public bool GradeRequired;

        // #24 Input Quantity Type, Output Quantity Type
        [DataMember(IsRequired = true, Order = 9)]
        public string InputQuantityUnit;

        [DataMember(IsRequired = true, Order = 10)]
        public string OutputQuantityUnit;

        // Glue Ratio (#26) replacement
        [DataMember(IsRequired = true, Order = 11)]
        public bool GlueUpRatioRequired;

        // tracking bug #74 Output Product Required, Yield
        [DataMember(IsRequired = true, Order = 12)]
        public bool OutputProductRequired;

        [DataMember(IsRequired = true, Order = 13)]
        public bool YieldRequired;


        #region OTHER MEMBERS
        /// <summary>
        /// Comment, WidthRequired and ItemCodes are optional. A payload without them still
        /// deserializes, and WidthRequired then reads false.
        /// </summary>
        [DataMember(IsRequired = false, Order = 14)]
        public string Comment;
        #endregion

        // #77 Include Width (Thickness) on Production Run Setup (Data Collection).  
        [DataMember(IsRequired = false, Order = 15)]
        public bool WidthRequired;

        // #84 MachineCenterMaster - add ItemCodes mask.  
        [DataMember(IsRequired = false, Order = 16)]
        public string ItemCodes;

        #endregion

        #region Constructors

        public MachineCenter() { }

        #endregion

    }
}
