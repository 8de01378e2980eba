using System;
using System.Runtime.Serialization;
using System.Diagnostics.CodeAnalysis;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// One finished-goods label line. Length, Pieces and LF travel as text, so callers must parse
    /// them before doing any arithmetic.
    /// </summary>
    [Serializable]
    [DataContract]
    public class VelvalinFGDetails
    {
        #region Constructors

        public VelvalinFGDetails()
        {

        }

        /// <summary>
        /// Constructor for VelvalinFGDetails
        /// </summary>
        /// <param name="LabelNum"></param>
        /// <param name="Length"></param>
        /// <param name="Pieces"></param>
        /// <param name="LF"></param>
        public VelvalinFGDetails(string LabelNum, string Length, string Pieces, string LF)
        {
            this.LabelNum = LabelNum;
            this.Length = Length;
            this.Pieces = Pieces;
            this.LF = LF;
        }

        #endregion

        #region Public Members

        public override string ToString()
        {
            // Null members format as empty text here, so a record with only LabelNum set still
            // prints without throwing.
            return string.Format("LabelNum:{0} Length: {1} Pieces: {2} LF: {3}", LabelNum, Length, Pieces, LF);
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// LabelNum is the only member this contract requires. Deserializing a record that lacks it
        /// fails.
        /// </summary>
        [DataMember(IsRequired = true, Order = 0)]
        public string LabelNum { get; set; }

        [DataMember(IsRequired = false, Order = 1)]
        public string Length { get; set; }

        [DataMember(IsRequired = false, Order = 2)]
        public string Pieces { get; set; }

        [DataMember(IsRequired = false, Order = 3)]
        public string LF { get; set; }

        #endregion
    }
}
