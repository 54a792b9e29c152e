' Declares part of the main window form: control fields for two shutter sensor groups, a script
' load button, and a status strip whose labels report FTP, error, dome counter, dome progress and
' scope status. It also holds private image fields for dome and sky displays, a CCD document date
' string, and cloud sensor and weather station status. As a partial class, these fields are shared
' with the other parts of MiveViaMain and stay Nothing until code there assigns them.
Option Explicit On

Imports System
Imports System.Runtime.InteropServices.Marshal
Imports System.IO.Directory
Imports System.Runtime.InteropServices
Imports ASCOM
Imports System.Math
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities
Imports System.ComponentModel
Imports ZedGraph                                'Zed Graph object plot

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents VersionHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox_ShutterLink As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox_Shutter_1_Sensors As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Shutter_2_Sensors As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Declared WithEvents so methods in any part of the class can bind to its events with a
    ''' Handles clause.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents S_Label_FTP_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Error As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Dome_Counter_Az As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Dome_Counter_Rotate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Dome_Command_Progress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Dome_Status_progress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Scope_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonScript_Load As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label

    'Timers

    'Power failur



    'Cloud sensor

    'LaCrosse Weather Station 

    'Dome images
    Private Local_Dome_Status_Image As Image
    ''' <summary>
    ''' Image fields start as Nothing, so code that draws them must assign or check them first.
    ''' </summary>
    Private Local_Sky_Condition_Image As Image
    Private Local_Dome_Radar_Image As Image
    Private Local_Shutter_Signal_Image As Image
    ''' <summary>
    ''' Separate from Local_Sky_Condition_Image above despite the similar name; the two fields hold
    ''' independent references.
    ''' </summary>
    Private Local_SkyCondition_Image As Image
    Private Local_SkyCondition_Small_Image As Image

    'MaximDL CCDCamera control
    Public CCD_Document_Date As String

    'FTP Status 


    'Cloud sensor
    Private CloudSensorStatus As Weather.TCloudSensorStatus
    ''' <summary>
    ''' Uses the same Weather.TCloudSensorStatus type as CloudSensorStatus, so weather station
    ''' readings are stored in the cloud sensor's status shape.
    ''' </summary>
    Private WeatherStationStatus As Weather.TCloudSensorStatus

End Class
