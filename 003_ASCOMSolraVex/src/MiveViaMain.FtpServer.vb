Imports System.IO
Imports ASCOM.Astrometry
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities
Imports ASCOM
Imports ZedGraph
Imports ASCOM.SolraVex.USBController_Commands
Imports ASCOM.SolraVex.Dome_TopLevel_Command
Imports System


Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

#Region "FTP Server Operations"

    ''' <summary>
    ''' Downloads the command file named in settings from the FTP server and, when it holds text,
    ''' hands that text to a DomeLS object obtained through GetObject, then logs it; every failure
    ''' is swallowed, so a bad connection or a bad command simply does nothing this call.
    ''' </summary>
    Private Sub Ftp_Server_Commands_Porcessor()
        'Puropuse: Check if there is command on the FTP server, if yes execute the command
        Dim FtpServerCommandString As String
        Dim FtpSeverCommandFile As String
        Dim FtpServerAddresUri As Uri
        Dim FtpServerUsername As String
        Dim FtpServerPassword As String

        Try
            ' Starting empty means a failed download, caught by the inner Try, leaves the empty
            ' string, which the check below treats as no command.
            FtpServerCommandString = ""
            FtpSeverCommandFile = My.Settings.Def_Ftp_Server_Command_FileName
            FtpServerAddresUri = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, FtpSeverCommandFile)
            FtpServerUsername = My.Settings.Def_Ftp_Server_UserName
            FtpServerPassword = My.Settings.Def_Ftp_Server_Password
            Try
                FtpServerCommandString = Ftp_Get_String_From_File_On_FTP_Server(FtpServerAddresUri, FtpServerUsername, FtpServerPassword)
            Catch ex As Exception

            End Try

            ' An empty command file and a failed read are handled alike: nothing is sent to the
            ' dome and nothing is logged.
            If FtpServerCommandString <> "" Then
                Dim DomeLSFTPServerCommand = GetObject("", "ASCOM.SolraVex.DomeLS")
                DomeLSFTPServerCommand.CommandString(FtpServerCommandString)
                ' Each log entry is the current date and time, a semicolon, then the command text
                ' exactly as downloaded.
                myDome.log.FreeLogAdd("c:\MiveVia\FtpCommands.txt", Now() & ";" & FtpServerCommandString & vbCrLf)
                'Reset the variable
                DomeLSFTPServerCommand = Nothing
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes each enabled image to a local JPG and uploads it. These are the same three file names
    ''' the HTML conversion tags with a time query string, so the page links to these files.
    ''' </summary>
    Private Sub FTP_Server_Upload_DomeStatus_Images()
        Dim FtpServerAddressUriImgDomeStatus As Uri
        Dim FtpServerAddressUriImgSkyCondition As Uri
        Dim FtpServerAddressUriImgDomeRadar As Uri
        Dim FtpFileNameDomeStatus As String
        Dim FtpFileNameSkyCondition As String
        Dim FtpFileNameDomeRadar As String

        Dim FtpServerUsername As String
        Dim FtpServerPassword As String
        Dim FtpImgDirectoryOnLocalPC As String

        ' The images are written into the template's folder; when the template path yields no
        ' parent directory, the current working directory is used instead.
        FtpImgDirectoryOnLocalPC = My.Computer.FileSystem.GetParentPath(My.Settings.Def_Ftp_Server_HTML_Template_FileName)
        If FtpImgDirectoryOnLocalPC = "" Then
            FtpImgDirectoryOnLocalPC = CurDir()
        End If
        ' The separator is added once here so the file names below can be appended directly.
        FtpImgDirectoryOnLocalPC = FtpImgDirectoryOnLocalPC & IO.Path.DirectorySeparatorChar

        FtpFileNameDomeStatus = FtpImgDirectoryOnLocalPC & "Dome_Status_Img.jpg"
        FtpFileNameSkyCondition = FtpImgDirectoryOnLocalPC & "Sky_Condition_Img.jpg"
        FtpFileNameDomeRadar = FtpImgDirectoryOnLocalPC & "Dome_Radar_Img.jpg"

        FtpServerUsername = My.Settings.Def_Ftp_Server_UserName
        FtpServerPassword = My.Settings.Def_Ftp_Server_Password

        If My.Settings.Def_Ftp_Server_HTML_Export_DomeState_JPG = True Then
            Try
                ' The flag is raised before the local write and lowered after the upload. If
                ' either step throws, the reset inside this Try is skipped and the flag stays True
                ' until the final reset at the end of the method.
                Local_Img_Export_InProgress = True
                'Export the image to the local drive
                FTP_Write_Img_To_Local_File(FtpFileNameDomeStatus, Local_Dome_Status_Image)
                FtpServerAddressUriImgDomeStatus = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, FtpFileNameDomeStatus)
                Ftp_Write_JPG_File_OnServer(FtpServerAddressUriImgDomeStatus, FtpServerUsername, FtpServerPassword, FtpFileNameDomeStatus)
                'Void taking and exporting img at the same time exporting img of the screen
                Local_Img_Export_InProgress = False
            Catch ex As Exception
            End Try
        End If
        If My.Settings.Def_Ftp_Server_HTML_Export_SkyCondition_JPG = True Then
            Try
                Local_Img_Export_InProgress = True
                'Export the image to the local drive
                Local_Sky_Condition_Image = Draw_SkyCondition(PictureBox_SkyCondition)
                FTP_Write_Img_To_Local_File(FtpFileNameSkyCondition, Local_Sky_Condition_Image)
                FtpServerAddressUriImgSkyCondition = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, FtpFileNameSkyCondition)
                Ftp_Write_JPG_File_OnServer(FtpServerAddressUriImgSkyCondition, FtpServerUsername, FtpServerPassword, FtpFileNameSkyCondition)
                'Void taking and exporting img at the same time exporting img of the screen
                Local_Img_Export_InProgress = False

            Catch ex As Exception
            End Try
        End If
        If My.Settings.Def_Ftp_Server_HTML_Export_DomeRadar_JPG = True Then
            Try
                Local_Img_Export_InProgress = True
                'Export the image to the local drive
                FTP_Write_Img_To_Local_File(FtpFileNameDomeRadar, Local_Dome_Radar_Image)
                FtpServerAddressUriImgDomeRadar = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, FtpFileNameDomeRadar)
                Ftp_Write_JPG_File_OnServer(FtpServerAddressUriImgDomeRadar, FtpServerUsername, FtpServerPassword, FtpFileNameDomeRadar)
                'Void taking and exporting img at the same time exporting img of the screen
                Local_Img_Export_InProgress = False

            Catch ex As Exception
            End Try
        End If
        ' Clears the flag even when an export threw and skipped its own reset, so a failed upload
        ' never leaves it stuck.
        Local_Img_Export_InProgress = False
    End Sub

    ''' <summary>
    ''' Writes the current dome action to the status log file first, then uploads that same file, so
    ''' the server copy reflects the state at this call; any failure in either step is swallowed.
    ''' </summary>
    Private Sub FTP_Server_Upload_Dome_Status_File()
        Try
            myDome.log.CurrentStatus_Write_To_File(myDome.DomeAction)

            Dim FtpServerAddressUri As Uri
            Dim FtpServerUsername As String
            Dim FtpServerPassword As String

            'Upload the file
            FtpServerAddressUri = Ftp_Get_Server_Addres(My.Settings.Def_Ftp_Server_Address, myDome.log.GetCurrentStatusLogFileName)
            FtpServerUsername = My.Settings.Def_Ftp_Server_UserName
            FtpServerPassword = My.Settings.Def_Ftp_Server_Password

            Ftp_Write_Txt_File_OnServer(FtpServerAddressUri, FtpServerUsername, FtpServerPassword, myDome.log.GetCurrentStatusLogFileName)
        Catch ex As Exception

        End Try


    End Sub


#End Region

End Class
