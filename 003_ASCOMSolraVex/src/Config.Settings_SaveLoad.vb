' Moves configuration values between the form's controls, the application settings store, the
' registry and INI-style text files, and checks the dome rotation limits before they are kept.
' Every save and load routine walks the same tree: each tab page of TabControl1, each GroupBox on
' it, and each TextBox, MaskedTextBox, ComboBox or CheckBox inside it. The control's Name is used
' as the settings key or file key, so each such control needs a setting of the same name.
' Validate_Limits rewrites the limit text boxes in place and sets zn_DefUpdated when it changes
' anything, while LoadSettings clears that flag. RestoreDefaultsSettings resets the store, reloads
' the controls and then lets a card-specific routine overwrite values.
Partial Public Class Config
    Inherits System.Windows.Forms.Form

#Region "Limits check region"

  ''' <summary>
  ''' Reads the limits from the text boxes, clears or corrects combinations that break a rule with a
  ''' message box for each, and writes the results back. The checks run in order, so each one sees
  ''' values already changed by earlier ones. CInt on non-numeric text throws before any check runs.
  ''' </summary>
  Private Sub Validate_Limits()
    Dim myMessage As String
    Dim OutOfLimitsWidth As Integer
    Dim temp As Integer
    Dim AzCounterValue As Double

    Dim from As Integer = CInt(Def_Rotate_Range_From.Text)
    Dim [to] As Integer = CInt(Def_Rotate_Range_To.Text)
    Dim MaxDerotate As Integer = CInt(Def_Max_Derotate_Angle.Text)
    Dim HomeSensor As Integer = CInt(Def_DomeHomePosition.Text)
    Dim ParkPosition As Integer = CInt(Def_DomeParkPosition.Text)

    OutOfLimitsWidth = 0
    myMessage = ""

    AzCounterValue = My_CDbl(Def_DomeAzCounterFor360.Text)
    ' Zero or a negative value is replaced here.
    If AzCounterValue <= 0 Then
      MsgBox("Bad Dome Az Counter for 360 degree value." & vbCrLf &
             "This number must be positiv and diferent then 0." & vbCrLf & "I changed the value to 360.")
      Def_DomeAzCounterFor360.Text = 360
      zn_DefUpdated = True
    End If

    ' A single negative value clears all three values, not only the bad one.
    If from < 0 Or [to] < 0 Or MaxDerotate < 0 Then
      from = 0
      [to] = 0
      MaxDerotate = 0
      zn_DefUpdated = True
      MsgBox("Rotate limits value must be positive (>0)")
    End If

    ' A From-To window and a max rotate angle cannot both be set. For example, From 0, To 0, Max
    ' 180 passes, but From 10, To 300, Max 180 clears all three.
    If (from <> 0 Or [to] <> 0) And MaxDerotate <> 0 Then
      from = 0
      [to] = 0
      MaxDerotate = 0
      zn_DefUpdated = True
      MsgBox("Do not use From-To limits with Max Rotate Angle at the same time")
    End If

    ' From greater than To means the allowed arc wraps through 0 degrees. Example: From 300, To 60
    ' gives width 240. Both values fall in the tested quarters, so they are swapped to From 60, To
    ' 300, and the next block recomputes the width.
    If from > [to] Then
      OutOfLimitsWidth = from - [to]
      myMessage = "From=" & from & " To=" & [to] & " Out Of Limits Width=" & OutOfLimitsWidth
      If myDome.InRange(270, 360, from) And myDome.InRange(0, 90, [to]) Then
        temp = from
        from = [to]
        [to] = temp
        zn_DefUpdated = True
        MsgBox("I change order for From-To limits")
      End If
    End If

    ' The home and park positions must lie in 0 up to but not including 360. An out-of-range value
    ' becomes 0.
    If HomeSensor < 0 Or HomeSensor >= 360 Then
      HomeSensor = 0
      zn_DefUpdated = True
      MsgBox("HomeSensor position value must be positive (>=0 or <360)")
    End If

    If ParkPosition < 0 Or ParkPosition >= 360 Then
      ParkPosition = 0
      zn_DefUpdated = True
      MsgBox("Park position value must be positive (>=0 or <360)")
    End If

    ' For a plain window, the allowed arc is To - From and the out-of-limits width is the rest of
    ' the circle. For From 60, To 300 that is 360 - 240 = 120. The home position must lie inside
    ' the window, otherwise the limits, the max angle and home are all reset to 0.
    If from < [to] Then
      OutOfLimitsWidth = 360 - ([to] - from)
      myMessage = "From=" & from & " To=" & [to] & " Out Of Limits Width=" & OutOfLimitsWidth
      If Not myDome.InRange(from, [to], HomeSensor) Then
        from = 0
        [to] = 0
        MaxDerotate = 0
        HomeSensor = 0
        zn_DefUpdated = True
        MsgBox("HomeSensor position value must be in From-To Range")
      End If
    End If

    ' For a wrapping window, home is accepted in either piece, 0 to To or From to 360.
    If from > [to] Then
      If Not (myDome.InRange(0, [to], HomeSensor) Or myDome.InRange(from, 360, HomeSensor)) Then
        from = 0
        [to] = 0
        MaxDerotate = 0
        HomeSensor = 0
        zn_DefUpdated = True
        MsgBox("HomeSensor position value must be in From-To Range")
      End If
    End If

    ' Zero width, for example From equal to To, skips this check. One counter step is 360 / counts
    ' per revolution in degrees. With 3600 counts a step is 0.1 degrees, so any width under 1
    ' degree clears From and To. Home is left unchanged here.
    If OutOfLimitsWidth <> 0 Then
      If OutOfLimitsWidth < 10 * (360 / My.Settings.Def_DomeAzCounterFor360) Then
        from = 0
        [to] = 0
        zn_DefUpdated = True
        MsgBox("Value of out of limits width must be bigger than 10 x 'Az Counter Scale'" & vbNewLine & "Now You have: " & myMessage)
      End If
    End If

    If MaxDerotate > 0 Then
      ' Converts the accumulated rotation counter to degrees. A counter of 7200 with 3600 counts
      ' per revolution is 720 degrees, so a Max of 360 would be cleared.
      If Math.Abs(myDome.DomeRotateCounter * (360 / My.Settings.Def_DomeAzCounterFor360)) > MaxDerotate Then
        MaxDerotate = 0
        zn_DefUpdated = True
        MsgBox("Max Rotate Angle value must be smaler then 'Derotate Angle' - look at Dome Radar." & vbNewLine & "Please derotate dome first or press 'Reset Dome Derotate Counter' button.")
      End If
    End If

    ' Writes the corrected values back so the user sees what was changed. The counter-per-360 box
    ' was already rewritten above.
    Def_Rotate_Range_From.Text = from
    Def_Rotate_Range_To.Text = [to]
    Def_Max_Derotate_Angle.Text = MaxDerotate
    Def_DomeHomePosition.Text = HomeSensor
    Def_DomeParkPosition.Text = ParkPosition
  End Sub

#End Region

#Region "Config Form Tab (Save,Load) region"

  ''' <summary>
  ''' Converts each control's text to the runtime type of the setting's current value and stores it.
  ''' It then writes the store to disk and runs the registry save. Numeric types go through My_CDbl
  ''' first, so a Boolean held in a text box becomes True for any nonzero number.
  ''' </summary>
  Public Sub SaveSettings()
    For Each Control As Control In TabControl1.Controls
      For Each Group As Control In Control.Controls
        If TypeOf Group Is GroupBox Then
          For Each objControl As Control In Group.Controls
            Dim mycheckTextBox As Boolean = TypeOf objControl Is TextBox
            Dim mycheckMaskTextBox As Boolean = TypeOf objControl Is MaskedTextBox
            Dim mycheckComboBox As Boolean = TypeOf objControl Is ComboBox
            Dim mycheckCheckBox As Boolean = TypeOf objControl Is CheckBox

            Dim VName As String = objControl.Name

            If mycheckTextBox Or mycheckMaskTextBox Or mycheckComboBox Then
              Dim myControl As Control = objControl
              Dim myNewValue As Object = Nothing
              Dim myOTyp As String = My.Settings.Item(VName).GetType.FullName
              Select Case myOTyp
                Case "System.String"
                  myNewValue = myControl.Text
                Case "System.Integer"
                  myNewValue = CInt(My_CDbl(myControl.Text))
                Case "System.Int32"
                  myNewValue = CInt(My_CDbl(myControl.Text))
                Case "System.Int64"
                  myNewValue = CLng(My_CDbl(myControl.Text))
                Case "System.Long"
                  myNewValue = CLng(My_CDbl(myControl.Text))
                Case "System.Double"
                  myNewValue = My_CDbl(myControl.Text)
                Case "System.Date"
                  myNewValue = CDate(myControl.Text)
                Case "System.Boolean"
                  myNewValue = CBool(My_CDbl(myControl.Text))
                Case "System.Byte"
                  myNewValue = CByte(My_CDbl(myControl.Text))
                Case Else
                  MsgBox("Save Settings - Unhandlet settings type")
              End Select
              My.Settings.Item(VName) = myNewValue
            End If

            If mycheckCheckBox Then
              Dim myControl As CheckBox = objControl
              ' Check boxes store their Checked state directly, with no type lookup.
              My.Settings.Item(VName) = myControl.Checked
            End If

          Next
        End If
      Next
    Next
    ' Sets the card's auto-close field only when a card object exists. Settings are persisted to
    ' disk before the registry write runs.
    If myDome.card IsNot Nothing Then myDome.card.Shutter_AutoClose_Events = 1
    My.Settings.Save()
    ' config regitry saving
    myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
  End Sub

  ''' <summary>
  ''' Writes the values currently shown on the form, not the store, as lines of the form name =
  ''' "value" under an [SC] section, after a [header] block. Check boxes are written as True or
  ''' False.
  ''' </summary>
  Public Sub Settings_Save_To_File(FileName As String)

    Dim sList As New List(Of String)
    Dim s As String = ""

    For Each Control As Control In TabControl1.Controls
      For Each Group As Control In Control.Controls
        If TypeOf Group Is GroupBox Then
          For Each objControl As Control In Group.Controls
            Dim mycheckIsAControl As Boolean = TypeOf objControl Is TextBox
            Dim mycheckIsMaskControl As Boolean = TypeOf objControl Is MaskedTextBox
            Dim mycheckIsComboControl As Boolean = TypeOf objControl Is ComboBox
            Dim mycheckIsCheckControl As Boolean = TypeOf objControl Is CheckBox

            Dim VName As String = objControl.Name
            Dim VText As String = ""

            If mycheckIsAControl Or mycheckIsMaskControl Or mycheckIsComboControl Then
              VText = objControl.Text
            End If
            If mycheckIsCheckControl Then
              Dim myControl As CheckBox = objControl
              VText = myControl.Checked
            End If

            If mycheckIsAControl Or mycheckIsMaskControl Or mycheckIsComboControl Or mycheckIsCheckControl Then
              s = VName & " = """ & VText & """" & vbNewLine
              sList.Add(s)
            End If
          Next
        End If
      Next
    Next

    ' Sorting by the full line orders entries by control name, so the file order does not depend
    ' on the order of the controls.
    sList.Sort()

    ' Passing append False replaces any existing file, and every later write appends.
    My.Computer.FileSystem.WriteAllText(FileName, "[header]" & vbNewLine, False)

    My.Computer.FileSystem.WriteAllText(FileName, "programm_name = ""MiveVia Driver""" & vbNewLine, True)
    My.Computer.FileSystem.WriteAllText(FileName, "programm_version = """ & myDome.getVersionNumber & """" & vbNewLine, True)
    My.Computer.FileSystem.WriteAllText(FileName, "file_name = """ & FileName & """" & vbNewLine, True)
    My.Computer.FileSystem.WriteAllText(FileName, "file_format_version = ""ver. 1.0""" & vbNewLine & vbNewLine, True)

    My.Computer.FileSystem.WriteAllText(FileName, "[SC]" & vbNewLine, True)

    For Each s In sList
      My.Computer.FileSystem.WriteAllText(FileName, s, True)
    Next
  End Sub

  ''' <summary>
  ''' Fills the form controls from the [SC] section of the given file, read through
  ''' myDome.m_Weather.ReadINI. It changes only the controls; the settings store stays unchanged
  ''' until SaveSettings runs.
  ''' </summary>
  Public Sub Settings_Load_From_File(FileName As String)

    Dim sList As New List(Of String)
    Dim s As String = ""

    For Each Control As Control In TabControl1.Controls
      For Each Group As Control In Control.Controls
        If TypeOf Group Is GroupBox Then
          For Each objControl As Control In Group.Controls
            Dim mycheckIsAControl As Boolean = TypeOf objControl Is TextBox
            Dim mycheckIsMaskControl As Boolean = TypeOf objControl Is MaskedTextBox
            Dim mycheckIsComboControl As Boolean = TypeOf objControl Is ComboBox
            Dim mycheckIsCheckControl As Boolean = TypeOf objControl Is CheckBox

            Dim VName As String = objControl.Name
            Dim VText As String = ""

            If mycheckIsAControl Or mycheckIsMaskControl Or mycheckIsComboControl Or mycheckIsCheckControl Then
              VText = myDome.m_Weather.ReadINI("SC", VName, FileName)

              ' A returned "None" leaves the control's current value in place.
              If VText <> "None" Then

                If mycheckIsAControl Or mycheckIsMaskControl Or mycheckIsComboControl Then
                  objControl.Text = VText
                End If
                If mycheckIsCheckControl Then
                  Dim myControl As CheckBox = objControl
                  ' Only the exact text "True", which Settings_Save_To_File writes for a checked
                  ' box, checks it. Any other text unchecks it.
                  myControl.Checked = VText = "True"
                End If

              End If
            End If
          Next
        End If
      Next
    Next
  End Sub


  ''' <summary>
  ''' Copies every stored setting into its matching control, then fills the derived revolutions
  ''' display. It clears zn_DefUpdated so the form starts unmodified.
  ''' </summary>
  Public Sub LoadSettings()
    For Each Control As Control In TabControl1.Controls
      For Each Group As Control In Control.Controls
        If TypeOf Group Is GroupBox Then
          For Each objControl As Control In Group.Controls
            Dim mycheckTextBox As Boolean = TypeOf objControl Is TextBox
            Dim mycheckMaskTextBox As Boolean = TypeOf objControl Is MaskedTextBox
            Dim mycheckComboBox As Boolean = TypeOf objControl Is ComboBox
            Dim mycheckCheckBox As Boolean = TypeOf objControl Is CheckBox

            Dim VName As String = objControl.Name

            If mycheckTextBox Or mycheckMaskTextBox Or mycheckComboBox Then
              objControl.Text = My.Settings.Item(VName)
            End If

            If mycheckCheckBox Then
              Dim myControl As CheckBox = objControl
              myControl.Checked = CBool(My.Settings.Item(VName))
            End If
          Next
        End If
      Next
    Next
    ' Must run after the loop because it reads the counts per 360 from the text box just loaded.
    ' The result is revolutions rounded to one decimal; for example, 9000 / 3600 gives 2.5.
    DomeWay_Counter.Text = System.Math.Round((myDome.DomeAzCounter_DomeWay / CInt(Def_DomeAzCounterFor360.Text)), 1)
    zn_DefUpdated = False
  End Sub

  ''' <summary>
  ''' Sets every setting to its declared default, converting the default to the type of the current
  ''' value, then saves the store. Unlike RestoreDefaultsSettings, it does not touch the form or
  ''' keep the card name and radius.
  ''' </summary>
  Public Sub Restore_Defaults_From_App_Settings()
    Dim s As Object
    Dim setting_name As Object
    Dim default_value As Object
    Dim otype As String
    For Each s In My.Settings.Properties
      setting_name = s.Name
      default_value = Nothing
      otype = My.Settings.Item(setting_name).GetType.FullName
      Select Case otype
        Case "System.String"
          default_value = s.DefaultValue.ToString
        Case "System.Integer"
          default_value = CInt(s.DefaultValue.ToString)
        Case "System.Int32"
          default_value = CInt(s.DefaultValue.ToString)
        Case "System.Int64"
          default_value = CLng(s.DefaultValue.ToString)
        Case "System.Long"
          default_value = CLng(s.DefaultValue.ToString)
        Case "System.Double"
          default_value = CDbl(s.DefaultValue)
        Case "System.Date"
          default_value = CDate(s.DefaultValue.ToString)
        Case "System.Boolean"
          default_value = CBool(s.DefaultValue.ToString)
        Case "System.Byte"
          default_value = CByte(s.DefaultValue.ToString)
        Case Else
          MsgBox("Save Settings - Unhandlet settings type")
      End Select
      My.Settings.Item(setting_name) = default_value
    Next
    My.Settings.Save()
  End Sub

#End Region

#Region "Config Form Tab Restore default values region"

  ''' <summary>
  ''' Chooses the input/output default routine by card type. Card types not listed leave everything
  ''' as it is. v09 and v10 share one routine, and v12 uses the _11 routine.
  ''' </summary>
  Private Sub RestoreDefaultSettings_InpOut(ByVal CardType As CardIo.TCardTypes)
    Select Case CardType
      Case CardIo.TCardTypes.stMiveViaUSBCard_Simulator
        RestoreDefaultsSettings_00_InpOut()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v09
        RestoreDefaultsSettings_10_InpOut()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v10
        RestoreDefaultsSettings_10_InpOut()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v12
        RestoreDefaultsSettings_11_InpOut()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v20
        RestoreDefaultsSettings_20_InpOut()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v201
        RestoreDefaultsSettings_30_InpOut()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v21
        RestoreDefaultsSettings_21_InpOut()
      Case CardIo.TCardTypes.stSeletek_PlatyPlus_RollOffRoof
        RestoreDefaultsSettings_Seletec_InpOut()
    End Select
  End Sub

  Public Sub RestoreDefaultsSettings(ByVal CardType As CardIo.TCardTypes)
    ' The card name and dome radius are captured before Reset because LoadSettings would overwrite
    ' both with defaults.
    Dim save_CardName As String = Def_Card_Name.Text
    Dim save_mydomeradius As String = Def_DomeRadius.Text

    My.Settings.Reset()

    LoadSettings()

    Def_Card_Name.Text = save_CardName
    Def_DomeRadius.Text = save_mydomeradius

    'Def_DomeAzCounterFor360
    Select Case Def_DomeRadius.Text
      Case 1500 'Dome radius = 1500mm so is Circumference = 9425mm
        Def_DomeAzCounterFor360.Text = CInt(3564 * 0.971)
      Case 2000 'Dome radius = 2000mm so is Circumference = 12566 mm
        Def_DomeAzCounterFor360.Text = CInt(4765 * 0.971)
      Case 2750 'Dome radius = 2750mm so is Circumference = 17278.75 mm
        Def_DomeAzCounterFor360.Text = CInt(6572 * 0.971)
      Case Else 'Dome radius = 1000mm so is Circumference = 6283 mm
        Def_DomeAzCounterFor360.Text = CInt(1144 * 0.971)
    End Select

    ' The card routine runs last, so its values override both the reset defaults and the
    ' radius-based counter. Unlisted types fall back to the _00 routine. Here v201 and v21 both
    ' use the _30 routine, while the input/output dispatch sends v21 to _21.
    Select Case CardType
      Case CardIo.TCardTypes.stMiveViaUSBCard_Simulator
        RestoreDefaultsSettings_00()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v09
        RestoreDefaultsSettings_10()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v10
        RestoreDefaultsSettings_10()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v11
        RestoreDefaultsSettings_11()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v12
        RestoreDefaultsSettings_12()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v20
        RestoreDefaultsSettings_20()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v201
        RestoreDefaultsSettings_30()
      Case CardIo.TCardTypes.stMiveViaUSBCard_v21
        RestoreDefaultsSettings_30()
      Case CardIo.TCardTypes.stSeletek_PlatyPlus_RollOffRoof
        RestoreDefaultsSettings_Seletec()
      Case Else
        RestoreDefaultsSettings_00()
    End Select
  End Sub

#End Region

End Class
