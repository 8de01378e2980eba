Imports DevExpress.XtraEditors
Imports RenleTro.Velvalin.Core

Partial Public Class FrmMain
    Inherits Form

    ''' <summary>
    ''' Set only by a test harness that drives the states without controls, printer or scanners.
    ''' </summary>
    Private m_AutomatedTestingEnabled As Boolean = False

    ''' <summary>
    ''' Keeps the printer and scanner status labels current.
    ''' </summary>
    Private TmrCheckHealthAndComm As System.Windows.Forms.Timer

#Region "Status texts"

    ' LoadProductionRun starts a new run when the latest one carries RUN_STATUS_CLOSED, which is
    ' the status End Production Run writes; a run it inserts carries RUN_STATUS_ACTIVE, which it
    ' then reuses.
    Public Const RUN_STATUS_CLOSED As String = "Closed"
    Public Const RUN_STATUS_ACTIVE As String = "Active"
    Public Const TITLE_INBOUND_UNIT_MASTERS As String = "INBOUND UNIT MASTERS:"
    Public Const TITLE_OUTBOUND_LABELS As String = "OUTBOUND LABELS:"

    Public Const LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR As String = "Unable to get the next label number. {0}"
    Public Const LOG_MSG_INSERT_UNITMASTER_ERROR As String = "Unable to insert the unit master."
    Public Const LOG_MSG_UPDATE_UNITMASTER_ERROR As String = "Unable to update the unit master. {0}"
    Public Const LOG_MSG_INSERT_TICKET_LOG_ERROR As String = "Unable to insert the ticket log. {0}"
    Public Const LOG_MSG_DUPLICATE_LABEL_NUMBERS As String = "Duplicate label numbers: {0} and {1}"
    Public Const LOG_ERROR_BUTTON_CLICK As String = "Error on tile click. {0}"
    Public Const RESOURCE_LOG_ERROR As String = "Unable to log the ticket: "
    Public Const ALERT_MESSAGE_NOT_RECOGNIZED_LABEL As String = "The label was not recognized: "

#End Region

#Region "Label templates (ZPL)"

    ' Inbound sections take {0} LabelNum, {1} ItemCode, {2} ProductSize, {3} LF, {4} BF, {5} PC,
    ' {6} Lengths, {7} Vendor, {8} WorkCenter, {9} CountedBy, {10} DateField, {11} Type, {12} Ply.
    ' Finished-goods sections take {0} to {6} the same, then {7} WorkCenter, {8} Type, {9} Ply.
    ' TEMPLATE_VelvalinGeneric serves both, so it uses {0} to {6} only.
    Public Const TEMPLATE_VelvalinGrade As String = "^FO560,40^A0N,50,50^FR^FDSCRAP^FS"
    Public Const TEMPLATE_VelvalinFGGrade As String = "^FO560,40^A0N,50,50^FR^FDSCRAP^FS"
    Public Const TEMPLATE_VelvalinGeneric As String =
        "^FO30,120^A0N,40,40^FDItem: {1}^FS^FO30,170^A0N,30,30^FDSize: {2}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}  PC: {5}^FS^FO30,250^A0N,30,30^FDLengths: {6}^FS" &
        "^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinLabelAFFIX As String =
        "^FO30,120^A0N,40,40^FDAFFIX {1}^FS^FO30,170^A0N,30,30^FDVendor: {7}  Ply: {12}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}  PC: {5}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinLabelShear As String =
        "^FO30,120^A0N,40,40^FDSHEAR {1}^FS^FO30,170^A0N,30,30^FDSize: {2}  Work Center: {8}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  PC: {5}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinLabelSander As String =
        "^FO30,120^A0N,40,40^FDSANDER {1}^FS^FO30,170^A0N,30,30^FDSize: {2}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinLabelSlicer As String =
        "^FO30,120^A0N,40,40^FDSLICER {1}^FS^FO30,170^A0N,30,30^FDSize: {2}  Ply: {12}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  PC: {5}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinLabelFlexSage As String =
        "^FO30,120^A0N,40,40^FD{11} {1}^FS^FO30,170^A0N,30,30^FDVendor: {7}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}  PC: {5}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinLabelFlexSage2 As String =
        "^FO30,120^A0N,40,40^FD{11} {1}^FS^FO30,170^A0N,30,30^FDVendor: {7}  Lengths: {6}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}  PC: {5}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinLabelFountain As String =
        "^FO30,120^A0N,40,40^FDFOUNTAIN {1}^FS^FO30,170^A0N,30,30^FDSize: {2}  Work Center: {8}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinLabelFsage2 As String =
        "^FO30,120^A0N,40,40^FD{11} {1}^FS^FO30,170^A0N,30,30^FDSize: {2}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  PC: {5}  Lengths: {6}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"

    Public Const TEMPLATE_VelvalinFGDetail As String =
        "^FO40,440^A0N,30,30^FDLength^FS^FO250,440^A0N,30,30^FDPieces^FS^FO450,440^A0N,30,30^FDLF^FS"
    ' BuildVelvalinLabel puts "~" before each detail row and before the in-box block, so both
    ' begin with a comment field (^FX) for it to fall on, keeping the first field origin intact.
    ' {0} row top, {1} Length, {2} row bottom (20 dots lower), {3} Pieces, {4} LF.
    Public Const TEMPLATE_VelvalinFGDETAILSDATA As String =
        "^FX^FO40,{0}^A0N,20,20^FD{1}^FS^FO250,{0}^A0N,20,20^FD{3}^FS^FO450,{0}^A0N,20,20^FD{4}^FS^FO40,{2}^GB600,1,1^FS"
    ' {0} CountedBy, {1} DateField, {2} LabelNum, {3}-{5} current number block, {6}-{8} tracking
    ' block, {9} dimension line. Both blocks get the same rows (text 18 dots apart), so the
    ' tracking block sits in its own column right of the barcode.
    Public Const TEMPLATE_VelvalinFGInBoxData As String =
        "^FX^FO40,{3}^A0N,16,16^FDCounted By: {0}^FS^FO40,{4}^A0N,16,16^FDDate: {1}^FS" &
        "^FO400,{5}^BCN,30,Y,N,N^FD{2}^FS^FO615,{8}^GB1,50,1^FS^FO630,{6}^A0N,16,16^FDTracking^FS" &
        "^FO630,{7}^A0N,16,16^FD{2}^FS^FO40,{9}^GB600,3,3^FS"
    Public Const TEMPLATE_VelvalinFGLabelAffix As String =
        "^FO30,120^A0N,40,40^FDAFFIX {1}^FS^FO30,170^A0N,30,30^FDSize: {2}  Ply: {9}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}  PC: {5}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinFGLabelSage1 As String =
        "^FO30,120^A0N,40,40^FD{8} {1}^FS^FO30,170^A0N,30,30^FDWork Center: {7}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}  PC: {5}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"
    Public Const TEMPLATE_VelvalinFGLabelSage2 As String =
        "^FO30,120^A0N,40,40^FD{8} {1}^FS^FO30,170^A0N,30,30^FDWork Center: {7}  Lengths: {6}^FS" &
        "^FO30,210^A0N,30,30^FDLF: {3}  BF: {4}  PC: {5}^FS^FO30,300^BCN,100,Y,N,N^FD{0}^FS^XZ"

#End Region

    Public Sub New()
        InitializeComponent()

        ' Label heads: the print width and the sections follow them.
        TEMPLATE_VelvalinLabel = "^XA^CI28^LH0,0^FO30,30^A0N,60,60^FD{0}^FS"
        TEMPLATE_VelvalinFGLabel = "^XA^CI28^LH0,0^FO30,30^A0N,60,60^FDFG {0}^FS"

        PrintQueue = New List(Of VelvalinLabel)
        OutboundBackupList = New List(Of VelvalinLabel)
        elog = New EventLog(EVENTLOGGER_LOGNAME) With {.Source = EVENTLOGGER_SOURCE}

        AddHandler tcInbound.ItemClick, AddressOf OnInboundTileClick
        AddHandler tcOutbound.ItemClick, AddressOf TileItem_ItemClick

        TmrCheckHealthAndComm = New System.Windows.Forms.Timer(_components) With {.Interval = 5000}
        AddHandler TmrCheckHealthAndComm.Tick, AddressOf RefreshStatusLabels
        TmrCheckHealthAndComm.Start()
    End Sub

End Class
