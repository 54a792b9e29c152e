' Shows the dome controller's state on the main form. It turns the card's sensor history lists,
' counters, input and output channels and ASCOM status into labels, check states, a ZedGraph chart
' and owner-drawn picture boxes. The chart is rebuilt in a fixed order whenever the checked list
' changes: graph properties are reset and curves cleared, one curve is added per checked name
' through the name-to-list lookup, then the axes are recalculated and the control repainted. Each
' status method reads myDome.card and returns early while it is Nothing, so calling one before the
' card exists leaves its controls unchanged. Each picture box repaints by building a fresh bitmap
' from current state and keeping it in a Local_ image field, and the size and always-on-top
' buttons cycle state that is written to My.Settings.
Option Explicit On


Imports ZedGraph

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

#Region "Internal Sensor Plot"

#Region "Data Point List"

    ''' <summary>
    ''' Maps a checked list box caption to the point list holding that sensor's history. The caption
    ''' must match a Case string exactly, including existing spellings such as Preassure. Any other
    ''' name falls through the Select and returns the empty PointPairList created on entry, so its
    ''' curve is drawn with no points.
    ''' </summary>
    Private Function InternalSensors_SelList(ByVal name As String) As PointPairList

        Dim Selsesor_List As New PointPairList

        Select Case name

            Case "Power Failure"
                Selsesor_List = List_PowerFailure
            Case "Shutter Link Strength"
                Selsesor_List = List_ShutterLinkStrength
            Case "Humidity"
                Selsesor_List = List_Humidity
            Case "Preassure"
                Selsesor_List = List_Preassure
            Case "Temperature In Dome"
                Selsesor_List = List_TemperatureInDome
            Case "Temperature Outside Dome"
                Selsesor_List = List_TemperatureOutSideDome
            Case "Delta Temperature"
                Selsesor_List = List_DeltaT
            Case "Temperature Hum. Sensor"
                Selsesor_List = List_TemperatureHumSensor
            Case "Shutter Battery Power"
                Selsesor_List = List_ShutterBatteryPower
            Case "Shutter Internal Power"
                Selsesor_List = List_ShutterInternalPower
            Case "Card Battery Power"
                Selsesor_List = List_CardBatteryPower
            Case "Card Internal Power"
                Selsesor_List = List_CardInternalPower
            Case "Dome Azimuth"
                Selsesor_List = List_DomeAzimuth
            Case "Shutter State"
                Selsesor_List = List_ShutterState
            Case "Cloud Sensor Day/Night"
                Selsesor_List = List_Cloud_Sensor_Day_Night
            Case "Cloud Sensor Clouds"
                Selsesor_List = List_Cloud_Sensor_Clouds
            Case "Cloud Sensor Rain"
                Selsesor_List = List_Cloud_Sensor_Rain
            Case "Cloud Sensor Wind"
                Selsesor_List = List_Cloud_Sensor_Wind
            Case "Cloud Sensor Temperature"
                Selsesor_List = List_Cloud_Sensor_Temperature
            Case "Weather Station Wind Speed"
                Selsesor_List = List_Weather_Station_Wind_Speed
            Case "Weather Station Wind Direction"
                Selsesor_List = List_Weather_Station_Wind_Direction
            Case "Weather Station Temperature IN"
                Selsesor_List = List_Weather_Station_Temp_In
            Case "Weather Station Temperature OUT"
                Selsesor_List = List_Weather_Station_Temp_Out
            Case "SQM Meter"
                Selsesor_List = List_SQM_Meter
        End Select

        Return Selsesor_List
    End Function

    ''' <summary>
    ''' Gives each curve a distinct color from its 1-based position among the checked items, so 1 is
    ''' blue and 3 is red. There is no Case for other numbers, so for 0 or anything above 11 the
    ''' function returns the default Color value.
    ''' </summary>
    Private Function NumToColor(ColorNumber) As Color

        Select Case ColorNumber
            Case 1
                Return Color.Blue
            Case 2
                Return Color.Green
            Case 3
                Return Color.Red
            Case 4
                Return Color.RosyBrown
            Case 5
                Return Color.Silver
            Case 6
                Return Color.MediumBlue
            Case 7
                Return Color.RoyalBlue
            Case 8
                Return Color.SeaGreen
            Case 9
                Return Color.Salmon
            Case 10
                Return Color.Linen
            Case 11
                Return Color.Indigo
        End Select
    End Function

#End Region

#Region "Create Curve - Clear All - Update"

    ''' <summary>
    ''' Rebuilds every curve from the checked items, in the order they appear in the list box.
    ''' </summary>
    Private Sub InternalSensors_SelectGraph()

        ' Clear Curve
        ' Need to clear all the curve otherwise they are additive
        Zgc.GraphPane.CurveList.Clear()

        Dim i As Integer
        Dim obj As Object
        Dim s1 As String

        ' ##############################################################################################################################################
        ' ### CheckedListBox_Sel_Graph is the selected item in the Check listbox window (buggy in VS2005/2008)
        ' ### Don't use SelectedIndex but CheckedItems..
        ' ### In VS2010 the index work as expected..
        ' ##############################################################################################################################################

        'Creat the curve list
        i = 1

        ' The counter starts at 1, so the first checked sensor gets NumToColor(1) and SymbolType
        ' value 1. With three items checked, the curves are blue, green and red with symbol values
        ' 1, 2 and 3.
        For Each obj In CheckedListBox_Sel_Graph.CheckedItems
            s1 = obj.ToString
            ' The curve label is the caption itself, and the same caption selects the data list.
            ' Renaming an item in the list box therefore means changing the matching Case string
            ' in InternalSensors_SelList.
            Zgc.GraphPane.AddCurve(s1, InternalSensors_SelList(s1), NumToColor(i), CType(i, ZedGraph.SymbolType))
            i = i + 1
        Next

        ' This line is VERY IMPORTANT!...
        Zgc.Refresh()

    End Sub

    'Forces a default set to no curve .... Be carefull !!!
    Private Sub InternalSensors_SetGraphProperties()
        'Graph Propertys...
        Zgc.GraphPane.Title.Text = "Internal Sensors Monitor"

        'XAxis
        Zgc.GraphPane.XAxis.Title.Text = "Time"

        'yAxis
        Zgc.GraphPane.YAxis.Title.Text = "V"

        ' With a Date axis type, the X values stored in the sensor lists are read as ZedGraph date
        ' numbers and shown as times.
        Zgc.GraphPane.XAxis.Type = ZedGraph.AxisType.Date

        'Need to clear all the curve otherwise they are additive
        Zgc.GraphPane.CurveList.Clear()

        ' Clear Curve...
        Zgc.GraphPane.CurveList.Clear()

        ' Display points values on the curve
        Zgc.IsShowPointValues = True

        ' Define color for the grid and the limit of the graph (first match color of the graph background color!)
        Dim System_Color As Color = System.Drawing.Color.LightGray

        ' Six settings share System_Color, so changing that one variable restyles the tics on both
        ' axes and both borders.
        Zgc.GraphPane.XAxis.MajorTic.Color = System_Color
        Zgc.GraphPane.XAxis.MinorTic.Color = System_Color

        Zgc.GraphPane.YAxis.MajorTic.Color = System_Color
        Zgc.GraphPane.YAxis.MinorTic.Color = System_Color

        Zgc.GraphPane.Border.Color = System_Color
        Zgc.GraphPane.Chart.Border.Color = System_Color

        ' This line is VERY IMPORTANT!...
        Zgc.AxisChange()

    End Sub

#End Region

#Region "Update..."

    ''' <summary>
    ''' Call this after new points are appended to the lists. AxisChange recomputes the axis ranges
    ''' from the data the curves now hold, then Refresh repaints, so rescaling must come before the
    ''' repaint.
    ''' </summary>
    Private Sub InternalSensors_DisplayNewData_OnGraph()

        ' This line is VERY IMPORTANT!...
        Zgc.AxisChange()
        Zgc.Refresh()
    End Sub

    ''' <summary>
    ''' Although named for SelectedValueChanged, this handles SelectedIndexChanged.
    ''' SetGraphProperties resets titles, clears curves and scales the empty pane, then SelectGraph
    ''' re-adds the checked curves and repaints. The final AxisChange rescales for those curves
    ''' before a second repaint. Without it, the axes would keep the ranges computed while the curve
    ''' list was empty.
    ''' </summary>
    Private Sub CheckedListBox_Sel_Graph_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox_Sel_Graph.SelectedIndexChanged
        InternalSensors_SetGraphProperties()
        InternalSensors_SelectGraph()

        ' This line is VERY IMPORTANT!...
        Zgc.AxisChange()
        Zgc.Refresh()
    End Sub

#End Region

#End Region

#Region "Shutter Counter Value and Position In Degree"

    ''' <summary>
    ''' Shows each shutter's raw counter, its maximum counter value and its position in degrees.
    ''' Degrees are rounded with Math.Round, which rounds halves to even, so 42.5 shows as 42° and
    ''' 43.5 as 44°.
    ''' </summary>
    Private Sub ShutterCounters_Display()

        ' Returning early keeps the labels at their previous text while no card is present.
        If myDome.card Is Nothing Then
            Exit Sub
        End If

        'Display Counters and Counter Limit
        If myDome.card IsNot Nothing Then Label_Shutter_1_Counter_Value.Text = CStr(myDome.card.Shutter_1_Counter_Get)
        If myDome.card IsNot Nothing Then Label_Shutter_2_Counter_Value.Text = CStr(myDome.card.Shutter_2_Counter_Get)
        'Display Counters in Degree
        If myDome.card IsNot Nothing Then Label_Shutter_1_Counter_Value_In_Degree.Text = CStr(Math.Round(myDome.card.Shutter_1_Degrees_Position)) & "°"
        If myDome.card IsNot Nothing Then Label_Shutter_2_Counter_Value_In_Degree.Text = CStr(Math.Round(myDome.card.Shutter_2_Degrees_Position)) & "°"

        'Display CounterMaxValue
        If myDome.card IsNot Nothing Then Label_Shutter_1_Counter_MaxValue.Text = CStr(myDome.card.Shutter_1_Counter_MaxValue)
        If myDome.card IsNot Nothing Then Label_Shutter_2_Counter_MaxValue.Text = CStr(myDome.card.Shutter_2_Counter_MaxValue)
        'Display CounterMaxValue in Degree
        If myDome.card IsNot Nothing Then Label_Shutter_1_Position_In_Degree.Text = CStr(Math.Round(myDome.card.Shutter_1_Degrees_Position, 0)) & "°"
        If myDome.card IsNot Nothing Then Label_Shutter_2_Position_In_Degree.Text = CStr(Math.Round(myDome.card.Shutter_2_Degrees_Position, 0)) & "°"

    End Sub

#End Region

#Region "Update Form Background Image"

    ''' <summary>
    ''' Copies the dome's ASCOM-facing state into check boxes and the shutter status label.
    ''' ScopeSync is compared with Checked, so both Unchecked and Indeterminate leave the Slaved box
    ''' unticked.
    ''' </summary>
    Public Sub DisplayAscomInfo()

        If myDome.card Is Nothing Then
            Exit Sub
        End If

        'update status in the interface
        CheckBox_Slaved.Checked = (myDome.card.ScopeSync = Windows.Forms.CheckState.Checked)
        CheckBox_Sleving.Checked = myDome.Slewing_ASCOM
        CheckBox_AtHome.Checked = myDome.GetDomeAtHome
        CheckBox_AtPark.Checked = myDome.GetDomeAtpark
        Label_Ascom_Shutter_Status.Text = "Shutter: " & myDome.GetShutterStatusTxt

    End Sub

#End Region

#Region "Inp - Out Digital Channel State"

    ''' <summary>
    ''' Labels a button from a channel's CheckState. Only Checked shows ActiveText in maroon;
    ''' Unchecked and Indeterminate both show InaciveText in black.
    ''' </summary>
    Public Sub Display_State_Button(ByVal button As Button, ByVal State As System.Windows.Forms.CheckState, ByVal ActiveText As String, ByVal InaciveText As String)

        'Put text and color according to channel state
        ' With Sensors don't write via Imp Or Out property because thoses Sensors can be From System Or Sensor channels...
        ' Keep function to Get the state inside DoSomeJob()

        If (State = Windows.Forms.CheckState.Checked) Then
            button.Text = ActiveText
            button.ForeColor = Color.Maroon
        Else
            button.Text = InaciveText
            button.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Copies the card's input roles onto the sensor controls' CheckState, so the controls show the
    ''' hardware inputs as read at the time of the call.
    ''' </summary>
    Private Sub DisplayInpDigitalChannelState()

        If myDome.card Is Nothing Then Exit Sub

        Sensor1.CheckState = myDome.card.Inp(CardIo.TInpRole.AzCounter)
        Sensor3.CheckState = myDome.card.Inp(CardIo.TInpRole.AtHome)
        Sensor4.CheckState = myDome.card.Inp(CardIo.TInpRole.Shutter_1_Open)
        Sensor5.CheckState = myDome.card.Inp(CardIo.TInpRole.Shutter_1_Close)
        Sensor6.CheckState = myDome.card.Inp(CardIo.TInpRole.Shutter_2_Open)
        Sensor7.CheckState = myDome.card.Inp(CardIo.TInpRole.Shutter_2_Close)

    End Sub

    ''' <summary>
    ''' Sets each relay control's CheckState from the card's output role, in the same pattern as the
    ''' inputs. This covers rotation, both shutters, the power switches and the four general relays.
    ''' </summary>
    Public Sub DisplayOutDigitalChannelState()

        If myDome.card Is Nothing Then
            Exit Sub
        End If

        Relay_Dome_CCW.CheckState = myDome.card.Out(CardIo.TOutRole.RotateCCW) 'button_Roof_Open
        Relay_Dome_CW.CheckState = myDome.card.Out(CardIo.TOutRole.RotateCW) 'button_Roof_Close
        Relay3.CheckState = myDome.card.Out(CardIo.TOutRole.Shutter_1_Open) 'button_Muzzle_Open
        Relay4.CheckState = myDome.card.Out(CardIo.TOutRole.Shutter_1_Close) 'button_Muzzle_Close
        Relay_Scope.CheckState = myDome.card.Out(CardIo.TOutRole.TelescopeOnOff) 'button_Scope_On_off

        Relay_CCD.CheckState = myDome.card.Out(CardIo.TOutRole.CCDOnOff) 'button_CCD_On_Off

        Relay_Light.CheckState = myDome.card.Out(CardIo.TOutRole.LightOnOff)
        Relay_Fan.CheckState = myDome.card.Out(CardIo.TOutRole.FanOnOff)

        Relay_Rel_1.CheckState = myDome.card.Out(CardIo.TOutRole.Rel1)
        Relay_Rel_2.CheckState = myDome.card.Out(CardIo.TOutRole.Rel2)
        Relay_Rel_3.CheckState = myDome.card.Out(CardIo.TOutRole.Rel3)
        Relay_Rel_4.CheckState = myDome.card.Out(CardIo.TOutRole.Rel4)

        Relay13.CheckState = myDome.card.Out(CardIo.TOutRole.Shutter_2_Open)
        Relay14.CheckState = myDome.card.Out(CardIo.TOutRole.Shutter_2_Close)

    End Sub

#End Region

#Region "Interface Switch Interface Size"

    ''' <summary>
    ''' Applies the size for FormSizeState. State 1 is the stored maximum, formMaxHeight by
    ''' formMaxWidth. State 2 keeps that height at a width of 235. State 3 shrinks to 278 by 235 and
    ''' shows the small dome-mode label. The arrow image points right only in state 3, and the
    ''' chosen state is written to My.Settings.Def_FormSizeState.
    ''' </summary>
    Private Sub MinMaxInterface()

        ' s starts as an empty Size, and each Case fills in both of its dimensions before the
        ' assignment after the Select.
        Dim s As Size = Nothing

        Dim FormHeight As Integer
        Dim FormWidth As Integer


        ' These fixed pixel sizes give the narrow width used by states 2 and 3 and the short
        ' height used by state 3.
        Dim Form_Height_Click_On_Small_Button As Integer = 278
        Dim Form_Width_Click_On_Small_Button As Integer = 235

        'Read stored maximum form size
        FormHeight = formMaxHeight
        FormWidth = formMaxWidth

        Select Case FormSizeState
            Case 1
                s.Height = FormHeight
                s.Width = FormWidth

                DomeModeLabelSmallSize.Visible = False
                ButtonMinMaxInterface.BackgroundImage = My.Resources.ArrowLeft
                Size = s

            Case 2
                s.Height = FormHeight
                s.Width = Form_Width_Click_On_Small_Button

                DomeModeLabelSmallSize.Visible = False
                ButtonMinMaxInterface.BackgroundImage = My.Resources.ArrowLeft

            Case 3
                s.Height = Form_Height_Click_On_Small_Button
                s.Width = Form_Width_Click_On_Small_Button

                DomeModeLabelSmallSize.Visible = True
                ButtonMinMaxInterface.BackgroundImage = My.Resources.ArrowRight

        End Select

        ' This single assignment applies the size for every case, including state 2, whose branch
        ' does not set Size itself.
        Size = s

        My.Settings.Def_FormSizeState = FormSizeState

    End Sub

    ''' <summary>
    ''' Cycles through the states 1, 2, 3 and back to 1. From 3 the increment gives 4, which wraps
    ''' to 1.
    ''' </summary>
    Private Sub ButtonMinMaxInterface_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMinMaxInterface.Click

        FormSizeState = FormSizeState + 1
        If FormSizeState > 3 Then
            FormSizeState = 1
        End If

        MinMaxInterface()

    End Sub

#End Region

#Region "Interface Switch Always On Top"

    ''' <summary>
    ''' Applies FormTopMostState to the form and picks the arrow image, down while on top and up
    ''' otherwise. It then stores the flag in My.Settings.Def_FormTopMostState.
    ''' </summary>
    Private Sub SetTopMost()

        TopMost = FormTopMostState

        If FormTopMostState Then
            ButtonTopMost.BackgroundImage = My.Resources.ArrowDown
        Else
            ButtonTopMost.BackgroundImage = My.Resources.ArrowUp
        End If

        My.Settings.Def_FormTopMostState = FormTopMostState
    End Sub

    ''' <summary>
    ''' Toggles the flag first, so SetTopMost applies and stores the new value.
    ''' </summary>
    Private Sub ButtonTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTopMost.Click
        FormTopMostState = Not FormTopMostState
        SetTopMost()
    End Sub

#End Region

#Region "Dome Image PictureBox"

    ''' <summary>
    ''' Each paint handler builds a new bitmap the size of its picture box from current state and
    ''' draws it at the top-left. It then passes the same event arguments to the form's OnPaint.
    ''' </summary>
    Private Sub PictureBox_SkyCondition_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_SkyCondition.Paint
        e.Graphics.DrawImage(Draw_SkyCondition(PictureBox_SkyCondition), 0, 0)
        MyBase.OnPaint(e)
    End Sub

    Private Sub PictureBox_SkyCondition_Small_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_SkyCondition_Small.Paint
        e.Graphics.DrawImage(Draw_SkyCondition_Small(PictureBox_SkyCondition_Small), 0, 0)
        MyBase.OnPaint(e)
    End Sub

    Private Sub PictureBox_ShutterLink_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_ShutterLink.Paint
        e.Graphics.DrawImage(Draw_Shutter_Link(PictureBox_ShutterLink), 0, 0)
        MyBase.OnPaint(e)
    End Sub

    Private Sub PictureBox_Radar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_Radar.Paint
        e.Graphics.DrawImage(Draw_Dome_Radar(PictureBox_Radar), 0, 0)
        MyBase.OnPaint(e)
    End Sub

    Private Sub PictureBox_DomeImage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox_DomeImage.Paint
        e.Graphics.DrawImage(Draw_Dome_State(PictureBox_DomeImage), 0, 0)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Draws the sky icon for CloudSensorStatus, scaled to fill the whole small picture box. A
    ''' status outside the four cases leaves only the cleared bitmap. The result is also kept in
    ''' Local_SkyCondition_Small_Image.
    ''' </summary>
    Private Function Draw_SkyCondition_Small(ByVal PictureBox As System.Windows.Forms.PictureBox) As Image

        Dim bm As New Bitmap(PictureBox.Width, PictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bm)

        'Erease The picturebox with transparent color
        For X As Integer = 0 To PictureBox.Width - 1
            ' Clearing sets every pixel one at a time, so a 64 by 64 box makes 4,096 SetPixel
            ' calls on each paint.
            For Y As Integer = 0 To PictureBox.Height - 1
                bm.SetPixel(X, Y, Color.Transparent)
            Next
        Next

        Select Case CloudSensorStatus

            Case Weather.TCloudSensorStatus.stUnknown
                g.DrawImage(My.Resources.unknown_weather, 0, 0, PictureBox.Width, PictureBox.Height)

            Case Weather.TCloudSensorStatus.stCloudy
                g.DrawImage(My.Resources.cloudy, 0, 0, PictureBox.Width, PictureBox.Height)

            Case Weather.TCloudSensorStatus.stClear
                g.DrawImage(My.Resources.clear, 0, 0, PictureBox.Width, PictureBox.Height)

            Case Weather.TCloudSensorStatus.stPartialCloudy
                g.DrawImage(My.Resources.partial_cloudy, 0, 0, PictureBox.Width, PictureBox.Height)

        End Select

        g.Dispose()
        Local_SkyCondition_Small_Image = bm

        Return bm

    End Function

    ''' <summary>
    ''' Draws the full-size sky icon at its natural size from the top-left, without scaling. Each
    ''' branch also assigns the same resource to PictureBox_SkyCondition_Small.Image, so painting
    ''' this box also changes the small box's image.
    ''' </summary>
    Private Function Draw_SkyCondition(ByVal PictureBox As System.Windows.Forms.PictureBox) As Image


        Dim bm As New Bitmap(PictureBox.Width, PictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bm)

        'Erease The picturebox with transparent color
        For X As Integer = 0 To PictureBox.Width - 1
            For Y As Integer = 0 To PictureBox.Height - 1
                bm.SetPixel(X, Y, Color.Transparent)
            Next
        Next

        Select Case CloudSensorStatus

            Case Weather.TCloudSensorStatus.stUnknown
                g.DrawImage(My.Resources.unknown_weather, 0, 0)
                PictureBox_SkyCondition_Small.Image = My.Resources.unknown_weather

            Case Weather.TCloudSensorStatus.stCloudy
                g.DrawImage(My.Resources.cloudy, 0, 0)
                PictureBox_SkyCondition_Small.Image = My.Resources.cloudy

            Case Weather.TCloudSensorStatus.stClear
                g.DrawImage(My.Resources.clear, 0, 0)
                PictureBox_SkyCondition_Small.Image = My.Resources.clear

            Case Weather.TCloudSensorStatus.stPartialCloudy
                g.DrawImage(My.Resources.partial_cloudy, 0, 0)
                PictureBox_SkyCondition_Small.Image = My.Resources.partial_cloudy

        End Select


        g.Dispose()
        Local_SkyCondition_Image = bm

        Return bm
    End Function

    ''' <summary>
    ''' Draws the shutter link strength as up to five bars. Ly_Value stays 0 without a card. It is
    ''' also passed as the alpha of Color.FromArgb, which accepts only 0 to 255.
    ''' </summary>
    Private Function Draw_Shutter_Link(ByVal PictureBox As System.Windows.Forms.PictureBox) As Image

        Dim bm As New Bitmap(PictureBox.Width, PictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bm)

        Dim X2 As Single

        Dim Y1 As Single
        Dim Ly_Value As Integer = 0

        Dim font As Font
        Dim color1 As Color


        'Erease The picturebox with transparent color
        For X As Integer = 0 To PictureBox.Width - 1
            For Y As Integer = 0 To PictureBox.Height - 1
                bm.SetPixel(X, Y, Color.Transparent)
            Next
        Next


        'ReCreate point for My_Dome_Image
        X2 = g.VisibleClipBounds.Width - 1
        Y1 = g.VisibleClipBounds.Height

        font = New Font("Arial", 7, FontStyle.Bold)

        Dim brush As Brush = Brushes.Maroon


        color1 = Color.LightSlateGray
        Dim r As Integer = color1.R
        Dim gg As Integer = color1.G
        Dim b As Integer = color1.B
        Dim a As Integer = color1.A

        ' CInt rounds the reading to a whole number before it is used as the alpha and as the bar
        ' threshold.
        If myDome.card IsNot Nothing Then Ly_Value = CInt(myDome.card.Multimeter_LinkStrength_Get)
        color1 = Color.FromArgb(Ly_Value, r, gg, b)



        ' The five pens share LightSlateGray's RGB values and grow more opaque, with alpha from 40
        ' to 120 in steps of 20, so higher bars look darker.
        Dim Pen_20 As New System.Drawing.Pen(Color.FromArgb(40, r, gg, b), 2)
        Dim Pen_40 As New System.Drawing.Pen(Color.FromArgb(60, r, gg, b), 2)
        Dim Pen_60 As New System.Drawing.Pen(Color.FromArgb(80, r, gg, b), 2)
        Dim Pen_80 As New System.Drawing.Pen(Color.FromArgb(100, r, gg, b), 2)
        Dim Pen_100 As New System.Drawing.Pen(Color.FromArgb(120, r, gg, b), 2)


        ' At 20 or below, the first bar turns maroon and "Bad Link" is written on two lines at the
        ' top-left. Exactly 20 both shows this warning and draws the second bar.
        If Ly_Value <= 20 Then
            Pen_20.Color = Color.Maroon
            g.DrawString("Bad", font, brush, 0, 0)
            g.DrawString("Link", font, brush, 0, 10)
        End If

        ' Bar n is drawn once the value reaches 20 times (n-1). Each bar is a horizontal segment 5
        ' pixels longer and 3 pixels higher than the one before. For a strength of 50, the tests
        ' at 0, 20 and 40 pass, so three bars show.
        If Ly_Value >= 0 Then g.DrawLine(Pen_20, Y1, X2 - 4, Y1 - 5, X2 - 4)
        If Ly_Value >= 20 Then g.DrawLine(Pen_40, Y1, X2 - 7, Y1 - 10, X2 - 7)
        If Ly_Value >= 40 Then g.DrawLine(Pen_60, Y1, X2 - 10, Y1 - 15, X2 - 10)
        If Ly_Value >= 60 Then g.DrawLine(Pen_80, Y1, X2 - 13, Y1 - 20, X2 - 13)
        If Ly_Value >= 80 Then g.DrawLine(Pen_100, Y1, X2 - 16, Y1 - 25, X2 - 16)

        ' The font and pens are created on every paint, so they are disposed here. The brush is a
        ' shared Brushes member and is not disposed.
        font.Dispose()
        Pen_20.Dispose()
        Pen_40.Dispose()
        Pen_60.Dispose()
        Pen_80.Dispose()
        Pen_100.Dispose()
        g.Dispose()
        Local_Shutter_Signal_Image = bm

        Return bm

    End Function

    ''' <summary>
    ''' Picks one dome picture from shutter 1's state, closed or open, combined with the rotation
    ''' state: stop, clockwise or counter-clockwise. Any other shutter state shows the error image,
    ''' and with no card the bitmap stays cleared.
    ''' </summary>
    Private Function Draw_Dome_State(ByVal PictureBox As System.Windows.Forms.PictureBox) As Image

        Dim bm As New Bitmap(PictureBox.Width, PictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(bm)

        'Erase The picturebox with transparent color
        For X As Integer = 0 To PictureBox.Width - 1
            For Y As Integer = 0 To PictureBox.Height - 1
                bm.SetPixel(X, Y, Color.Transparent)
            Next
        Next

        If myDome.card IsNot Nothing Then
            Select Case myDome.card.Shutter_1_State

                Case CardIo.TShutterState.ShutterIsClose

                    ' A dome state other than the three listed draws nothing and leaves the
                    ' cleared bitmap.
                    Select Case myDome.card.DomeState
                        Case CardIo.TDomeState.DomeStop
                            g.DrawImage(My.Resources.dome_Stop_shutter_Close, 0, 0)
                        Case CardIo.TDomeState.DomeRotateCW
                            g.DrawImage(My.Resources.dome_CW_shutter_Close, 0, 0)
                        Case CardIo.TDomeState.DomeRotateCCW
                            g.DrawImage(My.Resources.dome_CCW_shutter_Close, 0, 0)
                    End Select

                Case CardIo.TShutterState.ShutterIsOpen

                    Select Case myDome.card.DomeState
                        Case CardIo.TDomeState.DomeStop
                            g.DrawImage(My.Resources.dome_Stop_shutter_Open, 0, 0)
                        Case CardIo.TDomeState.DomeRotateCCW
                            g.DrawImage(My.Resources.dome_CCW_shutter_Open, 0, 0)
                        Case CardIo.TDomeState.DomeRotateCW
                            g.DrawImage(My.Resources.dome_CW_shutter_Open, 0, 0)
                    End Select

                Case Else
                    g.DrawImage(My.Resources.dome_shutter_Error, 0, 0)
            End Select
        End If

        g.Dispose()
        ' The image is kept in Local_Dome_Status_Image as well as returned to the paint handler.
        Local_Dome_Status_Image = bm

        Return bm

    End Function

#End Region

End Class
