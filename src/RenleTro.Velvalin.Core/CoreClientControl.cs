using System;
using System.IO;
using System.Net;
using System.Runtime.Serialization.Json;
using System.Threading;

namespace RenleTro.Velvalin.Core
{
    /// <summary>
    /// The station's client of the Core service. Start runs a worker that connects, authenticates the
    /// station and keeps watching the link, raising ConnectionStatusChanged and AuthenticationChanged
    /// on changes. Every operation posts its arguments as JSON to the service address plus the
    /// operation's name, always fills the reply it hands back (an error reply when the link is down or
    /// the call fails) and returns true when the reply is no error.
    /// </summary>
    public class CoreClientControl
    {
        #region Delegates and Events

        public delegate void ConnectionStatusChangedDelegate(object sender, bool isConnected);
        public delegate void AuthenticationChangedDelegate(object sender, CoreAuthResponse resp);

        public event ConnectionStatusChangedDelegate ConnectionStatusChanged;
        public event AuthenticationChangedDelegate AuthenticationChanged;

        #endregion

        #region Private Members

        private const int PollIntervalMs = 1000;
        private const int RequestTimeoutMs = 10000;

        private readonly string _endpoint;
        private readonly string _clientId;
        private readonly ManualResetEvent _stop = new ManualResetEvent(false);
        private Thread _worker;
        private volatile string _authToken;

        #endregion

        #region Constructors

        /// <summary>
        /// endpointName: the service address (e.g. http://127.0.0.1:8731/core/); clientId: the
        /// station's identity, sent when it authenticates.
        /// </summary>
        public CoreClientControl(string endpointName, string clientId)
        {
            _endpoint = (endpointName ?? string.Empty).TrimEnd('/') + "/";
            _clientId = clientId;
        }

        #endregion

        #region Worker

        /// <summary>
        /// Starts the worker that connects, authenticates and watches the link.
        /// </summary>
        public void Start()
        {
            if (_worker != null && _worker.IsAlive)
                return;
            _stop.Reset();
            _worker = new Thread(Run) { IsBackground = true, Name = "CoreClientControl" };
            _worker.Start();
        }

        /// <summary>
        /// Asks the worker to stop and returns at once.
        /// </summary>
        public void Shutdown()
        {
            _stop.Set();
        }

        /// <summary>
        /// Asks the worker to stop and waits up to ms milliseconds; true when it has stopped.
        /// </summary>
        public bool ShutdownWithWait(int ms)
        {
            _stop.Set();
            Thread worker = _worker;
            return worker == null || worker.Join(ms);
        }

        private void Run()
        {
            bool? connected = null;
            bool? authenticated = null;
            do
            {
                bool up = !Post<CoreResponse>("Ping", new CoreRequest()).IsError;
                if (_stop.WaitOne(0))
                    break;
                if (up != connected)
                {
                    connected = up;
                    Raise(() => ConnectionStatusChanged?.Invoke(this, up));
                }
                CoreAuthResponse auth = null;
                if (up && authenticated != true)
                {
                    auth = Post<CoreAuthResponse>("Authenticate", new CoreRequest { ClientId = _clientId });
                    _authToken = auth.IsError ? null : auth.AuthToken;
                }
                else if (!up && authenticated != false)
                {
                    _authToken = null;
                    auth = new CoreAuthResponse(ErrorCode.NotConnected, "Core service not reachable at " + _endpoint);
                }
                if (auth != null && !auth.IsError != authenticated && !_stop.WaitOne(0))
                {
                    authenticated = !auth.IsError;
                    Raise(() => AuthenticationChanged?.Invoke(this, auth));
                }
            } while (!_stop.WaitOne(PollIntervalMs));
        }

        private static void Raise(Action raise)
        {
            try { raise(); }
            catch (Exception) { /* a failing handler must not stop the worker */ }
        }

        #endregion

        #region Operations

        public bool TicketLog_GetByLabelNum(string labelNum, ref CoreTicketLogResponse resp)
            => Call("TicketLog_GetByLabelNum", new CoreRequest { Key = labelNum }, out resp);

        public bool TicketLog_GetHighestLabelNum(string direction, ref CoreTicketLogResponse resp)
            => Call("TicketLog_GetHighestLabelNum", new CoreRequest { Key = direction }, out resp);

        public bool TicketLog_Insert(VelvalinLabel label, ref CoreResponse resp)
            => Call("TicketLog_Insert", new CoreRequest { Label = label }, out resp);

        public bool SageUnitMaster_GetByUnitID(string unitId, ref CoreSageUnitMasterResponse resp)
            => Call("SageUnitMaster_GetByUnitID", new CoreRequest { Key = unitId }, out resp);

        /// <summary>
        /// Inserts the unit master and, on success, hands the new RecId back onto it.
        /// </summary>
        public bool UnitMaster_Insert(UnitMaster unitMaster, ref CoreResponse resp)
        {
            bool ok = Call("UnitMaster_Insert", new CoreRequest { UnitMaster = unitMaster }, out resp);
            if (ok && unitMaster != null)
                unitMaster.RecId = resp.RecId;
            return ok;
        }

        public bool UnitMaster_Update(UnitMaster unitMaster, ref CoreResponse resp)
            => Call("UnitMaster_Update", new CoreRequest { UnitMaster = unitMaster }, out resp);

        public bool UnitMaster_GetByInboundAndOutboundUnit(long inboundUnit, long outboundUnit, ref CoreUnitMasterResponse resp)
            => Call("UnitMaster_GetByInboundAndOutboundUnit", new CoreRequest { InboundUnit = inboundUnit, OutboundUnit = outboundUnit }, out resp);

        public bool UnitMaster_GetByInboundUnit(string inboundUnit, ref CoreUnitMasterResponse resp)
            => Call("UnitMaster_GetByInboundUnit", new CoreRequest { Key = inboundUnit }, out resp);

        public bool UnitMaster_GetByDateRange(DateTime from, DateTime to, ref CoreUnitMasterResponse resp)
            => Call("UnitMaster_GetByDateRange", new CoreRequest { From = from, To = to }, out resp);

        /// <summary>
        /// Inserts the production run and, on success, hands the new RecId back onto it.
        /// </summary>
        public bool ProductionRunMaster_Insert(ProductionRunMaster run, ref CoreResponse resp)
        {
            bool ok = Call("ProductionRunMaster_Insert", new CoreRequest { ProductionRun = run }, out resp);
            if (ok && run != null)
                run.RecId = resp.RecId;
            return ok;
        }

        public bool ProductionRunMaster_Update(ProductionRunMaster run, ref CoreResponse resp)
            => Call("ProductionRunMaster_Update", new CoreRequest { ProductionRun = run }, out resp);

        public bool ProductionRunMaster_GetByMachineCenterAndMachineID(string machineCenter, string machineId, ref CoreProductionRunMasterResponse resp)
            => Call("ProductionRunMaster_GetByMachineCenterAndMachineID", new CoreRequest { MachineCenter = machineCenter, MachineID = machineId }, out resp);

        public bool MachineCenterInfo_GetAll(ref CoreMachineCenterResponse resp)
            => Call("MachineCenterInfo_GetAll", new CoreRequest(), out resp);

        public bool FGItemCode_GetAll(ref CoreFGItemCodeLogResponse resp)
            => Call("FGItemCode_GetAll", new CoreRequest(), out resp);

        #endregion

        #region Transport

        private bool Call<TResp>(string operation, CoreRequest request, out TResp resp) where TResp : CoreMessage, new()
        {
            request.AuthToken = _authToken;
            resp = Post<TResp>(operation, request);
            return !resp.IsError;
        }

        /// <summary>
        /// Posts the request as JSON to the operation's address and reads the reply; never returns
        /// null: a failed call gives an error reply (NotConnected when the service cannot be reached).
        /// </summary>
        private TResp Post<TResp>(string operation, CoreRequest request) where TResp : CoreMessage, new()
        {
            try
            {
                var http = (HttpWebRequest)WebRequest.Create(_endpoint + operation);
                http.Method = "POST";
                http.ContentType = "application/json";
                http.Proxy = null;
                http.Timeout = RequestTimeoutMs;
                using (Stream body = http.GetRequestStream())
                    new DataContractJsonSerializer(typeof(CoreRequest)).WriteObject(body, request);
                using (var answer = (HttpWebResponse)http.GetResponse())
                using (Stream body = answer.GetResponseStream())
                {
                    var reply = (TResp)new DataContractJsonSerializer(typeof(TResp)).ReadObject(body);
                    return reply ?? Error<TResp>(ErrorCode.Unknown, operation + ": empty reply");
                }
            }
            catch (WebException ex) when (ex.Response == null)
            {
                return Error<TResp>(ErrorCode.NotConnected, operation + ": " + ex.Message);
            }
            catch (Exception ex)
            {
                return Error<TResp>(ErrorCode.Unknown, operation + ": " + ex.Message);
            }
        }

        private static TResp Error<TResp>(ErrorCode code, string message) where TResp : CoreMessage, new()
        {
            return new TResp { ErrCode = code, ErrMsg = message };
        }

        #endregion
    }
}
