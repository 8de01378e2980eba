using System;
using System.IO;
using System.Threading;
using CoreService;
using RenleTro.Velvalin.Core;
using Xunit;

namespace Core.Tests
{
    /// <summary>The Core service stand-in, run in-process on a free loopback port with its own data file.</summary>
    public sealed class StandIn : IDisposable
    {
        private readonly string _folder = Path.Combine(Path.GetTempPath(), "core-tests-" + Guid.NewGuid().ToString("N"));
        public readonly CoreServiceHost Host = new CoreServiceHost();

        public StandIn() => Host.Start(CoreServiceHost.FreeLoopbackPrefix(), Path.Combine(_folder, "data.json"));

        public void Dispose()
        {
            Host.Stop();
            Directory.Delete(_folder, true);
        }
    }

    /// <summary>CoreClientControl against the Core service.</summary>
    public class ClientTests : IClassFixture<StandIn>
    {
        private readonly CoreClientControl _client;

        public ClientTests(StandIn standIn) => _client = new CoreClientControl(standIn.Host.Prefix, "ZBR4711 : 00:07:4d:12:34:56");

        [Fact]
        public void Client_connects_authenticates_and_finds_what_it_inserted()
        {
            bool? connected = null;
            CoreAuthResponse auth = null;
            var authChanged = new ManualResetEventSlim();
            _client.ConnectionStatusChanged += (sender, isConnected) => connected = isConnected;
            _client.AuthenticationChanged += (sender, resp) => { auth = resp; authChanged.Set(); };
            _client.Start();
            try
            {
                Assert.True(authChanged.Wait(10000));
                Assert.True(connected);
                Assert.False(auth.IsError);
                Assert.False(string.IsNullOrEmpty(auth.AuthToken));

                var label = new VelvalinLabel { LabelNum = "100777", ItemCode = "POP1X4FG", LF = "96", BF = "32", Direction = DataConstants.Direction.Outbound };
                CoreResponse saved = null;
                Assert.True(_client.TicketLog_Insert(label, ref saved));
                CoreTicketLogResponse found = null;
                Assert.True(_client.TicketLog_GetByLabelNum("100777", ref found));
                Assert.Equal("96", found.TicketResponse.LF);
            }
            finally
            {
                Assert.True(_client.ShutdownWithWait(5000));
            }
        }

        [Fact]
        public void UnitMaster_Insert_hands_the_new_RecId_back_for_later_updates()
        {
            var unit = new UnitMaster("RUN 4", 55501, 55501, 0.88m, 176m, "", 200, "BF", "POP54FAS", 0, "B42", "V100", "PO-7003");
            CoreResponse resp = null;
            Assert.True(_client.UnitMaster_Insert(unit, ref resp));
            Assert.True(unit.RecId > 0);

            unit.UnusedMaterialAmt = 150;
            Assert.True(_client.UnitMaster_Update(unit, ref resp));
            CoreUnitMasterResponse units = null;
            Assert.True(_client.UnitMaster_GetByInboundAndOutboundUnit(55501, 55501, ref units));
            Assert.Equal(150, Assert.Single(units.UnitMasterList).UnusedMaterialAmt);
        }

        [Fact]
        public void DataNotFound_reaches_the_caller_as_an_error_reply()
        {
            CoreSageUnitMasterResponse resp = null;
            Assert.False(_client.SageUnitMaster_GetByUnitID("99999", ref resp));
            Assert.Equal(ErrorCode.DataNotFound, resp.ErrCode);
            Assert.Empty(resp.SageUnitMasterList);
        }

        [Fact]
        public void With_the_service_down_operations_fill_an_error_reply_and_the_worker_reports_it()
        {
            var client = new CoreClientControl(CoreServiceHost.FreeLoopbackPrefix(), "station");
            CoreTicketLogResponse resp = null;
            Assert.False(client.TicketLog_GetByLabelNum("100201", ref resp));
            Assert.Equal(ErrorCode.NotConnected, resp.ErrCode);

            bool? connected = null;
            CoreAuthResponse auth = null;
            var authChanged = new ManualResetEventSlim();
            client.ConnectionStatusChanged += (sender, isConnected) => connected = isConnected;
            client.AuthenticationChanged += (sender, r) => { auth = r; authChanged.Set(); };
            client.Start();
            Assert.True(authChanged.Wait(10000));
            client.ShutdownWithWait(5000);
            Assert.False(connected);
            Assert.True(auth.IsError);
        }
    }
}
