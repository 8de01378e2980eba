' Holds the designer-side state of the main form: its controls, disposal, and the fields that
' later code reads and writes. The fields cover production runs, inbound and outbound units, label
' printing, scanning, the core connection and event logging. Controls are declared WithEvents so
' that handlers can be attached to them with Handles clauses. Their disposal runs through the
' _components container. Numeric, Boolean and reference fields start at their defaults of zero,
' False and Nothing until other code assigns them.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports Westwind.Utilities
Imports DevExpress.XtraEditors.TileItemStyle
Imports RenleTro
Imports RenleTro.Velvalin.Core
Imports RenleTro.Utilities
Imports RenleTro.Zebra
Imports RenleTro.Zebra.BarcodeEngine
Imports System.ComponentModel
Imports DevExpress.Utils.Serializing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone and only the base cleanup runs.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Base disposal runs on every path, whether disposing is True or False and whether or
            ' not the container was present.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields can be reached from anywhere in this assembly. Assigning a new
    ''' control to one of them moves any Handles-bound handlers to the new instance.
    ''' </summary>
    Friend WithEvents _exitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _optionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _treeViewerMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuContextStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _mellelioPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _lastTagInfoLabel As Label
    Friend WithEvents _printerStatusLabel As Label
    Friend WithEvents _barcodeStatusLabel As Label
    Friend WithEvents _menuButton As Button
    Friend WithEvents _inboundUnitsLabel As Label
    Friend WithEvents _prevScanUnitLabel As Label
    Friend WithEvents _createOutboundButton As Button
    Friend WithEvents _outboundUnitsLabel As Label
    Friend WithEvents _endProdRunButton As Button
    Friend WithEvents _mainTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents _summaryTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents _summaryLabel As Label
    Friend WithEvents _coreStatusLabel As Label
    Friend WithEvents _summaryDataGridView As DataGridView
    Friend WithEvents _startProductionRunButton As Button
    Friend WithEvents _productionRunLabel As Label
    Friend WithEvents _fieldNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents _fieldValueColumn As DataGridViewTextBoxColumn
    Friend WithEvents _inboundTileControl As DevExpress.XtraEditors.TileControl
    Friend WithEvents _outboundTileControl As DevExpress.XtraEditors.TileControl
    Friend WithEvents _outboundTileGroup As DevExpress.XtraEditors.TileGroup
    Friend WithEvents _inboundTileGroup As DevExpress.XtraEditors.TileGroup
    Friend WithEvents _coreWaitWarningLabel As Label
    Friend WithEvents _outboundNoneLabel As Label
    Friend WithEvents _inboundNoneLabel As Label
    Friend WithEvents _ticketNumTextBox As TextBox
    Friend WithEvents _outputProcessComboBox As ComboBox
    Friend WithEvents _searchButton As Button
    Friend WithEvents _unitRelationshipsTreeView As TreeView
    Friend WithEvents _endDatePicker As DateTimePicker
    Friend WithEvents _exitTreeViewButton As Button
    Friend WithEvents _machineCenterLabel As Label
    Friend WithEvents _machineCentersComboBox As ComboBox
    Friend WithEvents _barcodeTextBox As TextBox
    Friend WithEvents _barcodeButton As Button
    Friend WithEvents _umAvailableLabel As Label
    Friend WithEvents _useRemainingButton As Button

    ''' <summary>
    ''' Private to the form, unlike the Public m-prefixed and total fields that other code in the
    ''' assembly can read and write directly.
    ''' </summary>
    Private _printerControl As PrinterControl


    Public mMachineCenter As MachineCenter
    ''' <summary>
    ''' Dim at class level declares Private fields, so these lists and run records are visible only
    ''' inside FrmMain.
    ''' </summary>
    Dim _machineCenters As List(Of MachineCenter)
    Dim _productionRun As ProductionRunMaster
    'Record for current actively scanned inbound units
    Dim _unitMasters As List(Of RenleTro.Velvalin.Core.UnitMaster)
    Dim _printerSerialNbr As String
    Dim _printerMAC As String
    ''' <summary>
    ''' Both states share the SysState type, so the current value can be copied into _previousState
    ''' before it changes.
    ''' </summary>
    Dim CurrentState As SysState
    Dim _previousState As SysState
    ''' <summary>
    ''' Defaults to DateTime.MinValue until a value is assigned.
    ''' </summary>
    Dim _lastScanTime As DateTime
    Dim _lastInputText As String

    ''' <summary>
    ''' The totals are Double and start at 0, so sums stay at zero until values are added.
    ''' </summary>
    Public TotalInput As Double
    Public TotalOutput As Double
    Public TotalDisplayedOutput As Double
    Public CurrentLabelNum As Integer
    Public MaterialAmtLeft As Integer

    ''' <summary>
    ''' Starts as False.
    ''' </summary>
    Dim _isInternalTileClick As Boolean


    ''' <summary>
    ''' The code lists are Nothing until they are created, so they must be instantiated before Add
    ''' or Count is used on them.
    ''' </summary>
    Dim OutboundUnitCodes As List(Of String)
    Dim InboundUnitCodes As List(Of String)
    Dim _drawnUnitCosts As List(Of Decimal) 'UMCost of each unit master the material is drawn from

    ''' <summary>
    ''' These Public string fields are Nothing until assigned, so readers need to allow for a
    ''' missing value.
    ''' </summary>
    Public mThickness As String
    Public mGrade As String
    Public mItemCode As String
    Public mSpecies As String
    Public mAvgLength As String
    Public mPieces As String
    Public mLF As String
    Public mBF As String
    Public mPly As String
    Public mNumOfFill As String
    Public mCap As String
    Public mFill As String
    Public mWidth As String
    Public mWorkCenter As String
    Public mVendor As String
    Public mCountedBy As String
    Public mLengths As String
    Public mInput As String
    Public InboundCount As Integer
    Public OutboundCount As Integer
    Public PlyLFValue As Integer

    'Outbound Lists for Assessing current number of wait process items
    Public MultipleInboundMatPull As Dictionary(Of String, String)
    ''' <summary>
    ''' Both lists hold VelvalinLabel items and, like the dictionary above, start as Nothing.
    ''' </summary>
    Public PrintQueue As List(Of VelvalinLabel)
    Public OutboundBackupList As List(Of VelvalinLabel) 'Backs up the list for current scanned barcode

    'Main Core Unit Connection as class reference
    Private _coreClient As CoreClientControl
    ''' <summary>
    ''' Public, while CoreAuthenticated below is Private. Both start False.
    ''' </summary>
    Public mCoreConnected As Boolean
    Private CoreAuthenticated As Boolean

    ''' <summary>
    ''' Public Const values are compiled into any referencing assembly, so changing them requires
    ''' rebuilding those callers.
    ''' </summary>
    Public Const EVENTLOGGER_SOURCE As String = "GalriTec.Velvalin.UnitMaster"
    Public Const EVENTLOGGER_LOGNAME As String = "GalriTec"
    Public elog As EventLog

    ''' <summary>
    ''' ReadOnly fields can only be assigned in their declaration or in a constructor of this class.
    ''' With neither shown here, they stay Nothing.
    ''' </summary>
    Public ReadOnly TEMPLATE_VelvalinLabel As String
    Public ReadOnly TEMPLATE_VelvalinFGLabel As String

    Private _barcodeEngine As RenleTro.Zebra.BarcodeEngine.BarcodeEngine 'Barcode scanner engine
    Private _barcodeScanner As RenleTro.Zebra.BarcodeEngine.scanner
    ''' <summary>
    ''' Starts as Nothing, like the two scanner fields above.
    ''' </summary>
    Private _serialConnection As RenleTro.Communications.SerialConnection

End Class 'End Main Class
