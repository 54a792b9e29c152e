'tab commands for setup form data to INI / text files
Partial Public Class Config
    Inherits System.Windows.Forms.Form

    Public zn_DefUpdated As Boolean = False 'used if any settings are stored into d text file, for information only
    Dim st_emergency_exit = False 'used inside form to stop running Load from file etc.

    Private Sub Button_ResetDerotateCounter_Click(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) _
                                                  Handles Button_ResetDerotateCounter.Click
        ' Order matters here: the stored setting is zeroed first, then the card's own counter is
        ' reset. The in-memory counter is cleared and then read back from the card, so it ends up
        ' with whatever the card reports after its reset, not just the assumed zero.
        My.Settings.Def_Dome_Counter_Rotate = 0
        myDome.card.CardRotateCounter_Reset()
        myDome.DomeRotateCounter = 0
        myDome.DomeRotateCounter = myDome.card.CardRotateCounter_Read
    End Sub
    Private Sub Button_Reset_Dome_Counter_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) _
                                                Handles Button_Reset_Dome_Counter.Click
        ' Resets the azimuth counter in three places: the persisted setting, the card counter on
        ' the input chosen by Def_Sensor_Role_Number_01_Az_Counter, and the in-memory
        ' DomeAzCounter. Unlike the derotate reset, the value is not read back from the card.
        My.Settings.Def_Dome_Counter_Az = 0
        myDome.card.CardResetCounter(My.Settings.Def_Sensor_Role_Number_01_Az_Counter)
        myDome.DomeAzCounter = 0
    End Sub
    Private Sub Def_CardName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Def_Card_Name.SelectedIndexChanged
        ' The new card name is written to settings before RestoreDefaultSettings_InpOut runs. That
        ' call then reapplies input/output defaults for the card type that
        ' GetCardTypeFromSettings_Top returns.
        My.Settings.Def_Card_Name = Def_Card_Name.Text
        RestoreDefaultSettings_InpOut(GetCardTypeFromSettings_Top)
    End Sub

    Private Sub Button_Save_Config_To_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save_Config_To_File.Click
        ' Save and load both use the path in Def_Load_Save_Config_ToFile, which the file-selection
        ' button below can fill in.
        Settings_Save_To_File(Def_Load_Save_Config_ToFile.Text)
    End Sub

    Private Sub Button_Load_Config_From_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Load_Config_From_File.Click
        Settings_Load_From_File(Def_Load_Save_Config_ToFile.Text)
    End Sub

    Private Sub Button_Select_FileName_For_Save_Load_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_FileName_For_Save_Load_Config.Click
        Dim zl_s As String = Def_Load_Save_Config_ToFile.Text
        ' The path from the text box goes through myDome.log.GetLogFileName with a default name.
        ' The result presets both the dialog's folder and its file name.
        zl_s = myDome.log.GetLogFileName(zl_s, "MiveVia_Config.ini")
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetParentPath(zl_s)
        OpenFileDialog1.FileName = zl_s
        OpenFileDialog1.ShowDialog()
        ' FileName was preset just above, so it normally stays non-empty even if the dialog is
        ' cancelled. In that case the box receives the resolved zl_s path.
        If OpenFileDialog1.FileName <> "" Then
            Def_Load_Save_Config_ToFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub Button_Calibrate_Engine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Calibrate_Engine.Click
        ' The mode is set and the calibration action is queued in the dome action list, with zero
        ' and empty arguments. The setup form then closes.
        myDome.Mode = TAction.Dome_Calibrate_Motor_Inertia
        DomeAction_List_Add_Command(TAction.Dome_Calibrate_Motor_Inertia, 0, 0, "")
        Me.Close()
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Private Sub Def_Precision_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Def_Precision.SelectedIndexChanged
        ' The text is parsed with My_CDbl and stored. It is also pushed straight into
        ' DomePositionComparePrecision, so the new precision takes effect without a separate save.
        My.Settings.Def_Precision = My_CDbl(Def_Precision.Text)
        myDome.DomePositionComparePrecision = My_CDbl(My.Settings.Def_Precision)
    End Sub

    Private Sub Button_Get_Site_Info_From_Scope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Get_Site_Info_From_Scope.Click
        ' These three hold degrees, minutes and seconds filled by Degrees_To_DD_MM_SS_Sign. They
        ' are used for latitude first, then reused for longitude.
        Dim my_Local_pomoc1, my_Local_pomoc2 As Double
        Dim my_Local_pomoc3 As Double
        Try
            Dim site_info As Object = Nothing

            Dim Latitude_DMS As String
            Dim Longitude_DMS As String

            ' The telescope object is created only when absent. It is set back to Nothing after
            ' use, so every click initialises it again.
            If myDome.Global_Telescope Is Nothing Then Global_Telescope_Init()
            site_info = myDome.Global_Telescope.Site_Lat_Long_Elevation(My.Settings.Def_Telescope_Type)

            ' Latitude and longitude arrive as decimal degrees. They are formatted to DMS text by
            ' the ASCOM utility, then split back into parts plus a sign string.
            Latitude_DMS = ASCOMUtilitiesUtil.DegreesToDMS(myDome.Global_Telescope.Site_Latitude)
            Longitude_DMS = ASCOMUtilitiesUtil.DegreesToDMS(myDome.Global_Telescope.Site_Longitude)
            Def_Site_Elevation.Text = CStr(myDome.Global_Telescope.Site_Elevation).Trim
            Dim temp1 As String = ""
            Degrees_To_DD_MM_SS_Sign(Latitude_DMS, my_Local_pomoc1, my_Local_pomoc2, my_Local_pomoc3, temp1)
            ' Only a "+" sign gives N; anything else gives S. For example, a latitude of -33.5
            ' ends up as S with degrees 33, minutes 30.
            If temp1 = "+" Then Def_Site_Latitude_Direction.Text = "N" Else Def_Site_Latitude_Direction.Text = "S"
            Def_Site_Latitude_Degrees.Text = my_Local_pomoc1
            Def_Site_Latitude_Minutes.Text = my_Local_pomoc2
            Def_Site_Latitude_Seconds.Text = my_Local_pomoc3
            Degrees_To_DD_MM_SS_Sign(Longitude_DMS, my_Local_pomoc1, my_Local_pomoc2, my_Local_pomoc3, temp1)

            'Direction is not matter insiede the scope this is azimuth value so -  +/- direction is not matter
            If temp1 = "+" Then Def_Site_Longitude_Direction.Text = "E" Else Def_Site_Longitude_Direction.Text = "W"
            Def_Site_Longitude_Degrees.Text = my_Local_pomoc1
            Def_Site_Longitude_Minutes.Text = my_Local_pomoc2
            Def_Site_Longitude_Seconds.Text = my_Local_pomoc3

            ' Marks that defaults changed. Refresh then repaints the form with the new field
            ' values.
            zn_DefUpdated = True
            Refresh()
            myDome.Global_Telescope = Nothing
        Catch ex As Exception
            ' Any failure, including telescope initialisation, ends in this message. Fields
            ' written before the failure keep their new text.
            MsgBox("There is the problem with get Site Info from telescope")
        End Try
    End Sub

    Private Sub Button_Set_Site_Info_Into_Scope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Set_Site_Info_Into_Scope.Click
        Try
            If myDome.Global_Telescope Is Nothing Then Global_Telescope_Init()
            ' SaveSettings runs before the telescope property is assigned. This way the stored
            ' settings already hold the form's current site values when the write happens.
            SaveSettings()
            myDome.Global_Telescope.Site_Lat_Long_Elevation(My.Settings.Def_Telescope_Type) = 0
            myDome.Global_Telescope = Nothing
        Catch ex As Exception
            MsgBox("There is the problem with Set Site Info into then telescope")
        End Try
    End Sub

    Private Sub Button_Select_Telescope_FileSystem_FileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Select_Telescope_FileSystem_FileName.Click
        ' Unlike the config-file button, the start path comes from the saved setting, not from the
        ' text box. FileName is cleared, so a cancelled dialog leaves the box unchanged.
        Dim zl_s As String = My.Settings.Def_TelescopeStatusFileName
        zl_s = myDome.log.GetLogFileName(zl_s, "CurrentTelescopeStatus.txt")
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetParentPath(zl_s)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            Def_TelescopeStatusFileName.Text = OpenFileDialog1.FileName
        End If
    End Sub
    Private Sub Daily_Script_Display_Planet_Value()
        ' Looks up the object chosen in the selector and computes its position for the current
        ' time. Rise, set and RA are then formatted as hours, and altitude, azimuth and
        ' declination as degrees.
        Dim m_planet As Planet_Struct = Get_Planet(Def_Daily_Object_Selector.Text)
        Calculate_Current_Sun_Moon_Position(m_planet, Now())
        Planet_Rise_Label.Text = Astro32.FmtSexaHour(m_planet.Rise_Time, False)
        Planet_Set_Label.Text = Astro32.FmtSexaHour(m_planet.Set_Time, False)
        Planet_ALT_Label.Text = Astro32.FmtSexa(m_planet.Alt, False)
        Planet_AZ_Label.Text = Astro32.FmtSexa(m_planet.Az, False)
        Planet_RA_Label.Text = Astro32.FmtSexaHour(m_planet.Ra, False)
        Planet_DEC_Label.Text = Astro32.FmtSexa(m_planet.Dec, False)
    End Sub

    Private Sub Def_Daily_Object_Selector_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Def_Daily_Object_Selector.SelectedIndexChanged
        Daily_Script_Display_Planet_Value()
    End Sub

    Private Sub Button_Heat_Card_2_0_Preset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Heat_Card_2_0_Preset.Click
        ' This preset drives no inside-temperature relay. Outside temperature switches
        ' Shutter_2_Close and Rel2 when it is lower than 20, with a hysteresis of 1.
        Def_Temp_In_ActiveRelay1.Text = "none"
        Def_Temp_In_ActiveRelay2.Text = "none"
        Def_Temp_Out_ActiveRelay1.Text = "Rel_Shutter_2_Close"
        Def_Temp_Out_ActiveRelay2.Text = "Rel2"
        Def_Temp_In_Active_If_Biger_Lower.Text = "none"
        Def_Temp_Out_Active_If_Biger_Lower.Text = "Lower"
        Def_Temp_In_Treshold.Text = "0"
        Def_Temp_Out_Treshold.Text = "20"
        Def_Temp_In_Hist.Text = "1"
        Def_Temp_Out_Hist.Text = "1"
        ' Output names are written to the card and then read back into the name boxes, so the
        ' boxes show what the card holds. SetLabelsName then updates the labels that show these
        ' names.
        myDome.card.OutputName(TOutRole.Rel2) = "Heat DM"
        myDome.card.OutputName(TOutRole.Shutter_2_Close) = "Heat SM"
        Def_Relays_Name_10.Text = myDome.card.OutputName(TOutRole.Rel2)
        Def_Relays_Name_14.Text = myDome.card.OutputName(TOutRole.Shutter_2_Close)
        myDome.SetLabelsName()

    End Sub

    Private Sub Button_Heat_Card_2_1_Preset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Heat_Card_2_1_Preset.Click
        ' Same as the 2.0 preset, plus inside temperature below 20 switches Shutter_2_Open, which
        ' is renamed "Heat SB".
        Def_Temp_In_ActiveRelay1.Text = "Rel_Shutter_2_Open"
        Def_Temp_In_ActiveRelay2.Text = "none"
        Def_Temp_Out_ActiveRelay1.Text = "Rel_Shutter_2_Close"
        Def_Temp_Out_ActiveRelay2.Text = "Rel2"
        Def_Temp_In_Active_If_Biger_Lower.Text = "Lower"
        Def_Temp_Out_Active_If_Biger_Lower.Text = "Lower"
        Def_Temp_In_Treshold.Text = "20"
        Def_Temp_Out_Treshold.Text = "20"
        Def_Temp_In_Hist.Text = "1"
        Def_Temp_Out_Hist.Text = "1"
        myDome.card.OutputName(TOutRole.Rel2) = "Heat DM"
        myDome.card.OutputName(TOutRole.Shutter_2_Close) = "Heat SM"

        myDome.card.OutputName(TOutRole.Shutter_2_Open) = "Heat SB"
        Def_Relays_Name_10.Text = myDome.card.OutputName(TOutRole.Rel2)
        Def_Relays_Name_13.Text = myDome.card.OutputName(TOutRole.Shutter_2_Open)
        Def_Relays_Name_14.Text = myDome.card.OutputName(TOutRole.Shutter_2_Close)
        myDome.SetLabelsName()
    End Sub

    Private Sub Button_Heat_Disable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Heat_Disable.Click
        ' Clears every temperature relay assignment and sets the thresholds to 0. It also turns
        ' off the humidity, weather-in, weather-out and cloud-sensor conditions, which the two
        ' presets leave unchanged.
        Def_Temp_In_ActiveRelay1.Text = "none"
        Def_Temp_In_ActiveRelay2.Text = "none"
        Def_Temp_Out_ActiveRelay1.Text = "none"
        Def_Temp_Out_ActiveRelay2.Text = "none"
        Def_Temp_In_Active_If_Biger_Lower.Text = "None"
        Def_Temp_Out_Active_If_Biger_Lower.Text = "None"
        Def_Temp_In_Treshold.Text = "0"
        Def_Temp_Out_Treshold.Text = "0"
        Def_Temp_In_Hist.Text = "1"
        Def_Temp_Out_Hist.Text = "1"
        Def_Temp_Hum_Active_If_Biger_Lower.Text = "None"
        Def_Temp_Weather_In_Active_If_Biger_Lower.Text = "None"
        Def_Temp_Weather_Out_Active_If_Biger_Lower.Text = "None"
        Def_Temp_CloudSensor_Active_If_Biger_Lower.Text = "None"


        ' Puts back the plain names on the three outputs that the heating presets rename, and then
        ' refreshes the name boxes and labels in the same way as the presets.
        myDome.card.OutputName(TOutRole.Rel2) = "REL2"
        myDome.card.OutputName(TOutRole.Shutter_2_Close) = "Shutter 2 Close"
        myDome.card.OutputName(TOutRole.Shutter_2_Open) = "Shutter 2 Open"

        Def_Relays_Name_10.Text = myDome.card.OutputName(TOutRole.Rel2)
        Def_Relays_Name_13.Text = myDome.card.OutputName(TOutRole.Shutter_2_Open)
        Def_Relays_Name_14.Text = myDome.card.OutputName(TOutRole.Shutter_2_Close)
        myDome.SetLabelsName()

    End Sub
End Class
