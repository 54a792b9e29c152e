''' <summary>
''' Shows an about dialog that, on load, fills its caption and labels from the application's
''' assembly information and from the shared myDome object, adding hardware lines only when a card
''' is reported present. myDome must be assigned before the form loads, since its version is read
''' unconditionally. Each link and button handler first asks
''' Dome_TopLevel_Command.Open_With_Desktop_Opener to open a fixed web address and stops if that
''' returns True. Otherwise it builds a command line from the Program Files folder, a browser
''' executable path and the same address, and runs it with Shell.
''' </summary>
Public NotInheritable Class MiveViaAboutBox

#Region "Form Events"

    Private Sub MiveViaAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set the title of the form.
        Dim ApplicationTitle As String
        ' An empty Title attribute falls back to the assembly name with anything after its last
        ' dot removed, so an assembly named Dome.Driver gives the caption "About Dome".
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", ApplicationTitle)

        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        ' The version shown comes from myDome rather than from the assembly's own version
        ' attribute.
        Me.LabelVersion.Text = "Ver. " & myDome.getVersionNumber()

        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description

        ' When no card is detected, these three labels keep whatever text they were given at
        ' design time.
        If Dome_TopLevel_Command.MiveViaUSB_cardExists_Top(myDome.card) = True Then
            ' Main and rotary firmware versions share one label, separated by a vertical bar.
            Me.Label_FirmwareVersion.Text = "Card Firmware ver. Main: " & myDome.card.CardVersionFirmware & " | Rotary: " & myDome.card.CardVersionFirmwareRotary
            Me.Label_DllVersion.Text = "Card Dll ver.: " & myDome.card.CardVersionDll
            Me.Label_FTDIName.Text = "FTDI Card Name: " & myDome.card.FTDIDeviceName
        End If


    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

#End Region

    Private Sub AscomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AscomButton.Click
        ' A True result means the address was already handed off, so the direct browser launch
        ' below is skipped; False falls through to it.
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://ascom-standards.org/") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        ' The Program Files folder is resolved at run time rather than hard-coded, so the fallback
        ' follows the machine's actual install location.
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        ' The executable path and the address are joined with a single space into one command
        ' string, which Shell splits into program and argument.
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://ascom-standards.org/"
        ' The browser window opens maximized and takes focus; if the executable is not found,
        ' Shell raises an exception that this handler does not catch.
        Shell(fullname, vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' Follows the same open-then-fallback pattern as the button handler above, with its own fixed
    ''' address.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_CCD_AutoPilot.LinkClicked
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://www.ccdware.com/products/ccdap5/") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://www.ccdware.com/products/ccdap5/"
        Shell(fullname, vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' Same pattern as the button handler, for another fixed address.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_TheSkyX.LinkClicked
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://www.bisque.com/sc/pages/TheSkyX-Professional-Edition.aspx") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://www.bisque.com/sc/pages/TheSkyX-Professional-Edition.aspx"
        Shell(fullname, vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' Uses exactly the same address as the Link_TheSkyX handler, so both links lead to one page.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_TheSky6.LinkClicked
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://www.bisque.com/sc/pages/TheSkyX-Professional-Edition.aspx") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://www.bisque.com/sc/pages/TheSkyX-Professional-Edition.aspx"
        Shell(fullname, vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' Same open-then-fallback pattern, with a different fixed address.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_AAG.LinkClicked
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://lunatico.es/site/ourproducts/aag-cloudwatcher.html") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://lunatico.es/site/ourproducts/aag-cloudwatcher.html"
        Shell(fullname, vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' Shares its address with AscomButton_Click, so the button and this link open the same page.
    ''' </summary>
    Private Sub Link_ASCOM_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_ASCOM.LinkClicked
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://ascom-standards.org/") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://ascom-standards.org/"
        Shell(fullname, vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' Same pattern; the address appears twice below and both copies must be edited together.
    ''' </summary>
    Private Sub Link_CDC_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_CDC.LinkClicked
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://www.ap-i.net/skychart/en/start/") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://www.ap-i.net/skychart/en/start/"
        Shell(fullname, vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' This address has no trailing slash, unlike most of the others, and is passed through
    ''' unchanged.
    ''' </summary>
    Private Sub Link_ACP_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_ACP.LinkClicked
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://acp.dc3.com") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://acp.dc3.com"
        Shell(fullname, vbMaximizedFocus)
    End Sub

    ''' <summary>
    ''' Like every handler here, it tries the opener helper first and falls back to the direct
    ''' browser launch only when that returns False.
    ''' </summary>
    Private Sub Link_Audele_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Audele.LinkClicked
        If Dome_TopLevel_Command.Open_With_Desktop_Opener("http://www.audela.org/") Then Exit Sub
        Dim mydrive As String
        Dim fullname As String
        mydrive = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
        fullname = mydrive + "\Internet Explorer\iexplore.exe http://www.audela.org/"
        Shell(fullname, vbMaximizedFocus)
    End Sub


End Class
