' Runs the configuration window's open and close sequence. On load it refuses to open while the
' dome is busy, loads settings from the ASCOM profile (or writes defaults when none is
' registered), pauses an online card, unlocks or locks controls by card and telescope state, and
' hooks input controls to a shared dirty flag. On close it copies the rotation range to the card,
' checks limits, offers a save when that flag is set, and runs the card check unless calibrating.
' Both close paths clear myDome.ConfigForm; st_emergency_exit links a refused load to its close.
Imports System.Windows.Forms
Imports CardIo.TCardTypes
Imports System.ComponentModel


Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read from the stored settings on every access rather than from myDome.card.
    ''' </summary>
    Public ReadOnly Property SelectedCardType() As CardIo.TCardTypes     'Get active cardType
        Get
            SelectedCardType = Dome_TopLevel_Command.GetCardTypeFromSettings_Top()
        End Get
    End Property


    Private Sub Config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Set by Config_Load when the dome was busy. That close skips the card update, limit
        ' check, save prompt and card check. The flag is cleared so the next close runs normally,
        ' and myDome.ConfigForm so that the window can be opened again.
        If st_emergency_exit = True Then
            st_emergency_exit = False
            myDome.ConfigForm = Nothing
            Exit Sub
        End If

        If Not (myDome.card Is Nothing) Then

            ' Text that CDbl cannot convert raises an exception here, which ends the handler
            ' before the save prompt and before ConfigForm is cleared.
            myDome.card.Rotate_Range_To = CDbl(Def_Rotate_Range_To.Text)
            myDome.card.Rotate_Range_From = CDbl(Def_Rotate_Range_From.Text)

        End If

        Validate_Limits()

        ' The flag is only set by DefUpdated through the handlers attached in Config_Load.
        ' Choosing Cancel skips SaveSettings, but the form still closes because e.Cancel is never
        ' set.
        If zn_DefUpdated = True Then
            If MsgBox("Save Settings?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                SaveSettings()
            End If
        End If

        ' Both calibration modes must be absent. The card paused in Config_Load is passed to
        ' MiveViaUSB_cardExists_Top only outside calibration.
        If myDome.Mode <> CardIo.TAction.Dome_Calibrate And myDome.Mode <> CardIo.TAction.Dome_Calibrate_Motor_Inertia Then
            Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(myDome.card)
        End If

        myDome.ConfigForm = Nothing
    End Sub


    Private Sub Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any mode other than DomeDoNothing aborts the load. The flag makes the close that follows
        ' skip its normal steps.
        If Not (myDome.Mode = CardIo.TAction.DomeDoNothing) Then
            MsgBox("Stop all dome operations before open Config window", MsgBoxStyle.Information)
            st_emergency_exit = True
            Me.Close()
            Exit Sub
        End If

        Dome_TopLevel_Command.Form_Location_Point_Set(Me, Dome_TopLevel_Command.FormNameId.MiveViaConfig)

        'HELP CONCEPT
        HelpProvider1.HelpNamespace = myDome.HelpFileName

        ' With no registered profile, defaults are restored, saved to My.Settings and written to
        ' the registry. LoadSettings is only called in the other branch.
        If Not myDome.AscomProfileIsRegistered() Then
            myDome.RestoreMyDefaultsSettings()
            My.Settings.Save()

            myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selSave)
        Else
            myDome.Config_Read_Write_to_Registry(myDome.TReadWriteSelector.selLoad)
            LoadSettings()
        End If

        ' A zero counter value becomes 360 before the form is shown. The comparison relies on VB
        ' converting the text to a number.
        If Def_DomeAzCounterFor360.Text = 0 Then Def_DomeAzCounterFor360.Text = 360

        If Not (myDome.card Is Nothing) Then
            If (myDome.card.CardExists) Then    'Card is online
                ' Communication with an online card is stopped for as long as the form is open.
                myDome.card.SafeCommunication_Stop()

                ' The relay and sensor role groups are enabled only for these five USB card types.
                ' Other cards leave them in their designer state.
                If myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v11 Or
                myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v12 Or
                myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v20 Or
                myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v21 Or
                myDome.card.CardType = CardIo.TCardTypes.stMiveViaUSBCard_v201 Then

                    GroupBox_RelaysRole.Enabled = True
                    GroupBox_SensorRole.Enabled = True
                End If
            End If

        End If

        If Not (myDome.Global_Telescope Is Nothing) Then
            ' While a telescope is connected, its type, park sensor, park method and scope
            ' selection cannot be changed.
            If (myDome.Global_Telescope.Connect) Then    'Telescope Is Connected
                Def_Telescope_Type.Enabled = False
                Def_TelescopeParkSensorType.Enabled = False
                Def_TelescopeParkMethod.Enabled = False

                ButtonSelectScope.Enabled = False
            End If
        End If

        ' Handlers are attached after the settings are loaded, so filling the controls does not
        ' mark the form as changed. The walk reaches tab pages, their direct children, and one
        ' level inside group boxes. Deeper controls, and checkboxes placed directly on a page, get
        ' no handler. TextBoxes use ModifiedChanged, masked boxes and combos use TextChanged, and
        ' checkboxes use CheckedChanged.
        For Each ctrl As Control In TabControl1.Controls
            For Each Ctr_Two As Control In ctrl.Controls
                Dim IsTextBox As Boolean = TypeOf Ctr_Two Is TextBox
                Dim IsMaskedTextBox As Boolean = TypeOf Ctr_Two Is MaskedTextBox
                Dim IsCombobox As Boolean = TypeOf Ctr_Two Is ComboBox
                Dim IsGroupbox As Boolean = TypeOf Ctr_Two Is GroupBox

                If (IsTextBox) Then
                    Dim ctr_text As TextBox = CType(Ctr_Two, TextBox)
                    AddHandler ctr_text.ModifiedChanged, AddressOf DefUpdated
                End If

                If (IsMaskedTextBox) Then
                    Dim ctr_masked As MaskedTextBox = CType(Ctr_Two, MaskedTextBox)
                    AddHandler ctr_masked.TextChanged, AddressOf DefUpdated
                End If

                If (IsCombobox) Then
                    Dim ctr_combo As ComboBox = CType(Ctr_Two, ComboBox)
                    AddHandler ctr_combo.TextChanged, AddressOf DefUpdated
                End If

                If (IsGroupbox) Then

                    For Each Ctr_Three As Control In Ctr_Two.Controls
                        Dim IsGroupTextBox As Boolean = TypeOf Ctr_Three Is TextBox
                        Dim IsGroupMaskedTextBox As Boolean = TypeOf Ctr_Three Is MaskedTextBox
                        Dim IsGroupCombobox As Boolean = TypeOf Ctr_Three Is ComboBox
                        Dim IsCheckbox As Boolean = TypeOf Ctr_Three Is CheckBox

                        If (IsGroupTextBox) Then
                            Dim ctr_text As TextBox = CType(Ctr_Three, TextBox)
                            AddHandler ctr_text.ModifiedChanged, AddressOf DefUpdated
                        End If

                        If (IsGroupMaskedTextBox) Then
                            Dim ctr_masked As MaskedTextBox = CType(Ctr_Three, MaskedTextBox)
                            AddHandler ctr_masked.TextChanged, AddressOf DefUpdated
                        End If

                        If (IsGroupCombobox) Then
                            Dim ctr_combo As ComboBox = CType(Ctr_Three, ComboBox)
                            AddHandler ctr_combo.TextChanged, AddressOf DefUpdated
                        End If

                        If (IsCheckbox) Then
                            Dim ctr_check As CheckBox = CType(Ctr_Three, CheckBox)
                            AddHandler ctr_check.CheckedChanged, AddressOf DefUpdated
                        End If


                    Next

                End If



            Next
        Next


        Daily_Script_Display_Planet_Value()

    End Sub


    ''' <summary>
    ''' Saves the main form's position, when the main form exists, and this form's position. It has
    ''' no Handles clause, so it runs only when called explicitly.
    ''' </summary>
    Private Sub Config_Closing()
        If Not (myDome.MiveViaMainForm Is Nothing) Then
            Dome_TopLevel_Command.Form_Location_Point_Save(myDome.MiveViaMainForm, Dome_TopLevel_Command.FormNameId.MiveViaMain)
        End If
        Dome_TopLevel_Command.Form_Location_Point_Save(Me, Dome_TopLevel_Command.FormNameId.MiveViaConfig)

    End Sub


    ''' <summary>
    ''' Shared by every attached control. Nothing in this class resets the flag after a save.
    ''' </summary>
    Private Sub DefUpdated(ByVal sender As Object, ByVal e As System.EventArgs)
        zn_DefUpdated = True
    End Sub

End Class
