' Each call takes at most one queued action from the front of myDome.DomeAction_List and carries
' it out while the card's power state is Checked. Depending on the action, it calls a dome or
' shutter handler, forwards a command to the telescope action list, or writes a relay state
' straight onto the card. After that it runs the recurring checks: it stops the dome on a too-slow
' rotation error and re-issues scope sync, sky tracking or wind sync while the dome is not
' slewing. It also runs the weather and safe-switch checks, which log a message and set an error
' code when shutter 1 is neither closed nor closing. The queue is first in, first out and is
' filled through DomeAction_List_Add_Command, which this routine also calls to append entries of
' its own.
#Region "Imports"
Imports ASCOM.SolraVex.CardIo
#End Region

Partial Public Class MiveViaMain
    Inherits Form

#Region "Dome Commands"

    ''' <summary>
    ''' Execute DomeAction commands
    ''' </summary>
    Public Sub _DomeCommands()


        ' Text parameters of the dequeued action, converted per case below; they stay empty when
        ' the queue is empty, and then only Case Else is reached.
        Dim param1 As String = ""
        Dim param2 As String = ""

        ' Any runtime error, such as CDbl on non-numeric text or a failing handler, continues at
        ' the next statement, so one bad command does not skip the sync and weather checks further
        ' down.
        On Error Resume Next
        ' Commands are only dequeued while card power is Checked; otherwise queued actions stay in
        ' the list until a later call, and the checks after this If still run.
        If myDome.card.Power_OnOff_Get = CheckState.Checked Then


            ' Only index 0 is taken per call, so N queued commands need N calls; for example, the
            ' queue [Shutter_1_Open, Wait] runs Shutter_1_Open now and Wait on the next call.
            If myDome.DomeAction_List.Count > 0 Then
                With myDome.DomeAction_List(0)
                    myDome.DomeAction = .dome_action_command
                    param1 = .param1
                    param2 = .param2
                End With

                ' The entry is removed before dispatch, so each action runs once even if its
                ' handler raises an error.
                myDome.DomeAction_List.RemoveAt(0)

            Else
                ' With an empty queue DoNothing is dispatched, which falls through to Case Else
                ' and does nothing.
                myDome.DomeAction = TAction.DomeDoNothing
            End If


            ' Motion and shutter cases call handlers, Info_Scope cases only queue telescope
            ' commands, and Relay cases set card outputs directly without going through a handler.
            Select Case myDome.DomeAction

                Case TAction.Dome_SyncWithScope_On
                    myDome_Sync_Scope_Top(CheckState.Checked)


                Case TAction.Dome_SyncWithScope_Off
                    myDome_Sync_Scope_Top(CheckState.Unchecked)


                Case TAction.Dome_Calibrate
                    myDome_Calibrate_Top()


                Case TAction.Dome_Calibrate_Motor_Inertia
                    myDome_Calibrate_Dome_Inertia_Top()

                Case TAction.DomeRotateCCW
                    myDome_MoveCCW_Top()


                Case TAction.DomeRotateCW
                    myDome_MoveCW_Top()

                Case TAction.DomeStop
                    Ascom_Dome_Stop_Top()


                Case TAction.Dome_GoToAzPosition
                    ' param1 is converted with CDbl; if it is not numeric the conversion errors,
                    ' the GoTo call is skipped, and the dome does not move.
                    myDome_GoTo_Top(CDbl(param1))


                Case TAction.Dome_GoToEncoderValue
                    myDome_GoTo_Encoder_Value_Top(param1)


                Case TAction.Dome_GoToHomePosition
                    myDome_GoTo_Home_Top()

                Case TAction.Dome_GoToParkPosition
                    myDome_Park_Top()


                Case TAction.Dome_Derotate
                    myDome_Derotate_Top()


                Case TAction.Shutter_1_Close
                    myDomeShutter_Close_Top(1)

                Case TAction.Shutter_1_Open
                    myDomeShutter_Open_Top(1)

                Case TAction.Shutter_1_Stop
                    myDomeShutter_Stop_Top(1)

                Case TAction.Shutter_2_Close
                    myDomeShutter_Close_Top(2)

                Case TAction.Shutter_2_Open
                    myDomeShutter_Open_Top(2)

                Case TAction.Shutter_2_Stop
                    myDomeShutter_Stop_Top(2)

                Case TAction.Shutter_Ascom_Close
                    Ascom_Shutter_Close_Top()

                Case TAction.Shutter_Ascom_Open
                    Ascom_Shutter_Open_Top()

                Case TAction.Shutter_Ascom_Stop
                    Ascom_Shutter_Stop_Top()


                Case TAction.Dome_Ascom_Slaved
                    ' Only the card's ScopeSync flag is set here; the actual sync is started by
                    ' the ScopeSync check near the end of this sub whenever the dome is not
                    ' slewing.
                    myDome.card.ScopeSync = CheckState.Checked

                Case TAction.Shutter_1_GoToAlt
                    ' The target angle is read from myDome.Shutter_1_GoTo_Angle rather than from
                    ' the parameters, so it must be stored there before this action is queued.
                    myDomeShutter_GoTo_Angle_Top(1, myDome.Shutter_1_GoTo_Angle)

                Case TAction.Shutter_2_GoToAlt
                    myDomeShutter_GoTo_Angle_Top(2, myDome.Shutter_2_GoTo_Angle)

                Case TAction.Script_Execution
                    ExecuteScript(param1)               'param1 is path/file.txt of script 

                Case TAction.Wait
                    ' The delay is passed on as the raw param1 text.
                    Pause_Soft(param1)                    'param1 is int delay in ms

                Case TAction.Relay_On_Off
                    ' param1 is a relay name that is mapped to a relay, and param2 carries the
                    ' requested state unchanged.
                    Dim relay_name = Relay_Name_To_Relay(param1)
                    Relay_On_Off_ForScriptOperations(relay_name, param2, "")

                Case TAction.Info_Scope_Connect
                    ' Telescope commands are not run here; they are appended to the telescope
                    ' action list with zero numeric arguments and the source tag "Dome_Interface".
                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Connect, 0, 0, 0, 0, "Dome_Interface")


                Case TAction.Info_Scope_Disconnect
                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Disconnect, 0, 0, 0, 0, "Dome_Interface")

                Case TAction.Info_Scope_Park
                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Park, 0, 0, 0, 0, "Dome_Interface")

                Case TAction.Info_Scope_UnPark
                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Unpark, 0, 0, 0, 0, "Dome_Interface")

                Case TAction.Info_Scope_Home
                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.Home, 0, 0, 0, 0, "Dome_Interface")

                Case TAction.Info_Scope_GoToAltAz 'slew to Alt/Az
                    'Below doesn't include lat/long param
                    myDome.Global_Telescope_GoTo_Alt = My_CDbl(param1)
                    ' Alt and Az are kept on myDome and passed in the third and fourth numeric
                    ' slots, while the first two are zero; RaDec below uses the first two slots
                    ' instead.
                    myDome.Global_Telescope_GoTo_Az = My_CDbl(param2)

                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.GoToAltAz, 0, 0, myDome.Global_Telescope_GoTo_Alt, myDome.Global_Telescope_GoTo_Az, "Dome_Interface")

                Case TAction.Info_Scope_SetRates 'move scope
                    ' The two rates go in the first two numeric slots, and the remaining two are
                    ' zero.
                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.SetRates, My_CDbl(param1), My_CDbl(param2), 0, 0, "Dome_Interface")

                Case TAction.Info_Scope_GoToRaDec 'slew scope
                    ' Ra and Dec are stored on myDome before queuing, so they stay readable after
                    ' this call returns.
                    myDome.Global_Telescope_GoTo_Ra = My_CDbl(param1)
                    myDome.Global_Telescope_GoTo_Dec = My_CDbl(param2)

                    Telescope_Action_List_Add_Command(myDome.Telescope_Cmd.GoToRaDec, myDome.Global_Telescope_GoTo_Ra, myDome.Global_Telescope_GoTo_Dec, 0, 0, "Dome_Interface")

                Case TAction.Info_Scope_Wait_For_Operation_Finish
                    ' param1 is converted with My_CDbl here rather than CDbl.
                    Global_Telescope_Wait_For_Operations_Finish(My_CDbl(param1)) 'wait for operations finish with timeout

                Case TAction.Dome_Weather_Protect_Off
                    myDome_Weather_Protect_Click(CheckState.Unchecked)

                Case TAction.Dome_Weather_Protect_On
                    myDome_Weather_Protect_Click(CheckState.Checked)

                Case TAction.Relay_CCD_Off
                    myDome.card.CCDOnOff = CheckState.Unchecked

                Case TAction.Relay_CCD_On
                    myDome.card.CCDOnOff = CheckState.Checked

                Case TAction.Relay_Fan_Off
                    myDome.card.FanOnOff = CheckState.Unchecked

                Case TAction.Relay_Fan_On
                    myDome.card.FanOnOff = CheckState.Checked

                Case TAction.Relay_Telescope_Off
                    myDome.card.TelescopeOnOff = CheckState.Unchecked

                Case TAction.Relay_Telescope_On
                    myDome.card.TelescopeOnOff = CheckState.Checked

                Case TAction.Relay_Light_Off
                    myDome.card.LightOnOff = CheckState.Unchecked

                Case TAction.Relay_Light_On
                    myDome.card.LightOnOff = CheckState.Checked

                Case TAction.Relay_Rel_1_Off
                    myDome.card.REL1_OnOff = CheckState.Unchecked

                Case TAction.Relay_Rel_1_On
                    myDome.card.REL1_OnOff = CheckState.Checked

                Case TAction.Relay_Rel_2_Off
                    myDome.card.REL2_OnOff = CheckState.Unchecked

                Case TAction.Relay_Rel_2_On
                    myDome.card.REL2_OnOff = CheckState.Checked

                Case TAction.Relay_Rel_3_Off
                    myDome.card.REL3_OnOff = CheckState.Unchecked

                Case TAction.Relay_Rel_3_On
                    myDome.card.REL3_OnOff = CheckState.Checked

                Case TAction.Relay_Rel_4_Off
                    myDome.card.REL4_OnOff = CheckState.Unchecked

                Case TAction.Relay_Rel_4_On
                    myDome.card.REL4_OnOff = CheckState.Checked

                Case TAction.Relay_Shutter_1_Close_Off
                    ' Shutter relays are addressed by output role through
                    ' setStateOutDigitalChannel instead of a named card property, so the card
                    ' decides which channel is switched.
                    myDome.card.setStateOutDigitalChannel(TOutRole.Shutter_1_Close, CheckState.Unchecked)

                Case TAction.Relay_Shutter_1_Close_On
                    myDome.card.setStateOutDigitalChannel(TOutRole.Shutter_1_Close, CheckState.Checked)

                Case TAction.Relay_Shutter_1_Open_Off
                    myDome.card.setStateOutDigitalChannel(TOutRole.Shutter_1_Open, CheckState.Unchecked)

                Case TAction.Relay_Shutter_1_Open_On
                    myDome.card.setStateOutDigitalChannel(TOutRole.Shutter_1_Open, CheckState.Checked)

                Case TAction.Relay_Shutter_2_Close_Off
                    myDome.card.setStateOutDigitalChannel(TOutRole.Shutter_2_Close, CheckState.Unchecked)

                Case TAction.Relay_Shutter_2_Close_On
                    myDome.card.setStateOutDigitalChannel(TOutRole.Shutter_2_Close, CheckState.Checked)

                Case TAction.Relay_Shutter_2_Open_Off
                    myDome.card.setStateOutDigitalChannel(TOutRole.Shutter_2_Open, CheckState.Unchecked)

                Case TAction.Relay_Shutter_2_Open_On
                    myDome.card.setStateOutDigitalChannel(TOutRole.Shutter_2_Open, CheckState.Checked)

                Case TAction.Relay_DomeRotate_CW_Off
                    ' These write the rotation relays directly and bypass the range and limit
                    ' logic used by the rotate handlers.
                    myDome.card.DomeRotateCW = CheckState.Unchecked

                Case TAction.Relay_DomeRotate_CW_On
                    myDome.card.DomeRotateCW = CheckState.Checked

                Case TAction.Relay_DomeRotate_CCW_Off
                    myDome.card.DomeRotateCCW = CheckState.Unchecked

                Case TAction.Relay_DomeRotate_CCW_On
                    myDome.card.DomeRotateCCW = CheckState.Checked

                Case TAction.Message 'param1 = msgText param2 = delay
                    MyMessageWindow(param1, param2)

                Case TAction.CardReconnect 'param1 = True if save table to flash
                    ' CBool accepts text such as "True" or "False"; any other text raises an
                    ' error, so the reconnect is skipped.
                    DomeCardReconnect_Top(CBool(param1))
                Case Else

            End Select
        End If
        ' Both fields are reset once the command has been dispatched, so the action does not carry
        ' over into the next call.
        myDome.Mode = TAction.DomeDoNothing
        myDome.DomeAction = TAction.DomeDoNothing
        If Not myDome.card Is Nothing Then

            If myDome.DomeAction = TAction.DomeRotateCCW _
                Or myDome.DomeAction = TAction.DomeRotateCW Then

                If myDome.DomeAction = TAction.DomeRotateCCW Then
                    myDome.DomeGoToAz = myDome.DomeAz - (My.Settings.Def_DomeInertia + 10) * (360.0 / My.Settings.Def_DomeAzCounterFor360)

                End If

                If myDome.DomeAction = TAction.DomeRotateCW Then
                    myDome.DomeGoToAz = myDome.DomeAz + (My.Settings.Def_DomeInertia + 10) * (360.0 / My.Settings.Def_DomeAzCounterFor360)
                End If


                ' DeltaRequest is passed in with 0.0 to GoToAz_Cross_From_To_Limits alongside
                ' DeltaAzCounter.
                Dim DeltaRequest As Double = 0.0
                'move delta +1 for CW a -1 for CCW 
                myDome.Dome_GoToAz_Is_Cross_Limits = myDome.card.GoToAz_Cross_From_To_Limits(myDome.DomeAz, myDome.DomeGoToAz, myDome.Direction, DeltaRequest, myDome.DeltaAzCounter)
                myDome.Dome_GoToAz_Is_In_Range = myDome.card.GoToAz_In_Range(myDome.DomeAz, myDome.DomeGoToAz, myDome.Direction)
                myDome.Dome_GoToAz_Is_In_DerotateAngle = myDome.card.Derotate_Angle_In_Range(myDome.DomeAz, myDome.DomeGoToAz, myDome.Direction)

                If myDome.DomeAction = TAction.DomeRotateCW Then
                    If myDome.Dome_GoToAz_Is_In_Range _
                        And myDome.Dome_GoToAz_Is_In_DerotateAngle _
                        And Not myDome.Dome_GoToAz_Is_Cross_Limits Then


                    Else

                        If myDome.DomeRotateCounter > 0 And myDome.Dome_GoToAz_Is_In_Range Then

                        Else
                            myDome.card.DomeRotateCW = CheckState.Unchecked
                            myDome.card.DomeCommand = TDomeState.DomeStop
                            MyDome_Stop_Top()
                            DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")
                        End If

                    End If
                End If

                If myDome.DomeAction = TAction.DomeRotateCCW Then
                    If myDome.Dome_GoToAz_Is_In_Range _
                        And myDome.Dome_GoToAz_Is_In_DerotateAngle _
                        And Not myDome.Dome_GoToAz_Is_Cross_Limits Then

                    Else


                        If myDome.DomeRotateCounter < 0 And myDome.Dome_GoToAz_Is_In_Range Then

                        Else
                            myDome.card.DomeRotateCCW = CheckState.Unchecked
                            myDome.card.DomeCommand = TDomeState.DomeStop
                            MyDome_Stop_Top()
                            DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")
                        End If

                    End If
                End If

                If Not (myDome.Dome_GoToAz_Is_In_Range _
                      And myDome.Dome_GoToAz_Is_In_DerotateAngle _
                      And Not myDome.Dome_GoToAz_Is_Cross_Limits) Then

                    myDome.card.DomeRotateCW = CheckState.Unchecked
                    myDome.card.DomeRotateCCW = CheckState.Unchecked
                    Ascom_Dome_Stop_Top()
                    DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")
                End If

            End If

            If myDome.DomeAction = TAction.DomeStop Then Ascom_Dome_Stop_Top()

        End If

        ' After stopping, the error is reset to NO_ERROR, so a single too-slow report causes one
        ' stop rather than a stop on every following call.
        If myDome.DriverError.ErrorNum = myDome.st_Errors.Dome_Rotate_Too_Slow Then
            Ascom_Dome_Stop_Top()
            myDome.DriverError.ErrorNum = myDome.NO_ERROR
        End If

        If Not myDome.card Is Nothing Then

            If myDome.DomeAction = TAction.Dome_Ascom_Slaved Then
                myDome.Mode = TAction.Dome_SyncWithScope_On
                myDome.card.ScopeSync = CheckState.Checked
            End If

            ' The sync is re-issued on every call while ScopeSync is Checked, not only once, but
            ' it is held back while myDome.Slewing() is true.
            If myDome.card.ScopeSync = CheckState.Checked And Not myDome.Slewing() Then   ' do not interupt other startup commands, dome is not slewing to park ,

                myDome.Mode = TAction.Dome_SyncWithScope_On
                myDome_Sync_Scope_Top(CheckState.Checked)
            End If
        End If

        If Not myDome.card Is Nothing Then
            ' Sky tracking uses the same gating, a card flag plus no slew in progress, and is
            ' likewise repeated on each call.
            If myDome.card.TrackSky = CheckState.Checked And Not myDome.Slewing() Then    ' do not interupt other startup commands, dome is not slewing to park ,
                myDome_Sync_Sky_Top()
            End If
        End If

        If Not myDome.card Is Nothing Then
            ' WindSync is switched by the weather check below, so a change made there takes effect
            ' here on the next call.
            If myDome.card.WindSync = CheckState.Checked And Not myDome.Slewing() Then    ' do not interupt other startup commands, dome is not slewing to park ,
                myDome_Sync_Wind_Top()
            End If
        End If

        If Not myDome.card Is Nothing Then

            ' The bad-weather and high-wind checks only run while the card's WeatherProtect flag
            ' is Checked.
            If myDome.card.WeatherProtect = CheckState.Checked Then

                ' Bad weather does not drive the shutter directly; it logs the event and sets the
                ' Shutters_Close_On_Bad_Weather_Signal error code. This repeats on each call until
                ' shutter 1 reports closed or closing, and only shutter 1's state is tested.
                If myDome.m_Weather.GetWeatherCondition = Weather.TWeatherCondition.stBad _
                    And myDome.card.Shutter_1_State <> TShutterState.ShutterIsClose _
                    And myDome.card.Shutter_1_State <> TShutterState.ShutterIsClosing Then
                    myDome.log.AddToLog(TAction.Shutter_1_Close, myDome.DomeAzCounter, "Close Shutter On Bad Weather")
                    myDome.DriverError.ErrorNum = myDome.st_Errors.Shutters_Close_On_Bad_Weather_Signal
                End If


                ' The comparison is strict, so with a threshold of 10 a speed of 12 turns WindSync
                ' on, a speed of exactly 10 does not, and 8 turns an active WindSync off.
                If (myDome.m_Weather.WindSpeed > My.Settings.Def_WeatherHiWindSpeed) Then
                    myDome.card.WindSync = CheckState.Checked
                Else
                    ' DoNothing is queued only on the transition from Checked to Unchecked, not on
                    ' every calm-wind call.
                    If (myDome.card.WindSync = CheckState.Checked) Then
                        myDome.card.WindSync = CheckState.Unchecked
                        DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")
                    End If
                End If

            End If
        End If


        ' The safe-switch check does not depend on WeatherProtect; it needs a card, a weather
        ' object, switch text equal to "Closed" and the auto-close setting enabled.
        If Not myDome.card Is Nothing Then
            If Not myDome.m_Weather Is Nothing Then
                If myDome.m_Weather.SwitchStatusTxt = "Closed" And My.Settings.Def_Weather_AutoClouseShutter_On_Unsafe_State Then

                    ' As with bad weather, this only logs and sets the Shutters_Close_On_SafeSwich
                    ' error code, and it repeats on each call until shutter 1 is closed or
                    ' closing.
                    If myDome.card.Shutter_1_State <> TShutterState.ShutterIsClose _
                                                       And myDome.card.Shutter_1_State <> TShutterState.ShutterIsClosing Then
                        myDome.log.AddToLog(TAction.Shutter_1_Close, myDome.DomeAzCounter, "Close Shutter On Cloud Sensor SafeSwich")
                        myDome.DriverError.ErrorNum = myDome.st_Errors.Shutters_Close_On_SafeSwich
                    End If

                End If
            End If
        End If

    End Sub

#End Region

End Class
