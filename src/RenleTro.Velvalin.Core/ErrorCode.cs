using System;
using System.Runtime.Serialization;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// Result code every Core reply carries. NoError is the only value that is not an error.
    /// </summary>
    [DataContract]
    public enum ErrorCode
    {
        [EnumMember] NoError = 0,
        [EnumMember] Unknown,
        [EnumMember] NotConnected,
        [EnumMember] NotAuthenticated,
        [EnumMember] DataNotFound,
        [EnumMember] InvalidRequest,
        [EnumMember] DatabaseError
    }
}
