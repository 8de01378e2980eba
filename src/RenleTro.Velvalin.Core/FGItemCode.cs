using System;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// One finished-goods item code offered when an outbound unit is made.
    /// </summary>
    [Serializable]
    [DataContract]
    public class FGItemCode
    {
        #region Constructors

        public FGItemCode() { }

        #endregion

        #region Public Properties

        /// <summary>
        /// Property RecId
        /// </summary>
        [DataMember(IsRequired = false, Order = 0)]
        public Int64 RecId { get; set; }

        /// <summary>
        /// Property ItemCode
        /// </summary>
        [DataMember(IsRequired = true, Order = 1)]
        public string ItemCode { get; set; }

        #endregion
    }
}
