using System;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Codes the records share with the Core service.
    /// </summary>
    public static class DataConstants
    {
        /// <summary>
        /// Units a machine center counts its input and output in.
        /// </summary>
        public enum QuantityUnit
        {
            BF,
            SHT,
            FT2,
            BD
        }

        /// <summary>
        /// Label directions, as a label's Direction holds them: "Id" for inbound, "Out" for outbound.
        /// </summary>
        public static class Direction
        {
            public const string Inbound = "Id";
            public const string Outbound = "Out";
        }
    }
}
