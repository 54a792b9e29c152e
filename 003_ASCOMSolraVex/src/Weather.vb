' Collects outdoor conditions from a weather station, a cloud sensor and a sky-quality meter. Each
' source is chosen by a type string in the settings and read from local files, INI data or a
' downloaded file. The readings become display strings, numeric values and status enums that
' decide whether the shutter may open. GetWeatherStationStatus and GetCloudSensorStatus each poll
' their source under a re-entry flag and write into shared private fields, notably the rain, sky
' and switch texts, so the reader called last sets those states. Wind speed and direction pass
' through 20-slot rolling averages before any threshold sees them. GetWeatherCondition combines
' cloud, rain, wind and switch into one condition on every read, holding bad weather as going-bad
' until Increment_GoToBadWeatherCounter has been called enough times, and AllowOpenShutter accepts
' only a good condition while the card's weather protection is on.
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports ASCOM

Public Class Weather

    ''' <summary>
    ''' Values 1 to 3 line up with the digit codes the fixed-column log uses for wind, but the code
    ''' reaches them through the texts Calm, Windy and Very Windy held in s_WindSensorStatus, never
    ''' by casting the digit.
    ''' </summary>
    Public Enum TWindSensorStatus As Integer
        stUnknown = 0
        stNoWind = 1
        stWindy = 2
        stHiWind = 3
    End Enum

    ''' <summary>
    ''' Backed by a Byte. RainSensorStatus derives it from the text in s_rain, and any text other
    ''' than No Rain, Wet and Raining gives stUnknown.
    ''' </summary>
    Public Enum TRainSensorStatus As Byte
        stUnknown = 0
        stNoRain = 1
        stWet = 2
        stRaining = 3
    End Enum


    ''' <summary>
    ''' GetWeatherCondition sets stRaining, stWindy and stUnsafe only as intermediate steps and
    ''' folds each of them into stBad before returning, so its result is one of stUnknown, stGood,
    ''' stBad or stGoToBad.
    ''' </summary>
    Public Enum TWeatherCondition As Integer
        stUnknown = 0
        stGood = 1
        stBad = 2
        stWindy = 3
        stRaining = 4
        stGoToBad = 5 'Indicate weather went Bad recently change is pending. If weather is Bad then we will not open Dome.
        stUnsafe = 6 'Set by the task with cloud sensor port, ub use SW1 to signal if its safe to open the shutter or not
    End Enum

    ''' <summary>
    ''' Filled only at the end of GetCloudSensorStatus from the sky text in s_ClearCloudy, where
    ''' both Cloudy and Overcast map to stCloudy; values 1 to 3 match the sky digits of the
    ''' fixed-column log.
    ''' </summary>
    Public Enum TCloudSensorStatus As Byte
        stUnknown = 0
        stClear = 1
        stPartialCloudy = 2
        stCloudy = 3
    End Enum
    ''' <summary>
    ''' Starts at construction time and is only read and written through TimeCounter; likewise
    ''' s_refreshInterval is only stored and returned through RefreshInterval.
    ''' </summary>
    Private s_timer As DateTime = Now
    Private s_refreshInterval As Integer = My.Settings.Def_WeatherScanInterval
    Private ReadOnly MaxCounter As Byte = 19 '10 minutes of average values
    ''' <summary>
    ''' True when the SQM status file setting is non-empty, evaluated once when the object is built,
    ''' so a later change of that setting does not update it.
    ''' </summary>
    Private s_useSQM As Object = My.Settings.Def_Weather_SQM_Status_FileName <> ""
    ''' <summary>
    ''' Holds the last sky-quality reading as text; SQM_Val converts it on each read and SQM_Val_Txt
    ''' decorates it for display.
    ''' </summary>
    Private s_sqmVal As String = "Not Set"
    Private s_CloudSensor_Date As String = "Not Set"
    Private s_ClearCloudy As String = "Not Set"
    Private s_rain As String = "Not Set"
    Private s_DayNight As String = "Not Set"
    ''' <summary>
    ''' Raw sky temperature from the last cloud sensor poll, before CloudSensor_Tempereture_Value
    ''' subtracts the configured offset; the three-line file branch resets it to 0.
    ''' </summary>
    Private s_CloudSensor_Tempereture_Value As Double = 0

    Private s_CloudSensorStatus As TCloudSensorStatus = TCloudSensorStatus.stUnknown
    Private s_UseWeatherProtect As Object = My.Settings.Def_Use_Bad_Weather
    ''' <summary>
    ''' Shared by both readers: GetCloudSensorStatus resets it to Unknown and may set Opened, Closed
    ''' or a raw field, and GetWeatherStationStatus maps raw text at its end. GetWeatherCondition
    ''' treats only the exact text Closed as unsafe.
    ''' </summary>
    Private s_Switch_Status As String = "Not Set"
    ''' <summary>
    ''' Holds text, not the enum; WindSensorStatus maps Calm, Windy and Very Windy to the enum and
    ''' then lets the averaged speed override it.
    ''' </summary>
    Public s_WindSensorStatus As String = "Not Set"
    Private s_OutDorHumidity As String = "Not Set"
    Private s_InDorHumidity As String = "Not Set"
    Private s_OutdorTemperature As String = "Not Set"
    Private s_IndorTemperature As String = "Not Set"
    Private s_WindSpeed As String = "Not Set"
    ''' <summary>
    ''' Starts at -1; while no station branch has set it, WindSpeed returns the -1 average
    ''' initializer, which is below the zero lower bound WindSensorStatus tests.
    ''' </summary>
    Private s_WindSpeed_Value As Double = -1
    Private s_WindDirection As String = "Not Set"
    Private s_WindDirection_Value As Double = 0
    Private s_PressureAbsolute As String
    Private s_DevPoint As String = "Not Set"

    ''' <summary>
    ''' -1 marks an unseeded ring buffer: the first averaging call fills every slot with the current
    ''' reading and then advances to slot 0.
    ''' </summary>
    Private s_Average_Wind_Direction_Counter As Integer = -1
    Private s_Average_Wind_Speed_Counter As Integer = -1
    ''' <summary>
    ''' Ring buffers of MaxCounter + 1 = 20 slots, because a VB array size is given as its upper
    ''' index, not its length.
    ''' </summary>
    Private ReadOnly s_WindDirection_Average_List() As Double = New Double(MaxCounter) {}
    Private ReadOnly s_WindSpeed_Average_List() As Double = New Double(MaxCounter) {}

    Private s_WindDirection_Average As Double
    ''' <summary>
    ''' WindSpeed returns this average rather than the latest reading, so thresholds react to the
    ''' mean of the last 20 ring entries.
    ''' </summary>
    Private s_WindSpeed_Average As Double = -1

    ''' <summary>
    ''' -1 until a station branch sets it; the INI branches store the one-hour amount, while the
    ''' quoted-field log branch stores 0 or 1 derived from the rain text.
    ''' </summary>
    Private s_Rain_mm_Value As Double = -1
    Private s_Rain_mm As String = "Not Set"
    Private s_WeatherStation_Temperature_In_Value As Double = 0
    Private s_WeatherStation_Temperature_Out_Value As Double = 0

    'BoltWood cloud sensor
    'R# Bit 0-5   Rain intensity (0-None, 1-10 increasing intensity)
    '  6   Rain sensor temperature is -99.9 if sensor is wet (error condition)
    '  7   Rain sensor is wet
    Private s_WeatherStation_Date As String = "not set"
    ''' <summary>
    ''' Re-entry guards: each reader returns at once while its own flag is set, and clears the flag
    ''' both on its None exit and at its end.
    ''' </summary>
    Private s_WeatherStatusReadInProgress As Object = False
    Private s_CloudSensorStatusReadingInProgress As Object = False
    ''' <summary>
    ''' Counts Increment_GoToBadWeatherCounter calls made while the weather stays bad;
    ''' GetWeatherCondition resets it to 0 whenever its result is not bad and reports GoToBad until
    ''' it reaches m_GoToBadWeatherCounter_Max.
    ''' </summary>
    Private m_GoToBadWeatherCounter As Object = 0
    ''' <summary>
    ''' Recomputed from scratch on every read of GetWeatherCondition, so a value stored through that
    ''' property's setter is replaced on the next read.
    ''' </summary>
    Private m_WeatherCondition As TWeatherCondition
    Private m_GoToBadWeatherCounter_Max As Object = My.Settings.Def_Weather_GoToBadWeatherCounter_Max

    ''' <summary>
    ''' ANSI Win32 INI reader; ReadINI passes it a 256-character buffer and the default text None,
    ''' so a missing key, section or file comes back as None.
    ''' </summary>
    Private Declare Ansi Function GetPrivateProfileStringA Lib "kernel32" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Field initializers run before this empty body, so the interval, SQM flag, protection flag
    ''' and counter maximum reflect the settings at construction time.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Only clears the m_Weather reference that myDome holds; nothing else is released here.
    ''' </summary>
    Overloads Sub Dispose()
        [myDome].m_Weather = Nothing
    End Sub

    ''' <summary>
    ''' Keeps a 20-slot rolling mean of wind direction. Worked example: a first reading of 90 seeds
    ''' all slots with 90, lands in slot 0 and gives 90; a next reading of 110 lands in slot 1 and
    ''' gives (19 × 90 + 110) / 20 = 91.
    ''' </summary>
    Private Sub Average_WindDirection()
        Dim Total_WindDirection As Double
        Dim i As Integer
        Dim q As Integer
        ' Seeding on the first call keeps the mean from starting out pulled toward the zeros the
        ' array was created with.
        If s_Average_Wind_Direction_Counter = -1 Then
            For i = 0 To MaxCounter
                s_WindDirection_Average_List(i) = s_WindDirection_Value
            Next
        End If

        ' Advance first, then write, so each new value overwrites the oldest slot; the index wraps
        ' from 19 back to 0.
        s_Average_Wind_Direction_Counter += 1
        If (s_Average_Wind_Direction_Counter > MaxCounter) Then s_Average_Wind_Direction_Counter = 0
        s_WindDirection_Average_List(s_Average_Wind_Direction_Counter) = s_WindDirection_Value

        Total_WindDirection = 0
        For q = 0 To MaxCounter
            Total_WindDirection += s_WindDirection_Average_List(q)
        Next

        s_WindDirection_Average = Total_WindDirection / (MaxCounter + 1)
    End Sub

    ''' <summary>
    ''' Same ring-buffer mean as Average_WindDirection, applied to wind speed. With a first reading
    ''' of 12 km/h the seeded average is 12 at once, whereas unseeded zeros would report 0.6 and
    ''' keep WindSensorStatus at no wind for many polls.
    ''' </summary>
    Private Sub Average_WindSpeed()
        Dim Total_WindSpeed As Double
        Dim i As Integer
        Dim q As Integer

        If s_Average_Wind_Speed_Counter = -1 Then
            For i = 0 To MaxCounter
                s_WindSpeed_Average_List(i) = s_WindSpeed_Value
            Next
        End If

        s_Average_Wind_Speed_Counter += 1
        If (s_Average_Wind_Speed_Counter > MaxCounter) Then s_Average_Wind_Speed_Counter = 0
        s_WindSpeed_Average_List(s_Average_Wind_Speed_Counter) = s_WindSpeed_Value

        Total_WindSpeed = 0
        For q = 0 To MaxCounter
            Total_WindSpeed += s_WindSpeed_Average_List(q)
        Next

        s_WindSpeed_Average = Total_WindSpeed / (MaxCounter + 1)
    End Sub

    ''' <summary>
    ''' Reads the latest sky-quality figure from a log chosen by the SQM type setting, stores it in
    ''' s_sqmVal and returns it as text. Each type takes the last line of its log, splits it on the
    ''' listed separators with empty entries dropped, and picks one field by position. On Error
    ''' Resume Next skips any failing statement, so a failed step leaves the value it would have set
    ''' as it was, and the function returns whatever sTMP last held, starting from 0.
    ''' </summary>
    Public Function Get_Sqm_Status() As String
        On Error Resume Next
        Dim sTMP As String = CStr(0)
        ' The three type branches test distinct strings, so at most one runs; an unmatched type
        ' returns 0 without touching s_sqmVal.
        If My.Settings.Def_Weather_SQM_Type = "SQM" Then
            s_sqmVal = CStr(0)
            sTMP = s_sqmVal
            ' With no status file configured the reading is reported as 0 instead of being read
            ' from disk.
            If My.Settings.Def_Weather_SQM_Status_FileName = "" Then
                s_sqmVal = CStr(0)
                sTMP = s_sqmVal
                Return sTMP
            End If

            Dim sFileName As String = ""
            Dim File As String = My.Settings.Def_Weather_SQM_Status_FileName
            ' Only the directory of the configured file is used; the file actually read is the
            ' day's log, named yyyyMMdd.log, in that directory.
            Dim sDirectory As String = My.Computer.FileSystem.GetParentPath(File)

            sFileName = sDirectory & "\" & Format(Now.Year, "0000") & Format(Now.Month, "00") & _
                              Format(Now.Day, "00") & ".log"

            ' If the day's log does not exist yet, s_sqmVal stays at the 0 set above.
            If My.Computer.FileSystem.FileExists(sFileName) Then
                Dim sLast_Line As String = ""
                Dim lines As String() = System.IO.File.ReadAllLines(sFileName)
                Dim b As Integer = lines.Length - 1
                sLast_Line = lines(b)
                Dim delimiters As Char() = {" "c, ";"c, ControlChars.Tab, ","c}
                Dim values As String() = sLast_Line.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)
                s_sqmVal = values(1)

                'Strip the last character, it upsets the rest of the software
                s_sqmVal = s_sqmVal.Remove(s_sqmVal.Length() - 1)
                sTMP = s_sqmVal
            End If
        End If

        If My.Settings.Def_Weather_SQM_Type = "EMA" Then
            ' The log name is rebuilt for the current month or day by Get_EMA_Log_FileName, and
            ' the reading is the tenth field of the last line.
            Dim Log_FileName As String = Get_EMA_Log_FileName(My.Settings.Def_Weather_SQM_Status_FileName)
            Dim sLast_Line As String = ""
            Dim lines As String() = System.IO.File.ReadAllLines(Log_FileName)
            Dim b As Integer = lines.Length - 1
            sLast_Line = lines(b)
            Dim delimiters As Char() = {" "c, ";"c, ControlChars.Tab}
            Dim values As String() = sLast_Line.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)
            s_sqmVal = values(9)
            sTMP = s_sqmVal
        End If

        ' Same dated-name helper; here the separators include the comma and the reading is the
        ' third field of the last line.
        If My.Settings.Def_Weather_SQM_Type = "SQM Reader 2" Then
            Dim Log_FileName As String = Get_EMA_Log_FileName(My.Settings.Def_Weather_SQM_Status_FileName)
            Dim sLast_Line As String = ""
            Dim lines As String() = System.IO.File.ReadAllLines(Log_FileName)
            Dim b As Integer = lines.Length - 1
            sLast_Line = lines(b)
            Dim delimiters As Char() = {" "c, ","c, ";"c, ControlChars.Tab}
            Dim values As String() = sLast_Line.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)
            s_sqmVal = values(2)
            sTMP = s_sqmVal
        End If

        Return sTMP
    End Function

    ''' <summary>
    ''' Returns the last 195 bytes of the day's log, named yyyy-MM-dd.txt in the configured
    ''' directory, as ASCII text. ReadWrite sharing lets it read while another process keeps the
    ''' file open for writing. The buffer has 196 elements because ReDim takes an upper bound, so
    ''' the text ends with one zero character that the fixed-offset parsers never reach. A file
    ''' shorter than 195 bytes makes the position negative, which FileStream rejects with an
    ''' exception that propagates to the caller.
    ''' </summary>
    Public Function GetBoltwoodLogLastLine() As String
        Dim bytData() As Byte
        Dim sData As String = ""
        Dim sFile As String = Format(Now, "yyyy-MM-dd")
        Dim file As String = My.Settings.Def_Weather_Boltwood_CloudSensor_Log_Directory & "\" & sFile & ".txt"
        Dim lLen As Long = My.Computer.FileSystem.GetFileInfo(file).Length
        Dim tmpF As New System.IO.FileStream(file,
                System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)

        Dim MaxChar As Integer = 195
        ReDim bytData(MaxChar)
        ' Seeking 195 bytes back from the end only works while the last record fits in that span;
        ' both callers check a fixed marker at offset 23 before trusting any column.
        tmpF.Position = lLen - MaxChar
        tmpF.Read(bytData, 0, MaxChar)
        tmpF.Dispose()
        Dim sTemp As String = System.Text.Encoding.ASCII.GetString(bytData)
        sData = sTemp
        Return sData
    End Function

    ''' <summary>
    ''' Returns up to 160 characters of the log's tail, starting at the first occurrence of today's
    ''' date (yyyy-MM-dd) within the last 320 bytes. Here the date string is only a search key, not
    ''' part of the file path, which comes whole from the settings. If no date is found after the
    ''' first character, nothing is cut out and the result yields only empty fields in
    ''' ReadNextAAGLogValue.
    ''' </summary>
    Public Function GetAAGCloudSensorLogLastLine() As String
        Dim bytData() As Byte
        Dim sData As String = ""
        Dim sFile As String = Format(Now, "yyyy-MM-dd")
        Dim file As String = My.Settings.Def_Weather_Current_Sky_Condition_Log_Filename
        Dim lLen As Long = My.Computer.FileSystem.GetFileInfo(file).Length
        Dim tmpF As New System.IO.FileStream(file,
                System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)

        Dim iStartIndex As Integer
        Dim MaxChar As Integer = 320
        Dim MaxLength As Integer = CInt(MaxChar / 2)
        ReDim bytData(MaxChar)
        tmpF.Position = lLen - MaxChar
        tmpF.Read(bytData, 0, MaxChar)
        tmpF.Dispose()
        Dim sTemp As String = System.Text.Encoding.ASCII.GetString(bytData)
        ' The search starts at index 1, and the > 0 test also rejects -1 for not found. Example: a
        ' match at index 120 yields characters 120 to 279, trimmed; a match after index 161 leaves
        ' fewer than 160 characters, and Substring throws to the caller.
        iStartIndex = sTemp.IndexOf(sFile, 1)

        If iStartIndex > 0 Then
            Dim sTemp2 As String = sTemp.Substring(iStartIndex, MaxLength).Trim
            sData = sTemp2
        End If

        Return sData
    End Function

    ''' <summary>
    ''' Takes the next field from a line whose fields are separated by quote, comma, quote, and
    ''' removes the field plus that three-character separator from log through ByRef. Trace on
    ''' x","","y": the calls return x, an empty field, then y. A missing quote makes Substring throw
    ''' and the catch returns the text found so far. log is left unchanged when the second cut
    ''' fails, so the last field is returned again by any further call.
    ''' </summary>
    Private Function ReadNextAAGLogValue(ByRef log As String) As String
        Dim sData As String = ""
        Try
            If log <> "" Then
                Dim iMark1 As Integer = log.IndexOf("""", 0)
                Dim iMark2 As Integer = log.IndexOf("""", 1)

                ' A quote at index 0 with the next at index 2 means log starts with the separator
                ' of an empty field, so the field is empty and those three characters are dropped.
                If iMark1 = 0 And iMark2 = 2 Then
                    sData = ""
                    log = log.Substring(iMark2 + 1, log.Length - iMark2 - 1)
                Else
                    sData = log.Substring(0, iMark2)
                    log = log.Substring(iMark2 + 3, log.Length - iMark2 - 3)
                End If
            End If
        Catch ex As Exception
        End Try

        Return sData
    End Function

    ''' <summary>
    ''' Pops the text before the first comma from s through ByRef. Example: 12,5,x returns 12 and
    ''' leaves 5,x. When no comma remains, or s starts with one, it returns the whole of s and
    ''' leaves s unchanged, so repeated calls at the end of the data keep returning the same
    ''' remainder.
    ''' </summary>
    Public Function ReadNextCommaValue(ByRef s As String) As String
        Dim sData As String = ""
        Dim pos As Integer = s.IndexOf(",")
        If pos > 0 Then
            sData = s.Substring(0, pos)
            s = s.Substring(pos + 1, Len(s) - pos - 1)
            Return sData
        End If
        Return s
    End Function

    ''' <summary>
    ''' Same contract as ReadNextCommaValue with a semicolon as separator.
    ''' </summary>
    Public Function ReadNextSemiColonValue(ByRef s As String) As String
        Dim sData As String = ""
        Dim pos As Integer = s.IndexOf(";")
        If pos > 0 Then
            sData = s.Substring(0, pos)
            s = s.Substring(pos + 1, Len(s) - pos - 1)
            Return sData
        End If
        Return s
    End Function

    ''' <summary>
    ''' Maps the configured path to the current dated log in the same directory, chosen by the first
    ''' four characters of the file name. One prefix gives prefix_MM_yyyy.txt, one file per month,
    ''' and the other gives prefix_dd_MM_yyyy.txt, one per day. Any other prefix returns the path
    ''' unchanged, while a name shorter than four characters, or any other error, returns no path.
    ''' </summary>
    Private Function Get_EMA_Log_FileName(ByVal FileName As String) As String
        Dim sTMP As String = ""
        Try
            Dim sDirectory As String = My.Computer.FileSystem.GetParentPath(FileName)
            Dim sFileName As String = My.Computer.FileSystem.GetName(FileName)
            Dim sNameSample As String = sFileName.Substring(0, 4)

            Select Case sNameSample
                Case "EMA_"
                    FileName = sDirectory & "\" & "EMA_" & Format(Now.Month, "00") & "_" & Format(Now.Year, "0000") & ".txt"
                Case "5sg_"
                    FileName = sDirectory & "\" & "5sg_" & Format(Now.Day, "00") & "_" & Format(Now.Month, "00") & _
                        "_" & Format(Now.Year, "0000") & ".txt"
            End Select

            sTMP = FileName
        Catch ex As Exception
        End Try
        Return sTMP
    End Function

    ''' <summary>
    ''' Polls the station type named in settings, fills the display strings and numeric fields,
    ''' feeds the rolling wind averages and maps the switch text. It returns 1 after running to the
    ''' end and 0 when re-entered or when no station is configured. On Error Resume Next is set
    ''' after the guard, so a missing file or short record leaves the affected fields at their
    ''' previous values instead of aborting the poll.
    ''' </summary>
    Public Function GetWeatherStationStatus() As Integer
        If s_WeatherStatusReadInProgress Then Exit Function
        s_WeatherStatusReadInProgress = True
        ' The flag must be cleared before this early exit; otherwise every later poll would be
        ' refused by the guard.
        If My.Settings.Def_Weather_StationType = "None" Then
            s_WeatherStatusReadInProgress = False
            Exit Function
        End If

        On Error Resume Next
        GetWeatherStationStatus = 0
        ' Reads an INI-format current-data file key by key; each value is kept twice, once as
        ' display text with a unit appended and once converted to a number for the logic.
        If My.Settings.Def_Weather_StationType = "Heavy Weather" Then
            'enter time
            'Extract status
            Dim file As String = My.Settings.Def_Weather_CurrentData_FileName
            s_WeatherStation_Date = ReadINI("time", "last_actualisation_date_string", file)

            'outdoor_humidity:
            s_OutDorHumidity = ReadINI("outdoor_humidity", "percent", file) & " %"
            'indoor_humidity:
            s_InDorHumidity = ReadINI("indoor_humidity", "percent", file) & " %"
            s_DevPoint = ReadINI("dewpoint", "deg_C", file) & " °C"
            'outdoor_temperature:
            s_OutdorTemperature = ReadINI("outdoor_temperature", "deg_C", file) & " °C"
            'indoor_temperature:
            s_IndorTemperature = ReadINI("indoor_temperature", "deg_C", file) & " °C"
            'wind_speed:
            s_WindSpeed = ReadINI("wind_speed", "kmh", file) & " km/h"
            'wind_direction:
            s_WindDirection = ReadINI("wind_direction", "deg", file) & " °"
            s_PressureAbsolute = ReadINI("pressure_absolute", "hpa", file) & " hpa"
            s_Rain_mm = ReadINI("rain_1h", "mm", file) & " mm"
            s_WindDirection_Value = My_CDbl(ReadINI("wind_direction", "deg", file).Replace(".", ","))
            s_WindSpeed_Value = My_CDbl(ReadINI("wind_speed", "kmh", file))
            s_Rain_mm_Value = My_CDbl(ReadINI("rain_1h", "mm", file))
            s_WeatherStation_Temperature_Out_Value = My_CDbl(ReadINI("outdoor_temperature", "deg_C", file))
            s_WeatherStation_Temperature_In_Value = My_CDbl(ReadINI("indoor_temperature", "deg_C", file))
            ' These calls come in addition to the ones after all branches, so for this type each
            ' poll writes the reading into two of the 20 ring slots.
            Average_WindDirection()
            Average_WindSpeed()
        End If

        If My.Settings.Def_Weather_StationType = "HeavyWeather PRO WS 2800" Then
            Dim file As String = My.Settings.Def_Weather_CurrentData_FileName
            ' The time stamp is the local clock at read time, not a value from the file; hh is the
            ' 12-hour clock and no AM/PM marker is added. Pressure below comes from the relative
            ' key instead of the absolute one.
            s_WeatherStation_Date = Format(Now, "yyyy/MM/dd hh:mm:ss")

            'outdoor_humidity:
            s_OutDorHumidity = ReadINI("outdoor_humidity", "percent", file) & " %"
            'indoor_humidity:
            s_InDorHumidity = ReadINI("indoor_humidity", "percent", file) & " %"
            s_DevPoint = ReadINI("dewpoint", "deg_C", file) & " °C"
            'outdoor_temperature:
            s_OutdorTemperature = ReadINI("outdoor_temperature", "deg_C", file) & " °C"
            'indoor_temperature:
            s_IndorTemperature = ReadINI("indoor_temperature", "deg_C", file) & " °C"
            'wind_speed:
            s_WindSpeed = ReadINI("wind_speed", "kmh", file) & " km/h"
            'wind_direction:
            s_WindDirection = ReadINI("wind_direction", "deg", file) & " °"
            s_PressureAbsolute = ReadINI("pressure_relative", "hpa", file) & " hpa"
            s_Rain_mm = ReadINI("rain_1h", "mm", file) & " mm"

            s_WindDirection_Value = My_CDbl(ReadINI("wind_direction", "deg", file).Replace(".", ","))
            s_WindSpeed_Value = My_CDbl(ReadINI("wind_speed", "kmh", file))
            s_Rain_mm_Value = My_CDbl(ReadINI("rain_1h", "mm", file))
            s_WeatherStation_Temperature_Out_Value = My_CDbl(ReadINI("outdoor_temperature", "deg_C", file))
            s_WeatherStation_Temperature_In_Value = My_CDbl(ReadINI("indoor_temperature", "deg_C", file))
            Average_WindDirection()
            Average_WindSpeed()
        End If

        ' Parses fixed character columns of the record tail returned by GetBoltwoodLogLastLine;
        ' fields are taken only when the five characters at offset 23 equal a fixed marker, so a
        ' tail that is not aligned as expected leaves every field unchanged.
        If My.Settings.Def_Weather_StationType = "Boltwood Cloud Sensor" Then
            Dim s4 As String
            s4 = GetBoltwoodLogLastLine()
            Dim d As String = s4.Substring(23, 5)
            If d = "M  ~D" Then
                s_WeatherStation_Date = Format(Now, "yyyy/MM/dd hh:mm:ss")
                ' Offsets are written as 1-based columns minus one: humidity starts at column 64
                ' and takes 5 characters, while dew point at 68 and temperature at 48 take 6 each.
                s_OutDorHumidity = s4.Substring((64 - 1), 5).Trim & " %"
                s_DevPoint = s4.Substring((68 - 1), 6).Trim & " °C"
                s_OutdorTemperature = s4.Substring((48 - 1), 6).Trim & " °C"
                ' Both temperature values come from the outdoor text here. Dropping the last three
                ' characters removes the space, degree sign and C appended just above, so 12.5 °C
                ' converts from 12.5.
                s_WeatherStation_Temperature_Out_Value = My_CDbl((Me.s_OutdorTemperature).Substring(0, Me.s_OutdorTemperature.Length - 3))
                s_WeatherStation_Temperature_In_Value = My_CDbl((Me.s_OutdorTemperature).Substring(0, Me.s_OutdorTemperature.Length - 3))

                s_WindSpeed = s4.Substring((54 - 1), 6).Trim

                ' The number is taken before the text is replaced, so the negative sensor codes
                ' below still reach the wind average as values from -1 to -6.
                s_WindSpeed_Value = My_CDbl(s_WindSpeed)

                ' The descriptive text chosen here lasts only until the end of the poll, where
                ' s_WindSpeed is rebuilt from the number followed by km/h.
                Select Case s_WindSpeed
                    Case "-1.0"
                        s_WindSpeed = "still heating up"
                    Case "-2.0"
                        s_WindSpeed = "wet sensor"
                    Case "-3.0"
                        s_WindSpeed = "not used value"
                    Case "-4.0"
                        s_WindSpeed = "probe is not heating"
                    Case "-5.0"
                        s_WindSpeed = "A/D from the wind probe is low"
                    Case "-6.0"
                        s_WindSpeed = "A/D from the wind probe is high"
                    Case Else
                        s_WindSpeed = s_WindSpeed & " km/h"
                End Select
                Average_WindSpeed()
                ' Rain state is a single digit at column 36; a digit outside 0 to 3 stays in
                ' s_rain as is, which RainSensorStatus reads as stUnknown.
                s_rain = s4.Substring((36 - 1), 1)
                Select Case s_rain
                    Case "0"
                        s_rain = "Unknown"
                    Case "1"
                        s_rain = "No Rain"
                    Case "2"
                        s_rain = "Wet"
                    Case "3"
                        s_rain = "Raining"
                End Select
            End If
        End If

        ' Reads the quoted-field log tail one field per ReadNextAAGLogValue call, so the calls
        ' must stay in file order even for discarded columns. Field 3 is the sky text, 4 rain, 5
        ' light level, 7 temperature, 18 wind status and 19 wind speed.
        If My.Settings.Def_Weather_StationType = "AAG CloudWatcher" Then
            Dim sLastLogLine As String = GetAAGCloudSensorLogLastLine()
            Dim sTemp As String = sLastLogLine

            Dim sDate As String = ReadNextAAGLogValue(sLastLogLine)
            Dim sTime As String = ReadNextAAGLogValue(sLastLogLine)
            s_WeatherStation_Date = sDate & " " & sTime
            ' s_ClearCloudy and s_rain are shared with GetCloudSensorStatus, so whichever reader
            ' ran last decides the sky and rain state.
            s_ClearCloudy = ReadNextAAGLogValue(sLastLogLine)
            s_rain = ReadNextAAGLogValue(sLastLogLine)
            Dim sDayNight As String = ReadNextAAGLogValue(sLastLogLine)
            Dim dColumn6 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dTemperature As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dRainValue As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dColumn9 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dColumn10 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim sColumn11 As String = ReadNextAAGLogValue(sLastLogLine)
            Dim dColumn12 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim sColumn13 As String = ReadNextAAGLogValue(sLastLogLine)
            Dim sColumn14 As String = ReadNextAAGLogValue(sLastLogLine)
            Dim dColumn15 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dColumn16 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim sColumn17 As String = ReadNextAAGLogValue(sLastLogLine)
            s_WindSensorStatus = ReadNextAAGLogValue(sLastLogLine)
            Dim dWindSpeed As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))

            s_WeatherStation_Temperature_Out_Value = My_CDbl(dTemperature)
            s_WeatherStation_Temperature_In_Value = My_CDbl(dTemperature)

            Select Case sDayNight
                Case "Dark"
                    s_DayNight = "Night"
                Case "Light"
                    s_DayNight = "Day"
                Case "Very Light"
                    s_DayNight = "Day"
                Case Else
                    s_DayNight = "Unknown"
            End Select

            ' The rain text decides the stored rain value: 1 for raining, 0 for every other case,
            ' replacing the number read from field 8.
            Select Case s_rain
                Case "Dry"
                    s_rain = "No Rain"
                    dRainValue = 0
                Case "Wet"
                    s_rain = "Wet"
                    dRainValue = 0
                Case "Raining"
                    s_rain = "Raining"
                    dRainValue = 1
                Case "Rain"
                    s_rain = "Raining"
                    dRainValue = 1
                Case Else
                    s_rain = "Unknown"
                    dRainValue = 0
            End Select

            s_OutdorTemperature = dTemperature & " °C"
            s_Rain_mm_Value = My_CDbl(dRainValue)
            s_Rain_mm = dRainValue & " mm/h"
            s_WindSpeed_Value = dWindSpeed
            s_WindSpeed = s_WindSpeed_Value & " km/h"
        End If

        ' Reads the whole current-data file, skips its first 198 characters, then takes
        ' comma-separated fields in a fixed order. The order is six date and time parts, wind
        ' speed, gust and direction, indoor and outdoor humidity, indoor and outdoor temperature,
        ' and dew point. Two further temperatures, pressure, five rain figures and two more values
        ' follow.
        If My.Settings.Def_Weather_StationType = "Davis Vantage Pro" Then
            Dim file As String = My.Settings.Def_Weather_CurrentData_FileName
            Dim lLen As Long = My.Computer.FileSystem.GetFileInfo(file).Length

            Dim tmpF As New System.IO.FileStream(file,
                    System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)

            ' The array gets lLen + 1 elements because VB takes an upper bound; Read fills what
            ' the file holds and the extra element stays zero.
            Dim bytData(CInt(lLen)) As Byte

            tmpF.Read(bytData, 0, CInt(lLen + 1))
            tmpF.Dispose()
            Dim s4 As String = System.Text.Encoding.ASCII.GetString(bytData) & " "
            ' Substring(198) keeps everything from the 199th character on; if the text is not that
            ' long it throws, the error is skipped, and s4 keeps the full text.
            s4 = s4.Substring(199 - 1)

            ' VB evaluates the operands of & from left to right, so the six ReadNextCommaValue
            ' calls consume the date and time fields in file order.
            s_WeatherStation_Date = ReadNextCommaValue(s4) & "/" & ReadNextCommaValue(s4) & "/" & ReadNextCommaValue(s4) & " " & _
                ReadNextCommaValue(s4) & ":" & ReadNextCommaValue(s4) & ":" & ReadNextCommaValue(s4)

            'wind speed, gust and direction:
            s_WindSpeed_Value = My_CDbl(ReadNextCommaValue(s4))
            Dim s_WindGustSpeed_Value As Double = My_CDbl(ReadNextCommaValue(s4))
            s_WindDirection_Value = My_CDbl(ReadNextCommaValue(s4))

            'humidity:
            s_InDorHumidity = ReadNextCommaValue(s4) & " %"
            s_OutDorHumidity = ReadNextCommaValue(s4) & " %"

            'temperature:
            s_IndorTemperature = ReadNextCommaValue(s4) & " °C"
            s_OutdorTemperature = ReadNextCommaValue(s4) & " °C"

            s_DevPoint = ReadNextCommaValue(s4) & " °C"
            Dim sTemp11 As String = ReadNextCommaValue(s4) & " °C"
            Dim sTemp3 As String = ReadNextCommaValue(s4) & " °C"

            'pressure:
            s_PressureAbsolute = ReadNextCommaValue(s4) & " hpa"

            Dim sTemp15 As String = ReadNextCommaValue(s4) & " mm"
            Dim sTemp14 As String = ReadNextCommaValue(s4) & " mm"
            Dim sTemp10 As String = ReadNextCommaValue(s4) & " mm"
            Dim sTemp13 As String = ReadNextCommaValue(s4) & " mm"
            Dim sTemp9 As String = ReadNextCommaValue(s4) & " mm"
            Dim sTemp12 As String = ReadNextCommaValue(s4)
            Dim sTemp16 As String = ReadNextCommaValue(s4)

            s_WeatherStation_Temperature_Out_Value = My_CDbl((Me.s_OutdorTemperature).Substring(0, Me.s_OutdorTemperature.Length - 3))
            s_WeatherStation_Temperature_In_Value = My_CDbl((Me.s_IndorTemperature).Substring(0, Me.s_IndorTemperature.Length - 3))
        End If

        ' Downloads the data file from the URL held in the current-data setting to
        ' weather_data.dat in the application folder, then reads that copy to its last line.
        ' DownloadFile is synchronous, so the poll waits for the transfer to end.
        If My.Settings.Def_Weather_StationType = "Sirene" Then
            On Error Resume Next
            Dim sWeatherFileStatusURL As String = My.Settings.Def_Weather_CurrentData_FileName
            Dim localFile As String = My.Application.Info.DirectoryPath & "\weather_data.dat"

            Dim wc As New System.Net.WebClient()
            wc.DownloadFile(sWeatherFileStatusURL, localFile)

            Dim lLen As Long = My.Computer.FileSystem.GetFileInfo(localFile).Length
            Dim objReader As New System.IO.StreamReader(localFile)
            Dim sTemp As String = ""
            ' Peek returns -1 at end of stream, so sTemp ends up holding the file's last line.
            Do While objReader.Peek() <> -1
                sTemp = objReader.ReadLine()
            Loop
            objReader.Close()

            Dim delimiters As Char() = {" "c, ";"c, ControlChars.Tab}
            Dim values As String() = sTemp.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)
            'values(0) = Date
            'values(1) = time
            'values(2) = temp
            s_WeatherStation_Date = values(0) & " " & values(1)

            ' The file carries one temperature and one humidity, so the indoor values copy the
            ' outdoor ones.
            s_IndorTemperature = values(2) & " °C"
            s_OutdorTemperature = values(2) & " °C"
            s_OutDorHumidity = values(3) & " %"
            s_PressureAbsolute = values(4) & " hpa"
            s_WindSpeed_Value = My_CDbl(values(5))
            s_WindSpeed = values(5) & " km/h"
            s_WindDirection_Value = My_CDbl(values(6))
            s_Rain_mm = values(7) & " mm"
            s_InDorHumidity = s_OutDorHumidity
            ' Dew_Point also stores its own rounded text in s_DevPoint, so the dew point shown for
            ' this type is computed from temperature and humidity, not read from the file.
            s_DevPoint = CStr(Dew_Point(My_CDbl(values(2)), My_CDbl(values(3))) + " °C")

            s_WeatherStation_Temperature_Out_Value = My_CDbl((Me.s_OutdorTemperature).Substring(0, Me.s_OutdorTemperature.Length - 3))
            s_WeatherStation_Temperature_In_Value = My_CDbl((Me.s_IndorTemperature).Substring(0, Me.s_IndorTemperature.Length - 3))
        End If

        ' Splits the whole file on space, semicolon, tab and comma and reads fields by index as
        ' marked in the comments. Index 18 is the raw switch state, which the mapping after all
        ' branches turns into Opened for 0 and Closed otherwise.
        If My.Settings.Def_Weather_StationType = "Virtual Weather Station" Then

            Dim sFileName As String = My.Settings.Def_Weather_CurrentData_FileName
            Dim lLen As Long = My.Computer.FileSystem.GetFileInfo(sFileName).Length
            Dim tmpF As New System.IO.FileStream(sFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)

            Dim bytData(CInt(lLen)) As Byte
            tmpF.Read(bytData, 0, CInt(lLen + 1))
            tmpF.Dispose()
            Dim sAllDate As String = System.Text.Encoding.ASCII.GetString(bytData)

            Dim delimiters As Char() = {" "c, ";"c, ControlChars.Tab, ","c}
            Dim values As String() = sAllDate.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)
            'values(0) = name of the station
            s_WeatherStation_Date = values(1) & "/" & values(2) & "/" & values(3) & " " & values(4) & ":" & values(5) & _
                    ":" & values(6)
            s_WindSpeed_Value = My_CDbl(values(7))

            s_WindDirection_Value = My_CDbl(values(9))
            s_WindSpeed = (s_WindSpeed_Value) + " km/h"
            s_InDorHumidity = values(10) & " %"
            s_OutDorHumidity = values(11) & " %"
            s_IndorTemperature = values(12) & " °C"
            s_OutdorTemperature = values(13) & " °C"

            'index 14 = Absolute pressure (North America)
            'index 15 = Relative pressure (Europe)
            s_PressureAbsolute = values(14) & " hpa"

            'index 17 = Probable rain rate
            'index 19 = gust
            'index 20 = 10 minutes wind average
            'index 21 = day rain

            s_DevPoint = values(31) & " °C"
            s_Rain_mm = values(17) & " mm/h"

            s_WeatherStation_Temperature_Out_Value = My_CDbl((Me.s_OutdorTemperature).Substring(0, Me.s_OutdorTemperature.Length - 3))
            s_WeatherStation_Temperature_In_Value = My_CDbl((Me.s_IndorTemperature).Substring(0, Me.s_IndorTemperature.Length - 3))
            s_Switch_Status = values(18)

            'assign this weather sensor to the rain sensor field
            'if the device connected to the computer have its own sensor then don't use this one
            Dim T2 As Integer = CInt(My_CDbl(values(17)))
            ' CInt rounds half to even, so a rain rate of 0.4 or 0.5 gives No Rain and 0.6 gives
            ' Raining.
            Select Case T2
                Case 0
                    s_rain = ("No Rain")
                Case Else
                    s_rain = ("Raining")
            End Select

        End If

        ' Reads a key=value text file through ReadKeyValue, one lookup per key. Temperature and
        ' humidity have one reading each, copied to both indoor and outdoor, and wind speed takes
        ' the gust key. Pressure and rain amount are not read, so their texts say Unknown.
        If My.Settings.Def_Weather_StationType = "Sentinel Weather Station" Then
            On Error Resume Next
            Dim sFileName As String = My.Settings.Def_Weather_CurrentData_FileName
            Dim lLen As Long = My.Computer.FileSystem.GetFileInfo(sFileName).Length
            Dim tmpF As New System.IO.FileStream(sFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)

            Dim bytData(CInt(lLen)) As Byte
            tmpF.Read(bytData, 0, CInt(lLen + 1))
            tmpF.Dispose()
            Dim sAllDate As String = System.Text.Encoding.ASCII.GetString(bytData)

            s_WeatherStation_Date = ReadKeyValue(sAllDate, "DateYear") + "/" + ReadKeyValue(sAllDate, "DateMonth") + _
            "/" + ReadKeyValue(sAllDate, "DateDay") + " " + ReadKeyValue(sAllDate, "DateHour") + ":" + _
            ReadKeyValue(sAllDate, "DateMin") + ":" + ReadKeyValue(sAllDate, "DateSec")

            s_WindDirection_Value = My_CDbl(ReadKeyValue(sAllDate, "WinDirection"))
            s_WindSpeed_Value = My_CDbl(ReadKeyValue(sAllDate, "WindSpeedGust"))
            s_WindSpeed = Me.s_WindSpeed_Value + " km/h"
            s_InDorHumidity = ReadKeyValue(sAllDate, "Humidity") + " %"
            s_OutDorHumidity = s_InDorHumidity
            s_IndorTemperature = ReadKeyValue(sAllDate, "TempExt") + " °C"
            s_OutdorTemperature = s_IndorTemperature
            s_PressureAbsolute = "Unknown hpa"
            s_DevPoint = ReadKeyValue(sAllDate, "DewPoint") + " °C"
            s_Rain_mm = "Unknown mm/h"

            'Rain status
            s_rain = ReadKeyValue(sAllDate, "RainFall")
            Me.s_WeatherStation_Temperature_Out_Value = My_CDbl(Me.s_OutdorTemperature.Substring(0, Me.s_OutdorTemperature.Length - 3))
            Me.s_WeatherStation_Temperature_In_Value = My_CDbl(Me.s_IndorTemperature.Substring(0, Me.s_IndorTemperature.Length - 3))

            Select Case s_rain
                Case "No"
                    s_rain = "No Rain"
                Case "Yes"
                    s_rain = "Raining"
                Case Else
                    s_rain = "Unknown"
            End Select
        End If


        ' Splits the whole file into fields and reads them by index. 0 and 1 are date and time, 2
        ' outdoor temperature, 3 outdoor humidity, 4 dew point, 5 wind speed, 7 direction and 8
        ' rain rate. 10 is pressure, 17 the rain indicator, and 22 and 23 indoor temperature and
        ' humidity.
        If My.Settings.Def_Weather_StationType = "Cumulus" Then
            Dim sFileName As String = My.Settings.Def_Weather_CurrentData_FileName
            Dim lLen As Long = My.Computer.FileSystem.GetFileInfo(sFileName).Length

            Dim tmpF As New System.IO.FileStream(sFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
            Dim bytData(CInt(lLen)) As Byte

            tmpF.Read(bytData, 0, CInt(lLen + 1))
            tmpF.Dispose()
            Dim sAllDate As String = System.Text.Encoding.ASCII.GetString(bytData)
            Dim delimiters As Char() = {" "c, ";"c, ControlChars.Tab, ","c}
            Dim values As String() = sAllDate.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)
            s_WeatherStation_Date = values(0) & " " & values(1)
            s_WindSpeed_Value = My_CDbl(values(5))
            s_WindDirection_Value = My_CDbl(values(7))

            s_WindSpeed = (s_WindSpeed_Value) + " km/h"

            s_InDorHumidity = values(23) & " %"
            s_OutDorHumidity = values(3) & " %"
            s_IndorTemperature = values(22) & " °C"
            s_OutdorTemperature = values(2) & " °C"
            s_PressureAbsolute = values(10) & " hpa"
            s_DevPoint = values(4) & " °C"
            s_Rain_mm = values(8) & " mm/h"
            s_WeatherStation_Temperature_Out_Value = My_CDbl((Me.s_OutdorTemperature).Substring(0, Me.s_OutdorTemperature.Length - 3))
            s_WeatherStation_Temperature_In_Value = My_CDbl((Me.s_IndorTemperature).Substring(0, Me.s_IndorTemperature.Length - 3))

            'rain status
            Dim T As Integer = CInt(My_CDbl(values(17)))
            ' Same half-to-even rounding as above: field 17 rounding to 0 means No Rain, anything
            ' else Raining.
            Select Case T
                Case 0
                    s_rain = "No Rain"
                Case Else
                    s_rain = "Raining"
            End Select
        End If

        ' Takes the last line of the outdoor log, then the last line of indoorlogcsv.csv in the
        ' same folder for the indoor values.
        If My.Settings.Def_Weather_StationType = "Weather Display" Then
            Dim sFileName As String = My.Settings.Def_Weather_CurrentData_FileName
            Dim s As String = ""
            Dim lines As String() = System.IO.File.ReadAllLines(sFileName)
            Dim b As Integer = lines.Length - 1
            s = lines(b)
            Dim delimiters As Char() = {" "c, ";"c, ControlChars.Tab, ","c}
            Dim values As String() = s.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)

            ' The date is built from fields 2, 1 and 0 in that order, followed by hour and minute
            ' from fields 3 and 4; seconds are not included.
            s_WeatherStation_Date = values(2) & "/" & values(1) & "/" & values(0) & " " & values(3) & ":" & values(4)

            'values(9) is wind speed in mph
            'multiply by 1.609344 to get kph
            s_WindSpeed_Value = System.Math.Round(My_CDbl(values(9)) * 1.609344, 2)
            s_WindDirection_Value = My_CDbl(values(11))
            ' Example of the conversion above: 10 mph × 1.609344, rounded to two decimals, gives
            ' 16.09 km/h.
            s_WindSpeed = (s_WindSpeed_Value) + " km/h"

            s_OutDorHumidity = values(6) & " %"
            s_OutdorTemperature = values(5) & " °C"
            s_PressureAbsolute = values(8) & " hpa"
            s_DevPoint = values(7) & " °C"
            s_Rain_mm = values(12) & " mm/h"

            'get the indoor file instead
            'board humidity and temp from indoorlogcsv.csv
            Dim pos As String = My.Computer.FileSystem.GetParentPath(sFileName)
            sFileName = pos + "\" + "indoorlogcsv.csv"

            ' values is reused, so from here on each index refers to the indoor line, including
            ' field 17 in the rain check below.
            lines = System.IO.File.ReadAllLines(sFileName)
            b = lines.Length - 1
            s = lines(b)
            values = s.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)
            s_InDorHumidity = values(6) & " %"
            s_IndorTemperature = values(5) & " °C"

            s_WeatherStation_Temperature_Out_Value = My_CDbl((Me.s_OutdorTemperature).Substring(0, Me.s_OutdorTemperature.Length - 3))
            s_WeatherStation_Temperature_In_Value = My_CDbl((Me.s_IndorTemperature).Substring(0, Me.s_IndorTemperature.Length - 3))

            Select Case CInt(My_CDbl(values(17)))
                Case 0
                    s_rain = "No Rain"
                Case Else
                    s_rain = "Raining"
            End Select
        End If

        ' Uses the dated file from Get_EMA_Log_FileName and splits its last line on space,
        ' semicolon and tab. 0 and 1 are date and time, 2 rain in drops, 4 pressure, 10
        ' temperature, 11 humidity, 12 dew point, 14 wind speed and 16 direction. This branch does
        ' not set the indoor temperature value, so it keeps its last value.
        If My.Settings.Def_Weather_StationType = "EMA" Then
            Dim Log_FileName As String = Get_EMA_Log_FileName(My.Settings.Def_Weather_CurrentData_FileName)
            Dim sLast_Line As String = ""
            Dim lines As String() = System.IO.File.ReadAllLines(Log_FileName)
            Dim b As Integer = lines.Length - 1
            sLast_Line = lines(b)
            Dim delimiters As Char() = {" "c, ";"c, ControlChars.Tab}
            Dim values As String() = sLast_Line.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)

            s_WeatherStation_Date = values(0) & " " & values(1)
            ' Math.Round with one argument rounds to a whole number with halves to even: 2.5 gives
            ' 2 and 3.5 gives 4.
            s_WindSpeed_Value = System.Math.Round(My_CDbl(values(14)))
            s_WindDirection_Value = My_CDbl(values(16))
            s_WindSpeed = (s_WindSpeed_Value) + " km/h"

            s_OutDorHumidity = values(11) & " %"
            s_OutdorTemperature = values(10) & " °C"
            s_PressureAbsolute = values(4) & " hpa"
            s_DevPoint = values(12) & " °C"
            s_Rain_mm = values(2) & " drops"
            s_WeatherStation_Temperature_Out_Value = My_CDbl((Me.s_OutdorTemperature).Substring(0, Me.s_OutdorTemperature.Length - 3))
        End If


        ' Rebuilt from the numbers for every station type, so any wind text a branch produced,
        ' such as the sensor code descriptions, is replaced here; for a type no branch matched,
        ' the previous numbers are reused.
        s_WindSpeed = (s_WindSpeed_Value) & " km/h"
        s_WindDirection = (s_WindDirection_Value) & " °"

        ' Runs once per poll for every type, pushing the current numbers into the rings even when
        ' a branch failed and left the old values.
        Average_WindDirection()
        Average_WindSpeed()

        ' The station's raw value is mapped: "0" becomes "Opened" and any other value "Closed".
        ' The "Opened", "Unknown" or "Not Set" left by GetCloudSensorStatus or the start is kept.
        Select Case s_Switch_Status
            Case "0"
                s_Switch_Status = "Opened"
            Case "Opened", "Unknown", "Not Set"
            Case Else
                s_Switch_Status = "Closed"
        End Select

        ' With On Error Resume Next in force, execution reaches this point on every call that
        ' passed the None check, so the flag is always cleared.
        s_WeatherStatusReadInProgress = False
        GetWeatherStationStatus = 1
    End Function

    ''' <summary>
    ''' Finds the first occurrence of Key anywhere in s, then the first = after it, skips that and
    ''' one more character, and returns the text up to the next carriage return. Example: Humidity=
    ''' 55 followed by CR returns 55. The search is a plain substring match, so a key that also
    ''' appears inside an earlier key name is found there first. A missing key gives -1, IndexOf
    ''' then throws, and the caller's On Error Resume Next skips the assignment.
    ''' </summary>
    Private Function ReadKeyValue(ByVal s As String, ByVal Key As String) As Object
        Dim pos1 As Integer = s.IndexOf(Key)
        Dim pos2 As Integer = s.IndexOf("=", pos1) + 2
        Dim pos3 As Integer = s.IndexOf(ControlChars.Cr, pos2)
        Dim sTemp As String = s.Substring(pos2, (pos3 - pos2))
        Return sTemp
    End Function

    ''' <summary>
    ''' Computes the dew point in °C from temperature in °C and relative humidity in percent through
    ''' v = A·exp(B·T/(T+C))·H, giving (C·ln v − D)/(E − ln v). Worked example: T = 20 and H = 50
    ''' give v ≈ 11.69, ln v ≈ 2.458 and a dew point of about 9.27, stored as 9.27 °C. Humidity 0
    ''' makes ln v negative infinity and the result NaN. It also writes s_DevPoint as a side effect.
    ''' </summary>
    Function Dew_Point(ByVal Temperature As Object, ByVal Humidity As Object) As Double
        Dim T As Double = CDbl(Temperature) 'Temperature in Celsius
        Dim H As Double = CDbl(Humidity) 'Relative humidity (values 0-100)
        Dim A As Double = 0.061121
        Dim B As Double = 17.67
        Dim C As Double = 243.5
        Dim D As Double = 440.8
        Dim E As Double = 19.48
        Dew_Point = (C * Math.Log(A * Math.Exp(B * T / (T + C)) * H) - D) / (E - Math.Log(A * Math.Exp(B * T / (T + C)) * H))
        s_DevPoint = ((Math.Round(Dew_Point * 100) / 100).ToString) & " °C"
        Return Dew_Point
    End Function

    ''' <summary>
    ''' Polls the cloud sensor type named in settings, resets and then refills the sky, rain,
    ''' day/night, switch and date texts, and applies the optional card input. It then converts the
    ''' sky text to TCloudSensorStatus, which it caches and returns. On re-entry, or when the type
    ''' is None, it returns stUnknown without changing any field.
    ''' </summary>
    Public Function GetCloudSensorStatus() As TCloudSensorStatus
        If s_CloudSensorStatusReadingInProgress = True Then Exit Function
        s_CloudSensorStatusReadingInProgress = True
        If My.Settings.Def_Weather_CloudSensor_Type = "None" Then
            s_CloudSensorStatusReadingInProgress = False
            Exit Function
        End If

        On Error Resume Next
        GetCloudSensorStatus = TCloudSensorStatus.stUnknown
        ' Resetting these shared fields means a cloud poll after a station poll discards the
        ' station's rain and switch text; the switch mapping at the end of GetWeatherStationStatus
        ' keeps the Unknown or Opened set here.
        s_CloudSensor_Date = "Unknown"
        s_ClearCloudy = "Unknown"
        s_rain = "Unknown"
        s_DayNight = "Unknown"
        s_Switch_Status = "Unknown"
        ' The sky line is stored as written, so it changes the status only when it matches one of
        ' the texts mapped at the end of this function.
        If My.Settings.Def_Weather_CloudSensor_Type = "MiveVia Cloud Sensor" Then
            Dim sFile As String = My.Settings.Def_Weather_Current_Sky_Condition_Log_Filename
            Dim F As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(sFile)

            ' The MiveVia file holds three lines in this order: date, sky state and day/night.
            s_CloudSensor_Date = F.ReadLine
            s_ClearCloudy = F.ReadLine
            s_DayNight = F.ReadLine
            F.Close()
            F.Dispose()
            s_CloudSensor_Tempereture_Value = 0
        End If

        ' Same log tail and marker check as the station-side branch. The date is in the first 19
        ' characters, the sky digit at index 31, wind at 33, rain at 35, temperature at 47 and
        ' day/night at 175; day/night digits 2 and 3 both mean Day.
        If My.Settings.Def_Weather_CloudSensor_Type = "Boltwood Cloud Sensor" Then
            Dim s4 As String
            s4 = GetBoltwoodLogLastLine()
            Dim d As String = s4.Substring(23, 5)
            If d = "M  ~D" Then
                s_CloudSensor_Date = s4.Substring(0, 19)
                s_ClearCloudy = s4.Substring(31, 1)
                Select Case s_ClearCloudy
                    Case "0"
                        s_ClearCloudy = "Unknown"
                    Case "1"
                        s_ClearCloudy = "Clear"
                    Case "2"
                        s_ClearCloudy = "Partial Cloudy"
                    Case "3"
                        s_ClearCloudy = "Cloudy"
                End Select

                s_DayNight = s4.Substring(175, 1)
                Select Case s_DayNight
                    Case "0"
                        s_DayNight = "Unknown"
                    Case "1"
                        s_DayNight = "Night"
                    Case "2"
                        s_DayNight = "Day"
                    Case "3"
                        s_DayNight = "Day"
                End Select

                s_rain = s4.Substring((36 - 1), 1)
                Select Case s_rain
                    Case "1"
                        s_rain = "No Rain"
                    Case "2"
                        s_rain = "Wet"
                    Case "3"
                        s_rain = "Raining"
                    Case Else
                        s_rain = "Unknown"
                End Select

                s_WindSensorStatus = s4.Substring((34 - 1), 1)
                Select Case s_WindSensorStatus
                    Case "1"
                        s_WindSensorStatus = "Calm"
                    Case "2"
                        s_WindSensorStatus = "Windy"
                    Case "3"
                        s_WindSensorStatus = "Very Windy"
                    Case Else
                        s_WindSensorStatus = "Unknown"
                End Select

                ' Stored raw, without trimming or a unit; the next GetWeatherStationStatus
                ' rebuilds this text.
                s_WindSpeed = s4.Substring((54 - 1), 6)
                s_CloudSensor_Tempereture_Value = My_CDbl(s4.Substring((48 - 1), 6).Trim)
                ' Digits other than 0, 1 and 3 stay as raw text; when a station poll later reaches
                ' its end, that raw text becomes Closed, which GetWeatherCondition treats as
                ' unsafe.
                s_Switch_Status = s4.Substring((32 - 1), 1)
                Select Case s_Switch_Status
                    Case "3"
                        s_Switch_Status = "Unknown"
                    Case "0"
                        s_Switch_Status = "Opened"
                    Case "1"
                        s_Switch_Status = "Closed"
                End Select
            End If
        End If

        ' Same field order as the station-side reading of this log, except that field 14 goes into
        ' the switch text as read. The mapping at the end of GetWeatherStationStatus turns 0 into
        ' Opened and other text, apart from Opened, Unknown and Not Set, into Closed.
        If My.Settings.Def_Weather_CloudSensor_Type = "AAG CloudWatcher" Then
            Dim sLastLogLine As String = GetAAGCloudSensorLogLastLine()
            Dim sTemp As String = sLastLogLine

            Dim sDate As String = ReadNextAAGLogValue(sLastLogLine)
            Dim sTime As String = ReadNextAAGLogValue(sLastLogLine)
            s_CloudSensor_Date = sDate & " " & sTime
            s_ClearCloudy = ReadNextAAGLogValue(sLastLogLine)
            s_rain = ReadNextAAGLogValue(sLastLogLine)
            Dim sDayNight As String = ReadNextAAGLogValue(sLastLogLine)
            Dim dColumn6 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dTemperature As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dRainValue As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dColumn9 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dColumn10 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim sColumn11 As String = ReadNextAAGLogValue(sLastLogLine)
            Dim dColumn12 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim sColumn13 As String = ReadNextAAGLogValue(sLastLogLine)
            s_Switch_Status = ReadNextAAGLogValue(sLastLogLine)
            Dim dColumn15 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim dColumn16 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))
            Dim sColumn17 As String = ReadNextAAGLogValue(sLastLogLine)
            s_WindSensorStatus = ReadNextAAGLogValue(sLastLogLine)
            Dim dColumn19 As Double = My_CDbl(ReadNextAAGLogValue(sLastLogLine))

            Select Case sDayNight
                Case "Dark"
                    s_DayNight = "Night"
                Case "Light"
                    s_DayNight = "Day"
                Case "Very Light"
                    s_DayNight = "Day"
                Case Else
                    s_DayNight = "Unknown"
            End Select

            Select Case s_rain
                Case "Dry"
                    s_rain = "No Rain"
                    dRainValue = 0
                Case "Wet"
                    s_rain = "Wet"
                    dRainValue = 0
                Case "Raining"
                    s_rain = "Raining"
                    dRainValue = 1
                Case "Rain"
                    s_rain = "Raining"
                    dRainValue = 1
                Case Else
                    s_rain = "Unknown"
                    dRainValue = 0
            End Select
            s_CloudSensor_Tempereture_Value = dTemperature
        End If

        ' Reads the same last-line layout as the station-side branch of this type: 2 is the rain
        ' level, 3 the cloud level, 8 light, 10 sky temperature, 14 wind and 18 the switch.
        ' s_ClearCloudy and s_rain briefly hold these numbers so the numeric Select Case ranges
        ' below can test them.
        If My.Settings.Def_Weather_CloudSensor_Type = "EMA" Then
            Dim Log_FileName As String = Get_EMA_Log_FileName(My.Settings.Def_Weather_Current_Sky_Condition_Log_Filename)
            Dim sLast_Line As String = ""
            Dim lines As String() = System.IO.File.ReadAllLines(Log_FileName)
            Dim b As Integer = lines.Length - 1
            sLast_Line = lines(b)
            Dim delimiters As Char() = {" "c, ";"c, ControlChars.Tab}
            Dim values As String() = sLast_Line.Split(delimiters, System.StringSplitOptions.RemoveEmptyEntries)

            s_CloudSensor_Date = values(0) & " " & values(1)
            s_ClearCloudy = My_CDbl(values(3))
            s_rain = My_CDbl(values(2))

            Dim T3 As Double = My_CDbl(values(3))
            Dim dCloudTemperature As Double = My_CDbl(values(10))
            Dim s_rain_Value As Double = My_CDbl(values(2))
            Dim s_DayNightValue As Double = My_CDbl(values(8))
            s_Switch_Status = My_CDbl(values(18))
            Dim s_WindSensorStatus_Value As Double = My_CDbl(values(14))

            ' A light value of 0 means night, any positive value means day, and a negative value
            ' means unknown.
            Select Case s_DayNightValue
                Case 0 'Is night
                    s_DayNight = "Night"
                Case Is > 0 'Is day
                    s_DayNight = "Day"
                Case Else
                    s_DayNight = "Unknown"
            End Select

            ' Example: a level of 25 falls in the 20 to 99 range and maps to Raining with a rain
            ' value of 1.
            Select Case s_rain
                Case 0 'No rain
                    s_rain = "No Rain"
                    s_rain_Value = 0
                Case 1 To 19 'Is wet
                    s_rain = "Wet"
                    s_rain_Value = 0
                Case 20 To 99 'Is raining
                    s_rain = "Raining"
                    s_rain_Value = 1
                Case Else
                    s_rain = "Unknown"
                    s_rain_Value = 0
            End Select

            ' Cloud level 0 to 29 is Clear and 30 to 99 Cloudy; for example 35 gives Cloudy and
            ' 120 Unknown.
            Select Case s_ClearCloudy
                Case 0 To 29
                    s_ClearCloudy = "Clear"
                Case 30 To 99
                    s_ClearCloudy = "Cloudy"
                Case Else
                    s_ClearCloudy = "Unknown"
            End Select

            ' Cases are tried in order, so a speed equal to the mid threshold counts as Calm. With
            ' mid 20 and high 40: 20 gives Calm, 30 and 40 Windy, 41 Very Windy, and a negative
            ' value Unknown.
            Select Case s_WindSensorStatus_Value
                Case 0 To My.Settings.Def_WeatherMidWindSpeed
                    s_WindSensorStatus = "Calm"
                Case My.Settings.Def_WeatherMidWindSpeed To My.Settings.Def_WeatherHiWindSpeed
                    s_WindSensorStatus = "Windy"
                Case Is > My.Settings.Def_WeatherHiWindSpeed
                    s_WindSensorStatus = "Very Windy"
                Case Else
                    s_WindSensorStatus = "Unknown"
            End Select

            ' This replaces the number stored in s_Switch_Status a few statements earlier: 0
            ' becomes Opened, 1 Closed and any other value Unknown.
            Dim T4 As Double = My_CDbl(values(18))

            Select Case T4
                Case 0
                    s_Switch_Status = "Opened"
                Case 1
                    s_Switch_Status = "Closed"
                Case Else
                    s_Switch_Status = "Unknown"
            End Select

            s_CloudSensor_Tempereture_Value = dCloudTemperature
        End If

        ' When enabled and the card is one of the three listed types, a checked cloud input forces
        ' Cloudy over whatever the sensor reported; an unchecked input leaves the sensor's text
        ' alone.
        If My.Settings.Def_Use_Card_Cloud_Sensor Then
            If myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v20 Or myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v201 Or myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v21 Then
                If myDome.card.Input_CloudSensor_Get = CheckState.Checked Then
                    s_ClearCloudy = "Cloudy"
                End If
            End If
        End If

        ' Text matching none of these cases, such as a raw digit or an unexpected sky word, leaves
        ' s_CloudSensorStatus at its value from the previous poll.
        Select Case s_ClearCloudy
            Case "Unknown"
                Me.s_CloudSensorStatus = TCloudSensorStatus.stUnknown
            Case "Clear"
                Me.s_CloudSensorStatus = TCloudSensorStatus.stClear
            Case "Cloudy"
                Me.s_CloudSensorStatus = TCloudSensorStatus.stCloudy
            Case "Overcast"
                Me.s_CloudSensorStatus = TCloudSensorStatus.stCloudy
            Case "Partial Cloudy"
                Me.s_CloudSensorStatus = TCloudSensorStatus.stPartialCloudy
        End Select

        GetCloudSensorStatus = s_CloudSensorStatus
        s_CloudSensorStatusReadingInProgress = False
    End Function
#Region "Properties"
    ''' <summary>
    ''' Returns the status cached by the last GetCloudSensorStatus; reading it does not poll the
    ''' sensor.
    ''' </summary>
    ReadOnly Property CloudSensorStatus
        Get
            CloudSensorStatus = Me.s_CloudSensorStatus
        End Get
    End Property

    ''' <summary>
    ''' Stored and returned only; nothing in this class reads it besides this property.
    ''' </summary>
    Property RefreshInterval() As Integer
        Get
            RefreshInterval = Me.s_refreshInterval
        End Get
        Set(ByVal value As Integer)
            Me.s_refreshInterval = value
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned only, starting at construction time; nothing in this class reads it
    ''' besides this property.
    ''' </summary>
    Property TimeCounter() As Date
        Get
            TimeCounter = Me.s_timer
        End Get
        Set(ByVal value As Date)
            Me.s_timer = value
        End Set
    End Property

    ''' <summary>
    ''' The next GetCloudSensorStatus poll overwrites any value set here.
    ''' </summary>
    Property CloudSensorData_Txt() As String
        Get
            CloudSensorData_Txt = Me.s_CloudSensor_Date
        End Get
        Set(ByVal value As String)
            Me.s_CloudSensor_Date = value
        End Set
    End Property


    Property WeatherStationData_Txt() As String
        Get
            WeatherStationData_Txt = Me.s_WeatherStation_Date
        End Get
        Set(ByVal value As String)
            Me.s_WeatherStation_Date = value
        End Set
    End Property


    ''' <summary>
    ''' Typed Object because the numeric cloud-level branch briefly stores a number in this field
    ''' before mapping it to text.
    ''' </summary>
    Property CloudSensorClearCloudy_Txt() As Object
        Get
            CloudSensorClearCloudy_Txt = Me.s_ClearCloudy
        End Get
        Set(ByVal value As Object)
            Me.s_ClearCloudy = value
        End Set
    End Property

    Property CloudSensorDayNight_Txt() As String
        Get
            CloudSensorDayNight_Txt = Me.s_DayNight
        End Get
        Set(ByVal value As String)
            Me.s_DayNight = value
        End Set
    End Property

    ''' <summary>
    ''' Two-line display summary: the sensor date on the first line, and sky and day/night on the
    ''' second.
    ''' </summary>
    Function Cloud_Short_Info_Txt() As String
        If My.Settings.Def_Weather_CloudSensor_Type = "None" Then
            Return "No cloud sensor " & vbCrLf & "selected"
        Else
            Return Me.s_CloudSensor_Date & vbCrLf & Me.s_ClearCloudy & " " & Me.s_DayNight
        End If
    End Function

    ''' <summary>
    ''' Reads GetWeatherCondition, which recomputes the condition and can reset the go-to-bad
    ''' counter, so showing this text has the same side effect as reading the condition.
    ''' </summary>
    ReadOnly Property WeatherConditionTxt As String
        Get
            WeatherConditionTxt = "Weather Unknown"
            Select Case Me.GetWeatherCondition
                Case TWeatherCondition.stBad
                    WeatherConditionTxt = "Bad Weather " & vbCrLf & "do not open the shutter"
                Case TWeatherCondition.stGood
                    WeatherConditionTxt = "Good Weather " & vbCrLf & "you can open shutter"
                Case TWeatherCondition.stWindy
                    WeatherConditionTxt = "Too Windy " & vbCrLf & "do not open the shutter"
                Case TWeatherCondition.stRaining
                    WeatherConditionTxt = "Raining " & vbCrLf & "do not open the shutter"
                Case TWeatherCondition.stGoToBad
                    WeatherConditionTxt = "GoTo Bad Weather" & vbCrLf & "do not open the shutter"
                Case TWeatherCondition.stUnsafe
                    WeatherConditionTxt = "Bad Weather" & vbCrLf & "base on AAG/Boltwood switch status"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Recomputes the condition on every read from cloud, rain, averaged wind and switch state,
    ''' with later checks overriding earlier ones; then raining, cloudy, switch Closed or windy
    ''' makes it stBad. A bad result is reported as stGoToBad until Increment_GoToBadWeatherCounter
    ''' has raised the counter to the configured maximum, and any other result resets the counter to
    ''' 0. Example with maximum 3: bad readings give GoToBad after 0, 1 and 2 increments, then Bad
    ''' once the counter reaches 3.
    ''' </summary>
    Property GetWeatherCondition() As TWeatherCondition
        Get
            Dim iMaxWindSpeed As Integer = My.Settings.Def_WeatherHiWindSpeed
            m_WeatherCondition = TWeatherCondition.stUnknown
            ' Only a clear sky or a no-rain reading can produce stGood; with partial cloud and
            ' rain that is wet or unknown, the result stays stUnknown.
            If Me.CloudSensorStatus = TCloudSensorStatus.stClear Then m_WeatherCondition = TWeatherCondition.stGood

            If Me.RainSensorStatus = TRainSensorStatus.stNoRain Then m_WeatherCondition = TWeatherCondition.stGood
            If Me.RainSensorStatus = TRainSensorStatus.stRaining Then m_WeatherCondition = TWeatherCondition.stRaining
            ' WindSpeed is the 20-slot average, so a single gust above the high threshold does not
            ' by itself make the weather windy.
            If (Me.WindSpeed >= iMaxWindSpeed) Then m_WeatherCondition = TWeatherCondition.stWindy

            If Me.s_Switch_Status = "Closed" Then m_WeatherCondition = TWeatherCondition.stUnsafe

            If ((Me.RainSensorStatus = TRainSensorStatus.stRaining) Or (Me.CloudSensorStatus = TCloudSensorStatus.stCloudy) Or (Me.s_Switch_Status = "Closed") Or (Me.m_WeatherCondition = TWeatherCondition.stWindy)) Then
                m_WeatherCondition = TWeatherCondition.stBad
            End If

            ' Any non-bad reading restarts the delay, so the counter must climb through an
            ' unbroken run of bad readings.
            If m_WeatherCondition <> TWeatherCondition.stBad Then m_GoToBadWeatherCounter = 0
            ' A maximum of 0 turns bad weather into stBad immediately.
            If (m_WeatherCondition = TWeatherCondition.stBad) And m_GoToBadWeatherCounter < m_GoToBadWeatherCounter_Max Then
                m_WeatherCondition = TWeatherCondition.stGoToBad
            End If

            GetWeatherCondition = m_WeatherCondition
        End Get
        Set(ByVal value As TWeatherCondition)
            m_WeatherCondition = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by an Object field initialized from the settings; the getter converts it with CInt.
    ''' </summary>
    Property GoToBadWeatherCounter_Max() As Integer
        Get
            GoToBadWeatherCounter_Max = CInt(m_GoToBadWeatherCounter_Max)
        End Get
        Set(ByVal value As Integer)
            m_GoToBadWeatherCounter_Max = value
        End Set
    End Property

    ReadOnly Property GoToBadWeatherCounter() As Object
        Get
            GoToBadWeatherCounter = m_GoToBadWeatherCounter
        End Get
    End Property

    ''' <summary>
    ''' Adds one only while the condition is bad or going bad and the counter is still below the
    ''' maximum, so it stops at the maximum. GetWeatherCondition is read up to twice here, and each
    ''' read recomputes the condition and may reset the counter to 0 before the test.
    ''' </summary>
    Public Sub Increment_GoToBadWeatherCounter()
        If ((GetWeatherCondition = TWeatherCondition.stBad) Or (GetWeatherCondition = TWeatherCondition.stGoToBad)) AndAlso m_GoToBadWeatherCounter < m_GoToBadWeatherCounter_Max Then
            m_GoToBadWeatherCounter = m_GoToBadWeatherCounter + 1
        End If
    End Sub

    ''' <summary>
    ''' When the card rain input is enabled and the card is one of the listed types, reading this
    ''' property overwrites s_rain with Raining or No Rain from that input, replacing what the
    ''' sensors reported. The enum then follows the text, so in that mode Wet cannot occur.
    ''' </summary>
    ReadOnly Property RainSensorStatus() As TRainSensorStatus
        Get
            RainSensorStatus = TRainSensorStatus.stUnknown
            If My.Settings.Def_Use_Card_Rain_Sensor Then
                If myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v20 Or myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v201 Or myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v21 Then
                    If myDome.card.Input_RainSensor_Get = CheckState.Checked Then
                        s_rain = "Raining"
                    Else
                        s_rain = "No Rain"
                    End If
                End If
            End If
            Select Case s_rain
                Case "No Rain"
                    RainSensorStatus = TRainSensorStatus.stNoRain
                Case "Wet"
                    RainSensorStatus = TRainSensorStatus.stWet
                Case "Raining"
                    RainSensorStatus = TRainSensorStatus.stRaining
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Converts the enum back to text, so raw or unexpected text in s_rain shows as Unknown; it
    ''' reads RainSensorStatus and therefore applies the same card override.
    ''' </summary>
    ReadOnly Property RainSensorStatusTxt() As String
        Get
            Select Case RainSensorStatus
                Case TRainSensorStatus.stNoRain
                    RainSensorStatusTxt = "No Rain"
                Case TRainSensorStatus.stRaining
                    RainSensorStatusTxt = "Raining"
                Case TRainSensorStatus.stWet
                    RainSensorStatusTxt = "Wet"
                Case Else
                    RainSensorStatusTxt = "Unknown"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' 1 for day, 0 for night, and -1 for any other text, including the initial Not Set.
    ''' </summary>
    ReadOnly Property DayNight_SensorStatus() As Integer
        Get
            Select Case s_DayNight
                Case "Day"
                    DayNight_SensorStatus = 1
                Case "Night"
                    DayNight_SensorStatus = 0
                Case Else
                    DayNight_SensorStatus = -1
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Starts from the text in s_WindSensorStatus, then lets the averaged WindSpeed override it
    ''' whenever the average is 0 or more. Example with mid 20 and high 40: an average of 25 gives
    ''' stWindy whatever the text says, while a negative average, such as the -1 before any reading,
    ''' keeps the text-derived status.
    ''' </summary>
    ReadOnly Property WindSensorStatus() As TWindSensorStatus
        Get
            Dim iMaxWindSpeed As Integer = My.Settings.Def_WeatherHiWindSpeed
            Dim iMinWindSpeed As Integer = My.Settings.Def_WeatherMidWindSpeed
            WindSensorStatus = TWindSensorStatus.stUnknown
            Select Case Me.s_WindSensorStatus
                Case "Calm"
                    WindSensorStatus = TWindSensorStatus.stNoWind
                Case "Windy"
                    WindSensorStatus = TWindSensorStatus.stWindy
                Case "Very Windy"
                    WindSensorStatus = TWindSensorStatus.stHiWind
            End Select

            If (WindSpeed >= 0) And (WindSpeed < iMinWindSpeed) Then WindSensorStatus = TWindSensorStatus.stNoWind
            If (WindSpeed >= iMinWindSpeed) And (WindSpeed < iMaxWindSpeed) Then WindSensorStatus = TWindSensorStatus.stWindy
            If WindSpeed >= iMaxWindSpeed Then WindSensorStatus = TWindSensorStatus.stHiWind
        End Get
    End Property


    ReadOnly Property WindSensorStatusTxt() As String
        Get
            Select Case WindSensorStatus
                Case TWindSensorStatus.stNoWind
                    WindSensorStatusTxt = "No wind"
                Case TWindSensorStatus.stWindy
                    WindSensorStatusTxt = "Windy"
                Case TWindSensorStatus.stHiWind
                    WindSensorStatusTxt = "Hi Wind"
                Case Else
                    WindSensorStatusTxt = "Unknown"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' True only when the card exists and either weather protection is unchecked on the card or the
    ''' condition is exactly stGood; stGoToBad, stBad and stUnknown all give False while protection
    ''' is on. Or evaluates both sides, so GetWeatherCondition is read, with its possible counter
    ''' reset, even when protection is off.
    ''' </summary>
    ReadOnly Property AllowOpenShutter() As Boolean
        Get
            AllowOpenShutter = myDome.card IsNot Nothing AndAlso (myDome.card.WeatherProtect = CheckState.Unchecked Or Me.GetWeatherCondition = TWeatherCondition.stGood)
        End Get
    End Property

    ReadOnly Property SwitchStatusTxt() As String
        Get
            SwitchStatusTxt = Me.s_Switch_Status
        End Get
    End Property

    ''' <summary>
    ''' Wraps GetPrivateProfileStringA with a 256-character buffer, so longer values come back cut
    ''' short, and a missing key, section or file gives the default None.
    ''' </summary>
    Public Function ReadINI(ByVal Section As String, ByVal Key As String, ByVal File As String) As String
        ' Devuelve de vuelta el valor como un string.
        Dim strTemp As New System.Text.StringBuilder(256)
        Dim Default_String As String = "None"
        Call GetPrivateProfileStringA(Section, Key, Default_String, strTemp, strTemp.Capacity, File)
        ReadINI = strTemp.ToString
    End Function

    ''' <summary>
    ''' The HW_ properties return the display strings, with units, built by the last poll; Not Set
    ''' means that field has never been filled.
    ''' </summary>
    ReadOnly Property HW_OutDorHumidity()
        Get
            HW_OutDorHumidity = Me.s_OutDorHumidity
        End Get
    End Property

    ReadOnly Property HW_InDorHumidity()
        Get
            HW_InDorHumidity = Me.s_InDorHumidity
        End Get
    End Property

    ReadOnly Property HW_DevPoint()
        Get
            HW_DevPoint = Me.s_DevPoint
        End Get
    End Property

    ReadOnly Property HW_OutdorTemperature()
        Get
            HW_OutdorTemperature = Me.s_OutdorTemperature
        End Get
    End Property

    ReadOnly Property HW_IndorTemperature()
        Get
            HW_IndorTemperature = Me.s_IndorTemperature
        End Get
    End Property

    ReadOnly Property HW_WindSpeed()
        Get
            HW_WindSpeed = Me.s_WindSpeed
        End Get
    End Property

    ReadOnly Property HW_WindDirection()
        Get
            HW_WindDirection = Me.s_WindDirection
        End Get
    End Property

    ''' <summary>
    ''' s_PressureAbsolute has no initializer, so this returns Nothing until a station branch sets
    ''' it.
    ''' </summary>
    ReadOnly Property HW_PressureAbsolute()
        Get
            HW_PressureAbsolute = Me.s_PressureAbsolute
        End Get
    End Property

    ReadOnly Property HW_Rain()
        Get
            HW_Rain = Me.s_rain
        End Get
    End Property

    ''' <summary>
    ''' Returns the 20-slot rolling average, not the latest reading; it stays at -1 until the first
    ''' station poll reaches the averaging step.
    ''' </summary>
    ReadOnly Property WindSpeed()
        Get
            WindSpeed = s_WindSpeed_Average
        End Get
    End Property

    ''' <summary>
    ''' Also the rolling average; 0 until the first averaging pass.
    ''' </summary>
    ReadOnly Property WindDirection()
        Get
            WindDirection = Me.s_WindDirection_Average
        End Get
    End Property

    ''' <summary>
    ''' -1 until a station branch sets it.
    ''' </summary>
    ReadOnly Property Hw_Rain_mm_Value As Double
        Get
            Hw_Rain_mm_Value = Me.s_Rain_mm_Value
        End Get
    End Property

    ReadOnly Property Hw_Rain_mm As String
        Get
            Hw_Rain_mm = Me.s_Rain_mm
        End Get
    End Property

    ''' <summary>
    ''' Appends m to the stored text; only a type setting of exactly none hides it.
    ''' </summary>
    ReadOnly Property SQM_Val_Txt()
        Get
            If My.Settings.Def_Weather_SQM_Type = "none" Then
                SQM_Val_Txt = ""
            Else
                SQM_Val_Txt = "SQM: " & Me.s_sqmVal & "m"
            End If
        End Get
    End Property

    ReadOnly Property SQM_Val()
        Get
            SQM_Val = My_CDbl(Me.s_sqmVal)
        End Get
    End Property

    ''' <summary>
    ''' Subtracts the configured offset from the raw sky temperature: a raw 12.5 with offset 1.5
    ''' reads 11.
    ''' </summary>
    ReadOnly Property CloudSensor_Tempereture_Value As Double
        Get
            CloudSensor_Tempereture_Value = Me.s_CloudSensor_Tempereture_Value - My.Settings.Def_Temp_Offset_CloudSensor
        End Get
    End Property


    ''' <summary>
    ''' Same offset rule for the indoor value; several station types copy the outdoor reading into
    ''' it.
    ''' </summary>
    ReadOnly Property WeatherStation_Temperature_In() As Double
        Get
            WeatherStation_Temperature_In = Me.s_WeatherStation_Temperature_In_Value - My.Settings.Def_Temp_Offset_Weather_In
        End Get
    End Property

    ''' <summary>
    ''' Subtracts the outdoor offset from the last parsed outdoor temperature; a poll whose parse
    ''' failed leaves the previous value in place.
    ''' </summary>
    ReadOnly Property WeatherStation_Temperature_Out() As Double
        Get
            WeatherStation_Temperature_Out = Me.s_WeatherStation_Temperature_Out_Value - My.Settings.Def_Temp_Offset_Weather_Out
        End Get
    End Property
#End Region
End Class
