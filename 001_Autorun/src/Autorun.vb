''' <summary>
''' A disc menu form in which each button opens one fixed document, installer or folder, so that its
''' contents can be reached without browsing. All but two Click handlers do the same two steps: put
''' a path in a local variable and pass it to OpenFile. OpenFile is the one place that decides how a
''' path is launched on each platform. The exit handler closes the form instead, and the
''' driver-setup handler checks an absolute path before opening it. No state is shared between
''' handlers, and none depends on another, so buttons can be added or removed one at a time.
''' </summary>
Public Class Autorun


    ''' <summary>
    ''' Relative paths resolve against the process working directory, not the folder holding the
    ''' executable, so the menu only finds its files when started with the disc root as working
    ''' directory. Process.Start goes through the shell: a folder opens in Explorer, a document in
    ''' its associated program, and an .exe runs. A missing path, or a file type with no associated
    ''' program, makes Process.Start throw, and nothing here catches it, so every path below must
    ''' exist on the disc exactly as spelled. On Unix the shell opens no document or folder, so the
    ''' path, with '/' for '\', goes to the desktop's opener, xdg-open; a missing path throws there too.
    ''' </summary>
    Private Sub OpenFile(ByVal FileName As String)
        ' Only Unix takes this branch, and it ends with Exit Sub. Every other platform value falls
        ' through to the single shell launch at the end.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' Every caller spells paths with Windows separators. For example, "Dome\4M\Video"
            ' becomes "Dome/4M/Video", which the Unix file checks and xdg-open can resolve against
            ' the working directory.
            FileName = FileName.Replace("\", "/")
            ' Starting xdg-open succeeds whenever xdg-open itself exists, whatever path it is
            ' given. This explicit check is therefore the only way a missing path raises an
            ' exception in this process, in line with the Windows branch. A folder passes as well
            ' as a file, so the folder buttons and "." work here too.
            If Not IO.File.Exists(FileName) AndAlso Not IO.Directory.Exists(FileName) Then Throw New IO.FileNotFoundException("Cannot find the specified file", FileName)
            ' The path is wrapped in quotes so that a name containing spaces, such as the card
            ' manual's, reaches xdg-open as one argument. UseShellExecute is False because the
            ' program being started here is xdg-open itself, not the document.
            System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", """" & FileName & """") With {.UseShellExecute = False})
            Exit Sub
        End If
        ' The string is passed unchanged, so a relative path is resolved against the current
        ' working directory at the moment of the click.
        System.Diagnostics.Process.Start(FileName)
    End Sub

    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click

        ' Closing the form ends the menu. No cleanup is needed because no handler keeps anything
        ' open: every launched program runs on its own.
        Me.Close()

    End Sub

    Private Sub Button_3M_Dome_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_Dome_Manual.Click
        Dim File As String = "Dome\3M\Assembly_Instruction\MiveVia_Manual_EN_1.6.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_4M_Dome_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4M_Dome_Manual.Click
        Dim File As String = "Dome\4M\Assembly_Instruction\MiveVia_4M_Manual_EN_1.1.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_55M_Dome_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_55M_Dome_Manual.Click
        Dim File As String = "Dome\55M\Assembly_Instruction\MiveVia_Manual_55M_ver_1.3_EN.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Card_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Manual.Click
        Dim File As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Manual\MiveVia USB Card ver. 2.0 - Manual EN ver 2.2.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Browse_CD_ROM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Browse_CD_ROM.Click
        ' "." is the working directory itself. The same rule that resolves every relative path
        ' here therefore decides which folder this button shows.
        Dim CDname As String = "."

        OpenFile(CDname)
    End Sub

    Private Sub Button_Install_Instruction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Install_Instruction.Click
        Dim File As String = "Software\Software_installation_instructions_EN.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Install_Driver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Install_Driver.Click
        ' On Windows, an .exe passed to the shell runs directly, so this button starts the
        ' installer rather than showing it.
        Dim File As String = "Software\SolraVexDriver ver 5.0.0.07.exe"

        OpenFile(File)
    End Sub

    Private Sub Button_Driver_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Driver_Setup.Click
        ' This is the only absolute path in the form, so it does not depend on the working
        ' directory. It points to a location outside the disc.
        Dim File As String = "c:\MiveVia\Driver\setup.exe"
        ' FileExists is false for a missing file and also for a folder with this name. Either case
        ' shows the message below, so OpenFile is never reached with a path that would throw.
        If My.Computer.FileSystem.FileExists(File) Then
            OpenFile(File)
        Else
            ' The message only tells the user what to do. Nothing is opened or installed, and the
            ' click ends here.
            MsgBox("Please instal the driver into C:\mivevia directory")
        End If


    End Sub

    Private Sub Button_Driver_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Driver_Help.Click
        ' A .chm file needs a program associated with that file type. Without one, the shell
        ' launch throws, as the OpenFile comment describes.
        Dim File As String = "Software\Help_Files\MiveViaDomeDriverHelp.chm"

        OpenFile(File)
    End Sub

    Private Sub Button_Rotate_Limits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Rotate_Limits.Click
        Dim File As String = "Software\Documentation\Dome_Rotate_Limits_EN.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_MapPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_MapPoint.Click
        Dim File As String = "Software\Documentation\MapPoint_EN.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_3M_Manual_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_Manual_Photo.Click
        Dim Folder As String = "Dome\3M\Photo\Assembly_Instruction_Photo"

        OpenFile(Folder)
    End Sub

    Private Sub Button_3M_Additional_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_Additional_Photo.Click
        Dim Folder As String = "Dome\3M\Photo\Additional_photos"

        OpenFile(Folder)
    End Sub

    Private Sub Button_3M_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_Video.Click
        Dim Folder As String = "Dome\3M\Video"

        OpenFile(Folder)
    End Sub

    Private Sub Button_4M_Manual_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4M_Manual_Photo.Click
        Dim Folder As String = "Dome\4M\Photo\Assembly_Instruction_Photo"

        OpenFile(Folder)
    End Sub

    Private Sub Button_4M_Additional_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4M_Additional_Photo.Click
        ' The Sample_4M button opens this same folder, so renaming the folder on disc means
        ' changing both handlers.
        Dim Folder As String = "Dome\4M\Photo\Jan_Novak_observatory_building_pictures"

        OpenFile(Folder)
    End Sub

    Private Sub Button_4M_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4M_Video.Click
        Dim Folder As String = "Dome\4M\Video"

        OpenFile(Folder)
    End Sub

    Private Sub Button_55M_Manual_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_55M_Manual_Photo.Click
        Dim Folder As String = "Dome\55M\Photo\Assembly_Instruction_Photo"

        OpenFile(Folder)
    End Sub

    Private Sub Button_55M_Additional_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_55M_Additional_Photo.Click
        Dim Folder As String = "Dome\55M\Photo\Additional_Photo"

        OpenFile(Folder)
    End Sub

    Private Sub Button_55M_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_55M_Video.Click
        Dim Folder As String = "Dome\55M\Video"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Card_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Photo.Click
        Dim Folder As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Photo"

        OpenFile(Folder)
    End Sub

    ''' <summary>
    ''' The Handles clause wires this handler to Button_Card_PlugAndPlay_Photo, whatever the
    ''' handler's own name is. Renaming the control means updating that clause, not this name.
    ''' </summary>
    Private Sub Button_Card_PlugAndPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_PlugAndPlay_Photo.Click
        ' The wiring diagram buttons further down open PDFs inside this folder, so moving the
        ' folder breaks those buttons as well.
        Dim Folder As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Plug_And_Play_Wiring_For_2.0_Card"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Card_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Video.Click
        Dim Folder As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Video"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Building_Plans_3M_Ground_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_3M_Ground_A.Click
        Dim File As String = "Dome_Buildings_Plans\Dome_3M\MiveVia_Obserwatory_Project_01a.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Building_Plans_3M_Ground_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_3M_Ground_B.Click
        Dim File As String = "Dome_Buildings_Plans\Dome_3M\MiveVia_Obserwatory_Project_01b.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Building_Plans_3M_Tower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_3M_Tower.Click
        Dim File As String = "Dome_Buildings_Plans\Dome_3M\MiveVia_Observatory_TOWER_TYPE.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Building_Plans_3M_School_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_3M_School.Click
        Dim File As String = "Dome_Buildings_Plans\Dome_3M\MiveVia_Observatory_SCHOOL_TYPE.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Building_Plans_4M_Tower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_4M_Tower.Click
        Dim File As String = "Dome_Buildings_Plans\Dome_4M\4M_Tower.pdf"

        OpenFile(File)
    End Sub

    ''' <summary>
    ''' This handler is bound to the _A button through Handles, even though its name has no _A
    ''' suffix. The _B button has its own handler below.
    ''' </summary>
    Private Sub Button_Building_Plans_55M_AstroCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_55M_AstroCenter_A.Click
        Dim File As String = "Dome_Buildings_Plans\Dome_55M\55M_Dome_Visualisation.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Building_Plans_55M_AstroCenter_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_55M_AstroCenter_B.Click
        Dim File As String = "Dome_Buildings_Plans\Dome_55M\55M_Dome_Plans_For_Architects.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Card_PlugAndPlay_Diagram_55M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_PlugAndPlay_Diagram_55M.Click
        Dim File As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Plug_And_Play_Wiring_For_2.0_Card\MiveVia_USB_Card_v2.0_PlugAndPlay_For_55M_Dome.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Card_PlugAndPlay_Diagram_3M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_PlugAndPlay_Diagram_3M.Click
        Dim File As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Plug_And_Play_Wiring_For_2.0_Card\MiveVia_USB_Card_v2.0_PlugAndPlay_For_3M_V3_Dome.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Sample_3M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sample_3M.Click
        Dim Folder As String = "Dome\3M\Photo\3M_Dome_Building"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Sample_4M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sample_4M.Click
        Dim Folder As String = "Dome\4M\Photo\Jan_Novak_observatory_building_pictures"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Sample_55M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sample_55M.Click
        Dim Folder As String = "Dome\55M\Photo\Dome_No_5"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Dimention_3M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_3M.Click
        Dim File As String = "Dome\3M\Assembly_Instruction\MiveVia_3M_Dimentions.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Dimention_4M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_4M.Click
        Dim File As String = "Dome\4M\Assembly_Instruction\MiveVia_4M_Dimentions.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Dimention_55M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_55M.Click
        Dim File As String = "Dome\55M\Assembly_Instruction\MiveVia_55M_Dimentions.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Dimention_Compare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_Compare.Click
        ' This file sits at the root of the Dome folder rather than under one size's folder, and
        ' its name contains spaces, which OpenFile passes through intact on both platforms.
        Dim File As String = "Dome\MiveVia 55M 4M 3M dimentions compare.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Card_Heating_System_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Heating_System_Photo.Click
        Dim Folder As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System"

        OpenFile(Folder)
    End Sub

    ''' <summary>
    ''' This handler is bound to the 2_1 diagram button. It opens the v2.1 PDF, which is kept in the
    ''' same USB_Card_2_0 folder as the v2.0 diagram opened at the end of this class.
    ''' </summary>
    Private Sub Button_Card_Heating_System_Diagram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Heating_System_Diagram_2_1.Click
        Dim File As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System\MiveVia_USB_Card_v2.1_Heating_System_ver_1.1.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Card_Heating_System_Photo_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Heating_System_Photo_Add.Click
        ' The folder name must match the disc exactly as written here, including its spelling.
        ' Otherwise the shell launch throws.
        Dim Folder As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System_Additional_Poto"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Scripts_Guide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Scripts_Guide.Click
        Dim File As String = "Software\Documentation\Scripts_Guide_ENG.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_Roll_Off_Roof_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Roll_Off_Roof.Click
        Dim File As String = "Software\Documentation\RollOfRoof_observatory_EN.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_3M_V3_Dome_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_V3_Dome_Manual.Click
        ' The 3M_V3 buttons use their own "Dome\3M_V3" tree, parallel to "Dome\3M", so each
        ' version's manual, photos and video are kept apart.
        Dim File As String = "Dome\3M_V3\Assembly_Instruction\MiveVia_Manual_3_0_EN.pdf"

        OpenFile(File)
    End Sub

    Private Sub Button_3M_V3_Manual_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_V3_Manual_Photo.Click
        Dim Folder As String = "Dome\3M_V3\Photo\Assembly_Instruction_Photo"

        OpenFile(Folder)

    End Sub

    Private Sub Button_3M_V3_Additional_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_V3_Additional_Photo.Click
        Dim Folder As String = "Dome\3M_V3\Photo\Additional_Photos"

        OpenFile(Folder)
    End Sub

    ''' <summary>
    ''' The double underscore appears in both the handler and the control name, and the Handles
    ''' clause must keep it for the click to reach this handler.
    ''' </summary>
    Private Sub Button_3M__V3_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M__V3_Video.Click
        Dim Folder As String = "Dome\3M_V3\Video"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Sample_3M_V3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sample_3M_V3.Click
        Dim Folder As String = "Dome\3M_V3\Photo\3M_V3_Dome_Building"

        OpenFile(Folder)
    End Sub

    Private Sub Button_Card_Heating_System_Diagram_2_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Heating_System_Diagram_2_0.Click
        ' This PDF shares its folder with the v2.1 heating diagram. The two buttons differ only in
        ' which file name they pass to OpenFile.
        Dim File As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System\MiveVia_USB_Card_v2.0_Heating_System.pdf"

        OpenFile(File)
    End Sub
End Class
