using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Text;
using RenleTro.Velvalin.Core;
using Xunit;

namespace Core.Tests
{
    /// <summary>The Core messages carry their data through their DataContracts as JSON.</summary>
    public class MessageTests
    {
        private static T FromJson<T>(string json)
        {
            using (var stream = new MemoryStream(Encoding.UTF8.GetBytes(json)))
                return (T)new DataContractJsonSerializer(typeof(T)).ReadObject(stream);
        }

        private static T RoundTrip<T>(T value)
        {
            using (var stream = new MemoryStream())
            {
                new DataContractJsonSerializer(typeof(T)).WriteObject(stream, value);
                return FromJson<T>(Encoding.UTF8.GetString(stream.ToArray()));
            }
        }

        [Fact]
        public void Replies_with_records_and_an_error_reply_make_the_round_trip()
        {
            var label = new VelvalinLabel
            {
                LabelNum = "100204", ItemCode = "POP1X4FG", LF = "120", BF = "40", Direction = DataConstants.Direction.Outbound,
                FGDetails = new List<VelvalinFGDetails> { new VelvalinFGDetails("100204", "8", "15", "120") }
            };
            CoreTicketLogResponse ticket = RoundTrip(new CoreTicketLogResponse("token", label));
            Assert.False(ticket.IsError);
            Assert.Equal("100204", ticket.LabelNum);
            Assert.Equal("Out", ticket.TicketResponse.Direction);
            Assert.Equal("15", Assert.Single(ticket.TicketResponse.FGDetails).Pieces);

            var unit = new UnitMaster("RUN 4", 100201, 100204, 0.85m, 34m, "", 40, "BF", "POP1X4FG", 8, "B42", "V100", "PO-7001");
            CoreUnitMasterResponse units = RoundTrip(new CoreUnitMasterResponse("token", new List<UnitMaster> { unit }));
            UnitMaster back = Assert.Single(units.UnitMasterList);
            Assert.Equal("100204", back.OutboundUnit);
            Assert.Equal(0.85m, back.UMCost);

            CoreSageUnitMasterResponse error = RoundTrip(new CoreSageUnitMasterResponse(ErrorCode.DataNotFound, "no such lot"));
            Assert.True(error.IsError);
            Assert.Equal(ErrorCode.DataNotFound, error.ErrCode);
            Assert.Equal("no such lot", error.ErrMsg);
        }

        [Fact]
        public void IsError_follows_the_ErrCode_that_came_across()
        {
            Assert.False(FromJson<CoreResponse>("{\"ErrCode\":0,\"RecId\":7}").IsError);
            Assert.True(FromJson<CoreResponse>("{\"ErrCode\":4}").IsError);
            Assert.True(FromJson<CoreAuthResponse>("{\"ErrCode\":3,\"ErrMsg\":\"denied\"}").IsError);
        }

        [Fact]
        public void A_required_member_missing_fails_deserialization()
        {
            Assert.ThrowsAny<SerializationException>(() => FromJson<VelvalinFGDetails>("{\"Length\":\"8\",\"Pieces\":\"15\"}"));
            Assert.ThrowsAny<SerializationException>(() => FromJson<CoreResponse>("{\"ErrMsg\":\"no code\"}"));
            Assert.Equal("100204", FromJson<VelvalinFGDetails>("{\"LabelNum\":\"100204\"}").LabelNum);
        }

        [Fact]
        public void Nullable_dates_survive_the_trip()
        {
            var opened = new DateTime(2025, 6, 5, 7, 0, 0, DateTimeKind.Local);
            var run = new ProductionRunMaster { ProdRun = "RUN 4", MachineID = "UM1", MachineCenter = "B42", TimeStamp = opened, OpenDate = opened, CloseDate = null };
            ProductionRunMaster back = RoundTrip(new CoreProductionRunMasterResponse("token", new List<ProductionRunMaster> { run })).ProductionRunList[0];
            Assert.Equal(opened, back.OpenDate);
            Assert.Null(back.CloseDate);
        }
    }
}
