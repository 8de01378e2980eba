Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' What the whole program shares: which program this is and its settings.
''' </summary>
Public NotInheritable Class App

    Private Shared _configuration As AppConfiguration

    ''' <summary>
    ''' This program is the Unit Master station.
    ''' </summary>
    Public Shared ReadOnly Property IsUnitMasterApp As Boolean = True

    ''' <summary>
    ''' The settings, read from the settings file beside the program on first use.
    ''' </summary>
    Public Shared Property Configuration As AppConfiguration
        Get
            If _configuration Is Nothing Then
                _configuration = AppConfiguration.Load(AppConfiguration.DefaultFileName)
            End If
            Return _configuration
        End Get
        Set(value As AppConfiguration)
            _configuration = value
        End Set
    End Property

End Class

''' <summary>
''' The station's settings, kept as JSON in a file beside the program. A missing file is made with
''' the defaults, which point at this machine.
''' </summary>
Public Class AppConfiguration

    Public Shared ReadOnly Property DefaultFileName As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UnitMaster.settings.json")

    <JsonIgnore>
    Public Property FileName As String

    Public Property MachineID As String = "UM1"
    Public Property MachineCenter As String = "EJ Ripsaw"
    ''' <summary>
    ''' Machine center codes offered in the combo, separated by commas.
    ''' </summary>
    Public Property AllowedMachineCenters As String = "EJ Ripsaw,B42,RSA A"
    ''' <summary>
    ''' SHA-256 text of the options password; empty until whoever installs the station sets one.
    ''' </summary>
    Public Property InstalledResourceCode As String = ""
    Public Property Printer_IP_Address As String = "127.0.0.1"
    Public Property BarcodeRepeaterEnabled As Boolean = False
    Public Property BarcodeRepeaterComPort As String = "/dev/ttyS0"
    Public Property CoreEndPointName As String = "http://127.0.0.1:8731/core/"
    Public Property StationName As String = Environment.MachineName
    Public Property VerboseLoggingEnabled As Boolean = False
    ''' <summary>
    ''' Label width in printer dots (^PW).
    ''' </summary>
    Public Property LabelLength As Integer = 812
    Public Property Bounds As Rectangle
    Public Property WindowState As FormWindowState = FormWindowState.Normal
    Public Property Previous_Time_Interval As DateTime

    ''' <summary>
    ''' Reads the settings file; a missing file is written with the defaults.
    ''' </summary>
    Public Shared Function Load(fileName As String) As AppConfiguration
        Dim config As AppConfiguration
        If File.Exists(fileName) Then
            config = JsonConvert.DeserializeObject(Of AppConfiguration)(File.ReadAllText(fileName))
            config.FileName = fileName
        Else
            config = New AppConfiguration With {.FileName = fileName}
            config.Write()
        End If
        Return config
    End Function

    ''' <summary>
    ''' Saves the settings to the file they were read from.
    ''' </summary>
    Public Sub Write()
        File.WriteAllText(FileName, JsonConvert.SerializeObject(Me, Formatting.Indented))
    End Sub

End Class
