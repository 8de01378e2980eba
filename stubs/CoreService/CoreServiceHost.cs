// Stands in for the Core service server that the Unit Master program reaches through
// CoreClientControl: loopback HTTP, one POST per operation (address = prefix + operation name),
// JSON through the Core records' DataContracts. Records are kept in memory and saved to a JSON
// data file after each change; a missing data file is first filled from seed.json.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Threading;
using RenleTro.Velvalin.Core;

namespace CoreService
{
    /// <summary>
    /// Everything the stand-in keeps: the data file's and seed.json's layout.
    /// </summary>
    [DataContract]
    public class CoreData
    {
        [DataMember(Order = 0)] public List<MachineCenter> MachineCenters = new List<MachineCenter>();
        [DataMember(Order = 1)] public List<FGItemCode> FGItemCodes = new List<FGItemCode>();
        [DataMember(Order = 2)] public List<SageUnitMaster> SageUnitMasters = new List<SageUnitMaster>();
        [DataMember(Order = 3)] public List<UnitMaster> UnitMasters = new List<UnitMaster>();
        [DataMember(Order = 4)] public List<VelvalinLabel> Tickets = new List<VelvalinLabel>();
        [DataMember(Order = 5)] public List<ProductionRunMaster> ProductionRuns = new List<ProductionRunMaster>();
    }

    /// <summary>
    /// The stand-in server. Start(prefix, dataFile, seedFile) listens on a loopback prefix such as
    /// http://127.0.0.1:8731/core/; Stop() ends it. Tests run it in-process on FreeLoopbackPrefix().
    /// </summary>
    public class CoreServiceHost : IDisposable
    {
        public const string DefaultPrefix = "http://127.0.0.1:8731/core/";

        private readonly object _gate = new object();
        private HttpListener _listener;
        private Thread _loop;
        private CoreData _data;
        private string _dataFile;

        /// <summary>The prefix the host listens on.</summary>
        public string Prefix { get; private set; }

        /// <summary>Where each handled operation is written (one line), when set.</summary>
        public TextWriter Log { get; set; }

        /// <summary>seed.json in the program's folder (the build copies it there, and beside referencing projects' output).</summary>
        public static string DefaultSeedFile => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.json");

        /// <summary>A loopback prefix on a port that is free now.</summary>
        public static string FreeLoopbackPrefix()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return "http://127.0.0.1:" + port + "/core/";
        }

        /// <summary>
        /// Loads dataFile (or, when it does not exist, seedFile, default DefaultSeedFile) and starts
        /// answering on prefix. Throws when neither file exists or the prefix cannot be listened on.
        /// </summary>
        public void Start(string prefix, string dataFile, string seedFile = null)
        {
            _dataFile = Path.GetFullPath(dataFile);
            string source = File.Exists(_dataFile) ? _dataFile : (seedFile ?? DefaultSeedFile);
            _data = Read<CoreData>(File.ReadAllBytes(source));
            Save();

            Prefix = prefix.EndsWith("/") ? prefix : prefix + "/";
            _listener = new HttpListener();
            _listener.Prefixes.Add(Prefix);
            _listener.Start();
            _loop = new Thread(Listen) { IsBackground = true, Name = "CoreServiceHost" };
            _loop.Start();
        }

        public void Stop()
        {
            HttpListener listener = _listener;
            _listener = null;
            if (listener != null)
                listener.Close();
            _loop?.Join(2000);
        }

        public void Dispose() => Stop();

        #region Request handling

        private void Listen()
        {
            while (true)
            {
                HttpListenerContext ctx;
                try { ctx = _listener?.GetContext(); }
                catch (Exception) { return; }
                if (ctx == null) return;
                Handle(ctx);
            }
        }

        private void Handle(HttpListenerContext ctx)
        {
            string op = ctx.Request.Url.AbsolutePath.TrimEnd('/');
            op = op.Substring(op.LastIndexOf('/') + 1);
            CoreMessage reply;
            try
            {
                byte[] body;
                using (var buffer = new MemoryStream())
                {
                    ctx.Request.InputStream.CopyTo(buffer);
                    body = buffer.ToArray();
                }
                CoreRequest request = body.Length == 0 ? new CoreRequest() : Read<CoreRequest>(body);
                lock (_gate)
                    reply = Dispatch(op, request);
            }
            catch (Exception ex)
            {
                reply = new CoreResponse(ErrorCode.InvalidRequest, op + ": " + ex.Message);
            }
            if (op != "Ping")
                Log?.WriteLine("{0:HH:mm:ss} {1} -> {2} {3}", DateTime.Now, op, reply.ErrCode, reply.ErrMsg);
            try
            {
                byte[] answer = Write(reply, reply.GetType());
                ctx.Response.ContentType = "application/json";
                ctx.Response.ContentLength64 = answer.Length;
                ctx.Response.OutputStream.Write(answer, 0, answer.Length);
                ctx.Response.Close();
            }
            catch (Exception) { /* the client went away */ }
        }

        private CoreMessage Dispatch(string op, CoreRequest r)
        {
            string token = r.AuthToken;
            switch (op)
            {
                case "Ping":
                    return new CoreResponse { AuthToken = token };

                case "Authenticate":
                    // Sign-in is not rebuilt: any non-empty station identity is accepted.
                    return string.IsNullOrWhiteSpace(r.ClientId)
                        ? new CoreAuthResponse(ErrorCode.NotAuthenticated, "A station identity is required.")
                        : new CoreAuthResponse(Guid.NewGuid().ToString("N"), r.ClientId);

                case "MachineCenterInfo_GetAll":
                    return Found(_data.MachineCenters.ToList(), l => new CoreMachineCenterResponse(token, l));

                case "FGItemCode_GetAll":
                    return Found(_data.FGItemCodes.ToList(), l => new CoreFGItemCodeLogResponse(token, l));

                case "SageUnitMaster_GetByUnitID":
                    return Found(_data.SageUnitMasters.Where(s => s.LotSerialNo == r.Key).ToList(),
                                 l => new CoreSageUnitMasterResponse(token, l));

                case "UnitMaster_Insert":
                    if (r.UnitMaster == null) return Invalid(op);
                    r.UnitMaster.RecId = _data.UnitMasters.Select(u => u.RecId).DefaultIfEmpty(0).Max() + 1;
                    _data.UnitMasters.Add(r.UnitMaster);
                    return Saved(token, r.UnitMaster.RecId);

                case "UnitMaster_Update":
                {
                    if (r.UnitMaster == null) return Invalid(op);
                    int i = _data.UnitMasters.FindIndex(u => u.RecId == r.UnitMaster.RecId);
                    if (i < 0) return new CoreResponse(ErrorCode.DataNotFound, "No unit master with RecId " + r.UnitMaster.RecId);
                    _data.UnitMasters[i] = r.UnitMaster;
                    return Saved(token, r.UnitMaster.RecId);
                }

                case "UnitMaster_GetByInboundAndOutboundUnit":
                    // No unit master is no error here: the program reads an empty list as a unit known
                    // only as a purchased lot (RegisterUnitMaterial) or one not found (UpdateOutboundCosts).
                    return new CoreUnitMasterResponse(token, _data.UnitMasters.Where(u => Number(u.InboundUnit) == r.InboundUnit && Number(u.OutboundUnit) == r.OutboundUnit).ToList());

                case "UnitMaster_GetByInboundUnit":
                    return Found(_data.UnitMasters.Where(u => NoLeadingZeros(u.InboundUnit) == NoLeadingZeros(r.Key)).ToList(),
                                 l => new CoreUnitMasterResponse(token, l));

                case "UnitMaster_GetByDateRange":
                {
                    if (r.From == null || r.To == null) return Invalid(op);
                    DateTime from = r.From.Value.ToUniversalTime(), to = r.To.Value.ToUniversalTime();
                    return Found(_data.UnitMasters.Where(u => u.TimeStamp.ToUniversalTime() >= from && u.TimeStamp.ToUniversalTime() <= to).ToList(),
                                 l => new CoreUnitMasterResponse(token, l));
                }

                case "TicketLog_Insert":
                    if (r.Label == null || string.IsNullOrWhiteSpace(r.Label.LabelNum)) return Invalid(op);
                    if (_data.Tickets.Any(t => t.LabelNum == r.Label.LabelNum))
                        return new CoreResponse(ErrorCode.InvalidRequest, "Label " + r.Label.LabelNum + " is already logged.");
                    _data.Tickets.Add(r.Label);
                    return Saved(token, 0);

                case "TicketLog_GetByLabelNum":
                {
                    VelvalinLabel label = _data.Tickets.FirstOrDefault(t => t.LabelNum == r.Key);
                    return label != null
                        ? new CoreTicketLogResponse(token, label)
                        : new CoreTicketLogResponse(ErrorCode.DataNotFound, "No ticket with label number " + r.Key);
                }

                case "TicketLog_GetHighestLabelNum":
                {
                    VelvalinLabel highest = _data.Tickets
                        .Where(t => t.Direction == r.Key && Number(t.LabelNum) >= 0)
                        .OrderByDescending(t => Number(t.LabelNum)).FirstOrDefault();
                    return highest != null
                        ? new CoreTicketLogResponse(token, highest)
                        : new CoreTicketLogResponse(ErrorCode.DataNotFound, "No label with direction " + r.Key);
                }

                case "ProductionRunMaster_Insert":
                    if (r.ProductionRun == null) return Invalid(op);
                    r.ProductionRun.RecId = _data.ProductionRuns.Select(p => p.RecId).DefaultIfEmpty(0).Max() + 1;
                    _data.ProductionRuns.Add(r.ProductionRun);
                    return Saved(token, r.ProductionRun.RecId);

                case "ProductionRunMaster_Update":
                {
                    ProductionRunMaster run = r.ProductionRun;
                    if (run == null) return Invalid(op);
                    int i = _data.ProductionRuns.FindIndex(p => p.ProdRun == run.ProdRun && p.MachineCenter == run.MachineCenter && p.MachineID == run.MachineID);
                    if (i < 0) return new CoreResponse(ErrorCode.DataNotFound, "No production run " + run.ProdRun + " on " + run.MachineCenter + "/" + run.MachineID);
                    run.RecId = _data.ProductionRuns[i].RecId;
                    _data.ProductionRuns[i] = run;
                    return Saved(token, run.RecId);
                }

                case "ProductionRunMaster_GetByMachineCenterAndMachineID":
                    return Found(_data.ProductionRuns.Where(p => p.MachineCenter == r.MachineCenter && p.MachineID == r.MachineID)
                                     .OrderByDescending(p => p.RecId).ToList(),
                                 l => new CoreProductionRunMasterResponse(token, l));

                default:
                    return new CoreResponse(ErrorCode.InvalidRequest, "Unknown operation " + op);
            }
        }

        /// <summary>The reply holding the records found; DataNotFound (with the empty list) when none.</summary>
        private static TReply Found<TItem, TReply>(List<TItem> items, Func<List<TItem>, TReply> reply) where TReply : CoreMessage
        {
            TReply answer = reply(items);
            if (items.Count == 0)
            {
                answer.ErrCode = ErrorCode.DataNotFound;
                answer.ErrMsg = "No matching records";
            }
            return answer;
        }

        private CoreResponse Saved(string token, long recId)
        {
            Save();
            return new CoreResponse { AuthToken = token, RecId = recId };
        }

        private static CoreResponse Invalid(string op) => new CoreResponse(ErrorCode.InvalidRequest, op + ": arguments missing");

        private static long Number(string text) => long.TryParse(text, out long n) ? n : -1;

        private static string NoLeadingZeros(string text) => (text ?? string.Empty).Trim().TrimStart('0');

        #endregion

        #region JSON

        private void Save()
        {
            string dir = Path.GetDirectoryName(_dataFile);
            if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
            string temp = _dataFile + ".tmp";
            File.WriteAllBytes(temp, Write(_data, typeof(CoreData)));
            if (File.Exists(_dataFile)) File.Delete(_dataFile);
            File.Move(temp, _dataFile);
        }

        private static T Read<T>(byte[] json)
        {
            using (var stream = new MemoryStream(json))
                return (T)new DataContractJsonSerializer(typeof(T)).ReadObject(stream);
        }

        private static byte[] Write(object value, Type type)
        {
            using (var stream = new MemoryStream())
            {
                new DataContractJsonSerializer(type).WriteObject(stream, value);
                return stream.ToArray();
            }
        }

        #endregion
    }
}
