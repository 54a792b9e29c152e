#Region "Usings"
Imports System.Windows.Forms
#End Region

Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabPage_Main As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Sensors As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Weather As System.Windows.Forms.TabPage

    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Shutter_1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox_CurrentSkyImage As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_SkyCondition As System.Windows.Forms.PictureBox

    Friend WithEvents Label_CloudSensorData As System.Windows.Forms.Label
    Friend WithEvents Label_AtHome As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox_SkyCondition_Small As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label_Hw_Preassure As System.Windows.Forms.Label
    Friend WithEvents Label_Hw_Dew_Point As System.Windows.Forms.Label
    Friend WithEvents Label_Hw_Outdor_Hum As System.Windows.Forms.Label
    Friend WithEvents Label_HW_Indor_Hum As System.Windows.Forms.Label
    Friend WithEvents Label_Hw_OutDor_Temp As System.Windows.Forms.Label
    Friend WithEvents Label_HW_Indor_Temp As System.Windows.Forms.Label
    Friend WithEvents Label_HW_WindDirection As System.Windows.Forms.Label
    Friend WithEvents Label_HW_WindSpid As System.Windows.Forms.Label
    Friend WithEvents CurrentDomeGoToPosition As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Hw_Rain As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label_Wind As System.Windows.Forms.Label
    Friend WithEvents Label_Allow_Open_Shutter As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label_CloudSensorStatus As System.Windows.Forms.Label
    Friend WithEvents Label_DayNightSensorStatus As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label_WindSensorStatus As System.Windows.Forms.Label
    Friend WithEvents Label_RainSensorStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Oposite_Position As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_Slaved As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Sleving As System.Windows.Forms.CheckBox
    Friend WithEvents Button_DomeMap As System.Windows.Forms.Button
    Friend WithEvents Label_MapPointStatus As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Map_Standard As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_AtPark As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_AtHome As System.Windows.Forms.CheckBox
    Friend WithEvents Label_AtPark As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_PowerFailure As System.Windows.Forms.CheckBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label_TemperatureOutsideDome As Label
End Class
