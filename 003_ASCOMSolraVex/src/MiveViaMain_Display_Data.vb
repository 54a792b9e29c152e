' Runs the dome's periodic supervision and refreshes the main form's status display.
' _Read_Card_State polls the card's power state and dome position and throttles internal sensor
' reads. _DomeStateDisplay updates every status control under a lock, and first calls
' CheckDome_Movments. That routine turns error codes into shutter commands on the action list and
' also raises new codes from timers, power readings and inputs. The command-queuing checks come
' first in CheckDome_Movments, so a code raised further down in one pass is only acted on in the
' next pass. Shared state lives on myDome (error codes, timestamps, check flags) and in form
' fields such as Driver_Start_Time, T4_TimeCounter and the shutter last-command values.
Imports ASCOM.Utilities
Imports ASCOM.SolraVex.CardIo
Imports ASCOM.Astrometry
Imports System.ComponentModel

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

#Region "Dome State Variables"

#End Region

#Region "Check For Dome Or shutter Movment Errors"

    ''' <summary>
    ''' This routine only reads and clears the Check_Shutter start and move flags and never sets
    ''' them to True, so the timeout checks below run only after those flags have been armed.
    ''' </summary>
    Private Sub CheckDome_Movments()
        ' A shutter that failed to start or ran over time is handled first. On v09 and simulator
        ' cards the error is taken to mean the shutter already reached the end it was heading for,
        ' so the state is forced to that end and the error cleared. Any other card, or no pending
        ' open or close command, gets a stop queued instead.
        If myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_1_Not_Start Or myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_1_Move_To_Long Or _
            myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_2_Not_Start Or myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_2_Move_To_Long Then
            If myDome.card.CardType = TCardTypes.stMiveViaUSBCard_v09 Or _
            myDome.card.CardType = TCardTypes.stMiveViaUSBCard_Simulator Then
                If Shutter_1_Last_Command = TShutterState.ShutterIsOpening And _
                (myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_1_Not_Start Or myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_1_Move_To_Long) Then
                    ' Setting the counter to its maximum keeps the shutter counter consistent with
                    ' the forced Open state; the closing branch uses 0 for the same reason.
                    myDome.card.Shutter_1_State = TShutterState.ShutterIsOpen
                    myDome.card.Shutter_1_Counter_Set(myDome.card.Shutter_1_Counter_MaxValue)
                    Shutter_1_Last_Command = TShutterState.ShutterStop
                    myDome.DriverError.ErrorNum = myDome.NO_ERROR
                    ' Exit Sub skips every remaining check in this pass, so the timers, power and
                    ' input checks run again only on the next refresh.
                    Call DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")
                    Exit Sub
                End If
                If Shutter_1_Last_Command = TShutterState.ShutterIsClosing And _
                (myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_1_Not_Start Or myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_1_Move_To_Long) Then
                    myDome.card.Shutter_1_State = TShutterState.ShutterIsClose
                    myDome.card.Shutter_1_Counter_Set(0)
                    Shutter_1_Last_Command = TShutterState.ShutterStop
                    myDome.DriverError.ErrorNum = myDome.NO_ERROR
                    Call DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")
                    Exit Sub
                End If
                ' The shutter 2 branches test only the last command, not which of the four shutter
                ' codes is set. A shutter 1 error with no pending shutter 1 command therefore
                ' lands here when shutter 2 was last opening or closing.
                If Shutter_2_Last_Command = TShutterState.ShutterIsOpening Then
                    myDome.card.Shutter_2_State = TShutterState.ShutterIsOpen
                    myDome.card.Shutter_2_Counter_Set(myDome.card.Shutter_2_Counter_MaxValue)
                    Shutter_2_Last_Command = TShutterState.ShutterStop
                    myDome.DriverError.ErrorNum = myDome.NO_ERROR
                    Call DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")
                    Exit Sub
                End If
                If Shutter_2_Last_Command = TShutterState.ShutterIsClosing Then
                    myDome.card.Shutter_2_State = TShutterState.ShutterIsClose
                    myDome.card.Shutter_2_Counter_Set(0)
                    Shutter_2_Last_Command = TShutterState.ShutterStop
                    myDome.DriverError.ErrorNum = myDome.NO_ERROR
                    Call DomeAction_List_Add_Command(TAction.DomeDoNothing, 0, 0, "")
                    Exit Sub
                End If
            End If 'Card v09
            ' Reached when the card is another type or no matching last command was found; the
            ' error code is left set.
            Call DomeAction_List_Add_Command(TAction.Shutter_Ascom_Stop, 0, 0, "")
        End If


        ' Every safety code in this list maps to the same close request. Several of them are
        ' raised further down in this routine, so one raised in this pass queues the close on the
        ' next pass. The code is not cleared here, so the close is queued again on each pass while
        ' it stays set.
        If myDome.DriverError.ErrorNum = myDome.st_Errors.Shutters_Close_On_Bad_Weather_Signal Or myDome.DriverError.ErrorNum = myDome.st_Errors.Shutters_Close_On_Free_Input_Signal Or _
        myDome.DriverError.ErrorNum = myDome.st_Errors.Shutters_Close_On_SafeSwich Or myDome.DriverError.ErrorNum = myDome.st_Errors.Driver_Session_Time_To_Long Or _
        myDome.DriverError.ErrorNum = myDome.st_Errors.Close_Shutter_On_Time Or myDome.DriverError.ErrorNum = myDome.st_Errors.Driver_Computer_Lost_Internet_Connection Or _
        myDome.DriverError.ErrorNum = myDome.st_Errors.Power_Battery_Too_Low_Dome Or myDome.DriverError.ErrorNum = myDome.st_Errors.Power_Battery_Too_Low_Shutter Or _
        myDome.DriverError.ErrorNum = myDome.st_Errors.Power_No_Main_Power Then

            Call DomeAction_List_Add_Command(TAction.Shutter_Ascom_Close, 0, 0, "")


        End If

        'Check if Dome rotate move endless---------------------------------
        Dim DeltaT1 As TimeSpan
        ' Rotation stall check: every Def_Rotate_TimeCheck seconds (0 turns it off) the encoder
        ' count must have moved by at least Def_RotateMinDelta while a rotate output is on.
        ' Example: check every 10 s with a minimum of 20; baseline 500, count now 510, difference
        ' 10 < 20, so Dome_Rotate_Too_Slow is raised.
        DeltaT1 = Now.Subtract(myDome.timeCounterMoveStart)
        If DeltaT1.TotalSeconds > My.Settings.Def_Rotate_TimeCheck And My.Settings.Def_Rotate_TimeCheck <> 0 Then
            ' The timer restarts on each elapsed interval, even when the dome is not rotating.
            myDome.timeCounterMoveStart = Now
            Dim CurrentAzCounter As Long
            If myDome.card.DomeRotateCCW = CheckState.Checked Or myDome.card.DomeRotateCW = CheckState.Checked Then
                CurrentAzCounter = myDome.DomeAzCounter
                If Math.Abs(CurrentAzCounter - myDome.CounterMoveStart) < My.Settings.Def_RotateMinDelta Then
                    myDome.DriverError.ErrorNum = myDome.st_Errors.Dome_Rotate_Too_Slow
                    myDome.log.AddToLog(CardIo.TAction.Info_Dome_Rotate_To_Slow, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Dome Rotate To Slow")
                Else
                    ' The baseline only advances after a good interval; after a slow one the next
                    ' check still measures from the old baseline.
                    myDome.CounterMoveStart = CurrentAzCounter
                End If
            End If
        End If

        'Check The Shutter 1 state-----------------------------------------
        Dim DeltaT2 As TimeSpan

        'if shutter is closed or open = sensor ok
        If myDome.Check_Shutter_1_StartTime Then 'If had command to open shutter
            ' Start check: the shutter must leave its end sensors within Def_Shutter_1_SensorDelay
            ' milliseconds (0 disables) of timeCounter_Shutter_1_Start_Move. The timeout test runs
            ' before the sensor test below, so a shutter that leaves its sensor in the same pass
            ' the delay expires still gets Shutter_1_Not_Start.
            myDome.DeltaT_Shutter_1_StartDelay = Now.Subtract(myDome.timeCounter_Shutter_1_Start_Move)
            If myDome.DeltaT_Shutter_1_StartDelay.TotalMilliseconds > My.Settings.Def_Shutter_1_SensorDelay And My.Settings.Def_Shutter_1_SensorDelay > 0 Then
                ' Clearing the flag here means one armed move raises Not_Start at most once.
                myDome.Check_Shutter_1_StartTime = False
                myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_1_Not_Start
                myDome.log.AddToLog(CardIo.TAction.Info_Shutter_1_NotStart, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Shutter 1 Not Start")
            End If
        End If
        If myDome.card IsNot Nothing Then
            ' With the stop input inactive and neither end sensor active, the shutter is between
            ' its ends; that counts as a successful start and disarms the start timeout.
            If myDome.card.Shutter_1_Stop <> CheckState.Checked And _
            (myDome.card(CardIo.TInpRole.Shutter_1_Close) = CheckState.Unchecked And _
            myDome.card(CardIo.TInpRole.Shutter_1_Open) = CheckState.Unchecked) Then
                myDome.Check_Shutter_1_StartTime = False
            End If
        End If

        If myDome.Check_Shutter_1_MoveTime Then
            ' Move check: the limit here is in seconds, and the flag is not cleared on timeout.
            ' Move_To_Long is therefore set and logged again on each pass until the completion
            ' test below disarms it.
            DeltaT2 = Now.Subtract(myDome.timeCounter_Shutter_1_Start_Move)
            If DeltaT2.TotalSeconds > My.Settings.Def_Shutter_1_MaxOpeningTime And My.Settings.Def_Shutter_1_MaxOpeningTime > 0 Then
                myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_1_Move_To_Long
                myDome.log.AddToLog(CardIo.TAction.Info_Shutter_1_Open_Close_Too_Long, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Shutter 1 Move Too Long")
            End If
        End If
        If myDome.card IsNot Nothing Then
            ' The move check is disarmed only when DomeAction and the reported state agree, for
            ' example DomeAction Shutter_1_Open with state ShutterIsOpen.
            If (myDome.DomeAction = CardIo.TAction.Shutter_1_Close And myDome.card.Shutter_1_State = CardIo.TShutterState.ShutterIsClose) Or _
            (myDome.DomeAction = CardIo.TAction.Shutter_1_Open And myDome.card.Shutter_1_State = CardIo.TShutterState.ShutterIsOpen) Then
                myDome.Check_Shutter_1_MoveTime = False
            End If
        End If
        'Check The Shutter 2 state-----------------------------------------
        Dim DeltaT_Shutter_2 As TimeSpan
        ' Shutter 2 follows the same start, sensor and move-time rules as shutter 1, with its own
        ' settings and timestamps.
        If myDome.Check_Shutter_2_StartTime Then
            myDome.DeltaT_Shutter_2_StartDelay = Now.Subtract(myDome.timeCounter_Shutter_2_Start_Move)
            If myDome.DeltaT_Shutter_2_StartDelay.TotalMilliseconds > My.Settings.Def_Shutter_2_SensorDelay And My.Settings.Def_Shutter_2_SensorDelay > 0 Then
                myDome.Check_Shutter_2_StartTime = False
                myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_2_Not_Start
                myDome.log.AddToLog(CardIo.TAction.Info_Shutter_2_NotStart, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Shutter 2 Not Start")
            End If
        End If
        If myDome.card IsNot Nothing Then
            If myDome.card.Shutter_2_Stop <> CheckState.Checked And (myDome.card(CardIo.TInpRole.Shutter_2_Close) = CheckState.Unchecked And myDome.card(CardIo.TInpRole.Shutter_2_Open) = CheckState.Unchecked) Then
                myDome.Check_Shutter_2_StartTime = False
            End If
        End If

        If myDome.Check_Shutter_2_MoveTime Then
            DeltaT_Shutter_2 = Now.Subtract(myDome.timeCounter_Shutter_2_Start_Move)
            If DeltaT_Shutter_2.TotalSeconds > My.Settings.Def_Shutter_2_MaxOpeningTime And My.Settings.Def_Shutter_2_MaxOpeningTime > 0 Then
                myDome.DriverError.ErrorNum = myDome.st_Errors.Shutter_2_Move_To_Long
                myDome.log.AddToLog(CardIo.TAction.Info_Shutter_2_Open_Close_Too_Long, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Shutter 2 Move Too Long")
            End If
        End If
        If myDome.card IsNot Nothing Then
            If (myDome.DomeAction = CardIo.TAction.Shutter_2_Close And myDome.card.Shutter_2_State = CardIo.TShutterState.ShutterIsClose) Or _
                (myDome.DomeAction = CardIo.TAction.Shutter_2_Open And myDome.card.Shutter_2_State = CardIo.TShutterState.ShutterIsOpen) Then
                myDome.Check_Shutter_2_MoveTime = False
            End If
        End If

        'Close shutter automaticaly after def X hours --------------------------------------------
        If My.Settings.Def_CloseShutter_Automatically_TimeInHours > 0.0 Then
            Dim DeltaT_CloseShutter_Automatically As Double
            ' Session limit in hours since Driver_Start_Time. With a limit of 8, a driver running
            ' for 8.5 hours with a shutter not closed raises Driver_Session_Time_To_Long.
            DeltaT_CloseShutter_Automatically = Now.Subtract(Driver_Start_Time).TotalHours
            ' Shutter 2 is tested here regardless of Def_Use_Two_Shutters, so an unused shutter 2
            ' that is not reported closed keeps this branch reachable.
            If Not (myDome.card.Shutter_1_State = CardIo.TShutterState.ShutterIsClose) Or Not (myDome.card.Shutter_2_State = CardIo.TShutterState.ShutterIsClose) Then
                If DeltaT_CloseShutter_Automatically > My.Settings.Def_CloseShutter_Automatically_TimeInHours Then
                    myDome.DriverError.ErrorNum = myDome.st_Errors.Driver_Session_Time_To_Long
                    myDome.log.AddToLog(CardIo.TAction.Info_Session_Too_Long, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Session Too Long")
                    ' Resetting the start time puts the next session warning a full interval
                    ' later, instead of on every pass.
                    Driver_Start_Time = Now
                    ' If the shutters in use are already closed, the code is cleared at once. 1112
                    ' then stays set while one of them is not closed.
                    If myDome.card.Shutter_1_State = CardIo.TShutterState.ShutterIsClose And (Not My.Settings.Def_Use_Two_Shutters Or myDome.card.Shutter_2_State = CardIo.TShutterState.ShutterIsClose) Then myDome.DriverError.ErrorNum = myDome.NO_ERROR
                End If
            End If
        End If

        'Close Shutter On time---------------------------------------------------------------
        If My.Settings.Def_CloseShutter_Automatically_OnTime_Enable = True Then
            Dim _CurrentTime As String
            Dim _ShutterCloseTime As String
            Dim DeltaTime As Double
            ' The short time format cuts both times to hours and minutes, and both are parsed back
            ' onto the same date, so their difference is a whole number of minutes. With a close
            ' time of 22:00, the difference is 0 at 22:00:30 and 1 at 22:01:40, and both fire; at
            ' 22:02 it is 2 and nothing happens.
            _CurrentTime = FormatDateTime(Now, DateFormat.ShortTime)
            _ShutterCloseTime = FormatDateTime(CDate(My.Settings.Def_CloseShutter_Automatically_OnTime), DateFormat.ShortTime)
            DeltaTime = CDate(_CurrentTime).Subtract(CDate(_ShutterCloseTime)).TotalMinutes
            If Not (myDome.card.Shutter_1_State = CardIo.TShutterState.ShutterIsClose) Or Not (myDome.card.Shutter_2_State = CardIo.TShutterState.ShutterIsClose) Then
                ' Before the close time the difference is negative and never matches. The
                ' two-minute window lets a pass that misses the exact minute still fire.
                If DeltaTime = 1 Or DeltaTime = 0 Then
                    myDome.DriverError.ErrorNum = myDome.st_Errors.Close_Shutter_On_Time
                    myDome.log.AddToLog(CardIo.TAction.Info_Close_Shutter_On_Time, myDome.DomeAzCounter, myDome.DriverError.ErrorNum & " Close Shutter on time")
                    ' As above, the close-on-time code is cleared straight away when the shutters
                    ' in use are closed.
                    If myDome.card.Shutter_1_State = CardIo.TShutterState.ShutterIsClose And (Not My.Settings.Def_Use_Two_Shutters Or myDome.card.Shutter_2_State = CardIo.TShutterState.ShutterIsClose) Then myDome.DriverError.ErrorNum = myDome.NO_ERROR
                End If
            End If
        End If

#Region "Input from card 4 stage"
        Dim DetaT4 As TimeSpan
        If myDome.card IsNot Nothing Then
            ' Power checks are throttled to one card read every 5 seconds through T4_TimeCounter.
            DetaT4 = Now.Subtract(T4_TimeCounter)
            If DetaT4.TotalSeconds > 5 Then
                T4_TimeCounter = Now
                myDome.CardPowerStatus = myDome.card.PowerSoursceStatus_Get
                If myDome.CardPowerStatus = CardIo.PowerStatus.PowerGoToFail Then
                    ' Power_GoTo_Failure is not among the codes that queue a shutter close above.
                    myDome.DriverError.ErrorNum = myDome.st_Errors.Power_GoTo_Failure
                End If
                If myDome.CardPowerStatus = CardIo.PowerStatus.PowerFail Then
                    ' ExecuteScript_PreSet("Power_Failure") is called on each 5-second check while
                    ' the status stays PowerFail. The three checks below can each overwrite the
                    ' error, so with several faults the last one wins: low dome battery over low
                    ' shutter battery over no main power. Each is logged under the Shutter_1_Close
                    ' action.
                    ExecuteScript_PreSet("Power_Failure")
                    If myDome.card.Input_PowerFailure_Get = CheckState.Checked Then
                        myDome.DriverError.ErrorNum = myDome.st_Errors.Power_No_Main_Power
                        myDome.log.AddToLog(CardIo.TAction.Shutter_1_Close, myDome.DomeAzCounter, "Close Shutter On No Power Input")
                    End If
                    ' A voltage below its configured threshold raises the matching code, which the
                    ' safety-close check at the start of this routine acts on in the next pass.
                    If myDome.card.Multimeter_PowerSource12V_Battery_Shutter_Get < My.Settings.Def_Low_Battery_Treshold_Shutter Then
                        myDome.DriverError.ErrorNum = myDome.st_Errors.Power_Battery_Too_Low_Shutter
                        myDome.log.AddToLog(CardIo.TAction.Shutter_1_Close, myDome.DomeAzCounter, "Close Shutter On Low Shutter Battery")
                    End If
                    If myDome.card.Multimeter_PowerSource12V_Battery_Main_Get < My.Settings.Def_Low_Battery_Treshold_Dome Then
                        myDome.DriverError.ErrorNum = myDome.st_Errors.Power_Battery_Too_Low_Dome
                        myDome.log.AddToLog(CardIo.TAction.Shutter_1_Close, myDome.DomeAzCounter, "Close Shutter On Low Dome Battery")
                    End If
                End If
            End If 'Check
        End If
#End Region

#Region "Check Input 14"
        If myDome.card IsNot Nothing Then
            ' When Def_Use_Card_FreeInput_Sensor is on, an active free input sets its close code
            ' and adds a log entry on each pass while the input stays active.
            If My.Settings.Def_Use_Card_FreeInput_Sensor Then
                If myDome.card.Input_FreeInputSensor_Get = CheckState.Checked Then
                    myDome.log.AddToLog(CardIo.TAction.Shutter_1_Close, myDome.DomeAzCounter, "Close Shutter On Free Input")
                    myDome.DriverError.ErrorNum = myDome.st_Errors.Shutters_Close_On_Free_Input_Signal
                End If
            End If 'Used
        End If
#End Region

        ' Daily scripts are processed last, after all error codes for this pass have been set.
        If My.Settings.Def_Daily_Activate_Daily_Scripts Then Call Daily_Operation_Processor()

    End Sub 'CheckDome_Movments
#End Region

    ''' <summary>
    ''' Reads, graphs and logs the internal sensors, but only when the card is present and the dome
    ''' is in neither calibration mode.
    ''' </summary>
    Private Sub _Read_InternalSensors()
        If MiveViaUSB_cardExists_Top(myDome.card) = True Then
            If Not myDome.Mode = CardIo.TAction.Dome_Calibrate_Motor_Inertia Then
                If Not myDome.Mode = CardIo.TAction.Dome_Calibrate Then
                    Call InternalSensor_Read()
                    Call InternalSensors_AddPoints()
                    Call InternalSensor_Log()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Card polling step. It does nothing once BackGround_Dome_State has a cancellation pending.
    ''' </summary>
    Sub _Read_Card_State()
        If BackGround_Dome_State.CancellationPending = True Then Exit Sub

        'Read inetrnal sensor
        If MiveViaUSB_cardExists_Top(myDome.card) = True Then

            ' After a card error, the error is cleared, Pause_Soft(1000) is called and the rest of
            ' this poll is skipped, so the next call starts with no card error.
            If myDome.CardError.ErrorNum <> myDome.NO_ERROR Then
                myDome.CardError.ErrorNum = myDome.NO_ERROR
                Call Pause_Soft(1000)
                Exit Sub
            End If
            ' During either calibration mode the power state is not re-read from the card.
            If myDome.Mode <> CardIo.TAction.Dome_Calibrate And myDome.Mode <> CardIo.TAction.Dome_Calibrate_Motor_Inertia Then
                myDome.card.PowerOnOff_Read()
            End If

            If myDome.card.Power_OnOff_Get = CheckState.Checked Then
                If myDome.card Is Nothing Then Exit Sub
                ' Direction and azimuth are updated on every poll while powered, even during
                ' calibration; only the internal sensor read below is suspended.
                myDome.GetDomeMoveDirectionAndDomeAzPosition(myDome.Direction)
                ' Internal sensors are not read while calibrating or while any shutter command
                ' mode is active. Otherwise they are read at most once per
                ' Def_Internal_Sensors_Read_Interval seconds, and the timestamp is taken after the
                ' read, so the interval runs from the end of one read.
                If Not (myDome.Mode = CardIo.TAction.Dome_Calibrate Or myDome.Mode = CardIo.TAction.Dome_Calibrate_Motor_Inertia Or _
                myDome.Mode = CardIo.TAction.Shutter_Ascom_Close Or myDome.Mode = CardIo.TAction.Shutter_Ascom_Open Or _
                myDome.Mode = CardIo.TAction.Shutter_1_GoToAlt Or myDome.Mode = CardIo.TAction.Shutter_2_GoToAlt Or _
                myDome.Mode = CardIo.TAction.Shutter_1_Open Or myDome.Mode = CardIo.TAction.Shutter_2_Open Or _
                myDome.Mode = CardIo.TAction.Shutter_1_Close Or myDome.Mode = CardIo.TAction.Shutter_2_Close) Then
                    Dim Dtemp_InternalSensors As TimeSpan
                    Dtemp_InternalSensors = Now.Subtract(TimeCounter_InternalSensors)
                    If Dtemp_InternalSensors.TotalSeconds > My.Settings.Def_Internal_Sensors_Read_Interval Then
                        Call _Read_InternalSensors()
                        TimeCounter_InternalSensors = Now
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the form from myDome. It returns early if either background worker is cancelling
    ''' or no card object exists.
    ''' </summary>
    Sub _DomeStateDisplay()
        If myDome.MiveViaMainForm.BackGround_Dome_State.CancellationPending = True Then Exit Sub
        If myDome.MiveViaMainForm.BackGround_Dome_Command.CancellationPending = True Then Exit Sub
        If myDome.card Is Nothing Then Exit Sub
        ' The lock serialises calls from different threads. CheckDome_Movments runs inside it, so
        ' its timers and flags are never evaluated by two passes at once.
        SyncLock _DomeStateDisplay_Lock

            'Enable/Disable Config button
            If myDome.Mode = CardIo.TAction.DomeDoNothing And myDome.ConfigForm Is Nothing Then
                button_Config.Enabled = True
            Else
                button_Config.Enabled = False
            End If

            Call CheckDome_Movments()
            'Display Dome Az and Rotate Count
            S_Label_Dome_Counter_Az.Text = Format(myDome.DomeAzCounter, "000#") & "| "
            S_Label_Dome_Counter_Rotate.Text = Format(myDome.DomeRotateCounter, "000#") & "| "
            'Display Driver Error code
            If myDome.CardError.ErrorNum <> myDome.NO_ERROR Then S_Label_Error.Text = myDome.CardError.Error2Txt(myDome.CardError.ErrorNum)
            If myDome.DriverError.ErrorNum <> myDome.NO_ERROR Then S_Label_Error.Text = myDome.DriverError.Error2Txt(myDome.DriverError.ErrorNum)
            'Display Dome Move Direction
            If myDome.card IsNot Nothing Then
                DomeMoveDirection.Text = myDome.card.DomeStateTxt
                DomeActionLabel.Text = myDome.DomeActionToTxt(myDome.DomeAction)
                Label_Mode.Text = myDome.ModeToTxt(myDome.Mode)
                DomeModeLabelSmallSize.Text = Label_Mode.Text
                Label_Shutter_1_State_Txt.Text = myDome.card.Shutter_1_StateTxt
                Label_Shutter_2_State_Txt.Text = myDome.card.Shutter_2_StateTxt
            End If

            'Display Dome Target
            If myDome.Mode = CardIo.TAction.Dome_GoToEncoderValue Then
                ' In encoder go-to mode the target is shown as raw encoder counts; otherwise it is
                ' an azimuth formatted by FmtSexa.
                LabelDomeGoToPosition.Text = myDome.DomeGoToAz_Encoder.ToString & " clk"
            Else
                LabelDomeGoToPosition.Text = FmtSexa(myDome.DomeGoToAz, False)
            End If

            'Display Dome Map Info
            Label_MapPointStatus.Text = myDome.MapPointsIndicator
            'Set Icomagebar 
            Dim TempAtHome As Boolean
            TempAtHome = myDome.GetDomeAtHome
            If TempAtHome = True Then
                Label_AtHome.Visible = True
            Else
                Label_AtHome.Visible = False
            End If
            If myDome.card IsNot Nothing Then
                ' Green means GetDomeAtHome reports home while the AtHome input is unchecked;
                ' every other combination shows maroon.
                If myDome.card(CardIo.TInpRole.AtHome) = CheckState.Unchecked And TempAtHome = True Then
                    Label_AtHome.ForeColor = Color.Green
                Else
                    Label_AtHome.ForeColor = Color.Maroon
                End If
                If myDome.GetDomeAtpark = True Then
                    Label_AtPark.Visible = True
                Else
                    Label_AtPark.Visible = False
                End If
                'Display Dome Position
                If myDome.card.Power_OnOff_Get = CheckState.Unchecked Then
                    LabelCurrentDomePosition.Text = "StandBy"
                    Label_AtHome.Visible = False
                    Label_AtPark.Visible = False
                Else
                    LabelCurrentDomePosition.Text = FmtSexa(myDome.DomeAz, False)
                End If

                'Get Telescope poition
                Dim D2 As TimeSpan

                ' Telescope status is fetched at most once per Def_TelescopePositionScanInterval
                ' seconds; the timer is reset before the fetch.
                D2 = Now.Subtract(Timer_Telescope_Info)
                If D2.TotalSeconds > My.Settings.Def_TelescopePositionScanInterval Then
                    Timer_Telescope_Info = Now
                    Call Global_Telescope_Display_Telescope_Status_For_Background_Worker()
                End If 'Scan interval
                PictureBox_ShutterLink.Refresh()
            End If

            If myDome.card IsNot Nothing Then Call ShutterCounters_Display()

            If myDome.card IsNot Nothing Then
                Call Display_State_Button(ButtonSyncScope, myDome.card.ScopeSync, "Scope Sync ON", "Scope Sync OFF")
                Call Display_State_Button(ButtonWindSync, myDome.card.WindSync, "Wind Sync ON", "Wind Sync OFF")
                Call Display_State_Button(ButtonSkyTrack, myDome.card.TrackSky, "Sky Sync ON", "Sky Sync OFF")
                Call Display_State_Button(Button_Weather_Protect, myDome.card.WeatherProtect, "Weather Prot. ON", "Weather Prot. OFF")
                Call Display_State_Button(Button_PowerOnOff, myDome.card.Power_OnOff_Get, "Power ON", "Power OFF")
            End If

            Call InternalSensors_Display()
            Call InternalSensors_DisplayNewData_OnGraph()

            'Read Temperature and Wind thihd
            If myDome.m_Weather IsNot Nothing Then
                ' Weather values are displayed on every pass. A new condition is fetched, and the
                ' bad-weather counter incremented and shown on the progress bar, only once per
                ' RefreshInterval seconds.
                Call DisplayWeatherData()
                Dim D As TimeSpan
                D = Now.Subtract(myDome.m_Weather.TimeCounter)
                If D.TotalSeconds > myDome.m_Weather.RefreshInterval Then
                    myDome.m_Weather.TimeCounter = Now
                    Call Weather_GetCondition()
                    myDome.m_Weather.Increment_GoToBadWeatherCounter()
                    ProgressBar_GoToBadWeatherCounter.Value = CInt(myDome.m_Weather.GoToBadWeatherCounter)
                End If
            End If
            Call DisplayAscomInfo()
            ' The script name is shown only when the action list holds more than one entry, and is
            ' then taken from the first entry.
            If myDome.DomeAction_List.Count > 1 Then
                CurrentScriptName.Text = myDome.DomeAction_List(0).ScriptInfo
            Else
                CurrentScriptName.Text = ""
            End If

            Call DisplayOutDigitalChannelState()
            Call DisplayInpDigitalChannelState()
            If myDome.card IsNot Nothing Then
                If myDome.card.TelescopeOnOff = CheckState.Checked Then
                    Ico_Telescope.BackgroundImage = My.Resources.Telescope_On
                Else
                    Ico_Telescope.BackgroundImage = My.Resources.Telescope_Off
                End If

                If myDome.card.CCDOnOff = CheckState.Checked Then
                    Ico_CCD.BackgroundImage = My.Resources.Camera_On
                Else
                    Ico_CCD.BackgroundImage = My.Resources.Camera_Off
                End If

                If myDome.card.LightOnOff = CheckState.Checked Then
                    Ico_Light.BackgroundImage = My.Resources.Light_On
                Else
                    Ico_Light.BackgroundImage = My.Resources.Light_Off
                End If

                If myDome.card.FanOnOff = CheckState.Checked Then
                    Ico_Fan.BackgroundImage = My.Resources.Fan_On
                Else
                    Ico_Fan.BackgroundImage = My.Resources.Fan_Off
                End If

                'Display aux relay -----------------
                Call Display_State_Button(Button_REL1, myDome.card.REL1_OnOff, My.Settings.Def_Relays_Name_09, My.Settings.Def_Relays_Name_09)
                Call Display_State_Button(Button_REL2, myDome.card.REL2_OnOff, My.Settings.Def_Relays_Name_10, My.Settings.Def_Relays_Name_10)
                Call Display_State_Button(Button_REL3, myDome.card.REL3_OnOff, My.Settings.Def_Relays_Name_11, My.Settings.Def_Relays_Name_11)
                Call Display_State_Button(Button_REL4, myDome.card.REL4_OnOff, My.Settings.Def_Relays_Name_12, My.Settings.Def_Relays_Name_12)
                CheckBox_Map_Standard.Checked = My.Settings.Def_MapPoint_UseMapPoint
                'refresh dome state old
                myDome.card.CardState_Old = myDome.DomeStateCurrent
            End If
            ' Picture boxes are refreshed on every pass, after all label and state updates above.
            PictureBox_Radar.Refresh()
            PictureBox_DomeImage.Refresh()
            PictureBox_SkyCondition.Refresh()
            PictureBox_SkyCondition_Small.Refresh()
            DomeStateOld = myDome.DomeStateCurrent

        End SyncLock
    End Sub

End Class
