Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Net
Imports System.ComponentModel
Public Class DrataLix

    ''' <summary>
    ''' Download state shared by the worker thread and the wait loop in StartDownload; the loop
    ''' keeps waiting only while this is downloading or the worker is still busy.
    ''' </summary>
    Public Enum DownloadStates As Integer
        do_nothing
        downloading
        downloading_error
    End Enum

    Public Delegate Sub ChangeTextsSafe(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double, ByVal TotalFiles As Integer, ByVal FileNumber As Integer)
    Public Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)


    Dim downloadState As DownloadStates = DownloadStates.do_nothing
    ''' <summary>
    ''' Holds the Download folder while StartDownload prepares it, then the full target path of the
    ''' current file, which the worker opens for writing.
    ''' </summary>
    Dim whereToSave As String = ""
    Dim DownloadFileName As String = ""

    ''' <summary>
    ''' File names read once at form load from the FTP listing; the same list drives both
    ''' downloading and installing.
    ''' </summary>
    Dim FileList As List(Of String)
    Dim FileNumber As Integer = 0
    ''' <summary>
    ''' Cleared by a cancelled or failed download; Install is enabled after the run only if it is
    ''' still True.
    ''' </summary>
    Dim allDowloadedFilesIsOK As Boolean = True
    Dim st_DownloadSuccessful As String = "Successfully downloaded"

    Dim http_version_Info As String = My.Settings.Version_Info_Url


    ' \\/\\/\\/\\/\\/\\/\\/\\  Installation Routines \\/\\/\\/\\/\\/\\/\\/\\/\\/

    Private Sub mainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Install stays disabled until a download run finishes with every file OK.
        Label4.Text = ""
        TextBox_WhatsNew.Text = ""
        ReadInfo()

        Btn_Install.Enabled = False
        FileList = GetUpdateFileList()
        Label7.Text = "Files to download: " + FileList.Count.ToString
    End Sub

    ''' <summary>
    ''' Deletes only files directly inside Path, so stale copies from an earlier run cannot be
    ''' installed; subfolders are left alone.
    ''' </summary>
    Private Sub ClearDownloadDirectory(ByVal Path As String)
       For Each FileName As String _
          In My.Computer.FileSystem.GetFiles _
          (Path)
          My.Computer.FileSystem.DeleteFile(FileName)
       Next
   End Sub


    Private Sub StartDownload()

        Btn_Install.Enabled = False
        ' Each download starts as good, so a new try after a cancelled or failed one can enable
        ' Install again.
        allDowloadedFilesIsOK = True

        whereToSave = My.Application.Info.DirectoryPath + "\Download"

        If Not My.Computer.FileSystem.DirectoryExists( _
            whereToSave) Then
            My.Computer.FileSystem.CreateDirectory(whereToSave)
        End If

        ' Shows and repaints the form before the blocking loop below, which then keeps the UI
        ' alive through DoEvents.
        Me.Show()
        Me.Refresh()
        ClearDownloadDirectory(whereToSave)

        Try
            For Each fileN As String In FileList
                btnCancel.Enabled = True
                FileNumber += 1
                ' The worker reads DownloadFileName and whereToSave, so both must be set before
                ' RunWorkerAsync starts it.
                DownloadFileName = fileN

                Label5.Text = "Downloading: " + fileN
                whereToSave = My.Application.Info.DirectoryPath + "\Download\" + fileN

                downloadState = DownloadStates.downloading

                BackgroundWorker1.RunWorkerAsync()

                ' Pumps messages until DownloadComplete, invoked from the worker, moves the state
                ' off downloading and the worker has finished; only then can the next file start.
                While (downloadState = DownloadStates.downloading) Or _
                        BackgroundWorker1.IsBusy
                    Application.DoEvents()
                End While
                BackgroundWorker1.CancelAsync()
            Next
        Catch ex As Exception
            BackgroundWorker1.CancelAsync()
        End Try

        ' With an empty FileList the loop does nothing and Install is enabled at once.
        If allDowloadedFilesIsOK Then
            Btn_Install.Enabled = True
        End If


    End Sub

     
    ''' <summary>
    ''' Asks the FTP server for a bare directory listing and treats each returned line as one file
    ''' name; any error is swallowed and whatever was read so far, possibly nothing, is returned.
    ''' </summary>
    Public Function GetUpdateFileList() As List(Of String)
        Dim list As New List(Of String)
        Dim line As String

        Dim uriBuilder As New UriBuilder(My.Settings.Ftp_Address)
        Dim user As String = My.Settings.Ftp_User
        Dim password As String = My.Settings.Ftp_Password
        Try
            Dim request As FtpWebRequest = WebRequest.Create(uriBuilder.Uri)

            request.Credentials = New NetworkCredential(user, password)
            request.KeepAlive = False
            request.Method = WebRequestMethods.Ftp.ListDirectory

            Dim reader As StreamReader = New StreamReader(request.GetResponse().GetResponseStream())

            line = reader.ReadLine()
            While (Not line Is Nothing)
                list.Add(line)
                line = reader.ReadLine()
            End While

            reader.Close()
        Catch ex As Exception

        End Try
        Return (list)
    End Function


    ''' <summary>
    ''' Copies each downloaded file over the one in the application folder and deletes it from
    ''' Download; the first failure shows a message and returns False, leaving files already copied
    ''' in place.
    ''' </summary>
    Private Function InstallFiles() As Boolean

        Dim Path As String = My.Application.Info.DirectoryPath + "\Download"
        Dim PathTo As String = My.Application.Info.DirectoryPath

        For Each fileN As String In FileList
            Try
                Dim source As Object = Path + "\" + fileN
                Dim dest As Object = PathTo + "\" + fileN
                My.Computer.FileSystem.CopyFile(source, dest, True)

                My.Computer.FileSystem.DeleteFile(source)
            Catch ex As Exception
                MsgBox("Cannot install " + fileN + vbCrLf + ex.Message, MsgBoxStyle.Critical, "Install new version")
                Return False
            End Try

        Next
        Return True
    End Function

    ''' <summary>
    ''' Runs on the UI thread through Invoke; a cancelled result sets downloading_error, which still
    ''' ends the wait loop in StartDownload.
    ''' </summary>
    Public Sub DownloadComplete(ByVal cancelled As Boolean)
        btnDownload.Enabled = True
        btnCancel.Enabled = False
        downloadState = DownloadStates.do_nothing
        If cancelled Then
            downloadState = DownloadStates.downloading_error
            allDowloadedFilesIsOK = False
            Label4.Text = "Cancelled"
        Else
            Label4.Text = st_DownloadSuccessful
        End If
        ProgressBar1.Value = 0
        Label5.Text = "Downloading: "
        Label3.Text = "File size: "
        Label2.Text = "Download speed: "
        Label4.Text = ""
    End Sub

    Public Sub ChangeTexts(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double, ByVal TotalFiles As Integer, ByVal FileNumber As Integer)
        ' Byte counts are shown in KB to two decimals, e.g. a length of 3072 shows as 3 KB.
        Label3.Text = "File Size: " & Math.Round(length / 1024, 2) & " KB"
        Label4.Text = "Downloaded " & Math.Round(position / 1024, 2) & " KB of " & Math.Round(length / 1024, 2) & "KB (" & ProgressBar1.Value & "%)"
        ' A speed of -1 means fewer than five chunks have been timed yet.
        If speed = -1 Then
            Label2.Text = "Speed: calculating..."
        Else
            Label2.Text = "Speed: " & Math.Round(speed / 1024, 2) & " KB/s"
        End If
        Label7.Text = "Download file no: " & FileNumber & " / " & TotalFiles

        ProgressBar1.Value = percent
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        downloadState = DownloadStates.downloading

        Dim webreq As HttpWebRequest
        Dim webres As HttpWebResponse
        Try
            ' The file URL is the configured download base with the listed file name appended.
            Dim uriBuilder As New UriBuilder(My.Settings.Download_Url + DownloadFileName)
            webreq = WebRequest.Create(uriBuilder.Uri.ToString)
            webres = webreq.GetResponse
        Catch ex As Exception
            downloadState = DownloadStates.downloading_error
            allDowloadedFilesIsOK = False

            Dim d As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(d, New Object() {True})

            Return
        End Try

        Dim filelength As Long = webres.ContentLength
        Dim b As Integer = 0
        Dim stream As IO.FileStream


        'Change label texts to the default values
        Dim c As New ChangeTextsSafe(AddressOf ChangeTexts)
        ' FileNumber and TotalFiles of 0 show "0 / 0" until the first chunk arrives.
        Me.Invoke(c, New Object() {filelength, 0, 0, 0, 0, 0})


        ' FileMode.Create overwrites any file of the same name at the target path.
        stream = New IO.FileStream(whereToSave, IO.FileMode.Create)

        Dim timer As New Stopwatch
        Dim speed As Double = -1
        Dim bytecount As Integer = 0

        While True
            If BackgroundWorker1.CancellationPending Then
                Exit While
            End If

            timer.Start()

            ' Reads up to 4096 bytes per pass; the cancel flag is checked once per chunk.
            Dim bytes(4095) As Byte
            Dim count As Integer = webres.GetResponseStream.Read(bytes, 0, 4096)
            b += count

            ' The division gives a Double that is rounded into a Short, e.g. 1000 of 3000 bytes
            ' gives 33.33 and shows as 33.
            Dim percent As Short = (CLng(b) * 100) / filelength

            ' Progress is reported before the end-of-stream check, so the final 100% is shown too.
            Me.Invoke(c, New Object() {filelength, b, percent, speed, FileList.Count, FileNumber})

            ' A read of 0 bytes means the response stream has ended.
            If count = 0 Then
                Exit While
            End If

            stream.Write(bytes, 0, count)

            timer.Stop()

            bytecount += 1

            ' Speed is recomputed every five chunks from the time spent on them, e.g. 5 × 4096 =
            ' 20480 bytes in 0.5 s gives 40960 B/s, shown as 40 KB/s.
            If bytecount >= 5 Then
                speed = (4096 * 5) / (timer.ElapsedMilliseconds / 1000)
                timer.Reset()
                bytecount = 0
            End If
        End While

        webres.GetResponseStream.Close()
        stream.Close()

        ' A cancelled download deletes its partial file before reporting.
        If BackgroundWorker1.CancellationPending Then
            IO.File.Delete(whereToSave)
            Dim d As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(d, New Object() {True})
        Else
            Dim d As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(d, New Object() {False})
            downloadState = DownloadStates.do_nothing
        End If
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' A download that failed with an exception ends as a failed one, so the wait in
        ' StartDownload ends and Install stays off.
        If e.Error IsNot Nothing Then DownloadComplete(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.BackgroundWorker1.CancelAsync()
    End Sub

    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.Click
        StartDownload()
    End Sub

    Private Sub Btn_Exit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Skips the first line of the version file and shows the rest as the What's New text; on any
    ''' error the box stays empty.
    ''' </summary>
    Private Sub ReadInfo()
        Try
            Dim VersionReader As System.IO.StreamReader
            Dim myCient As New Net.WebClient

            VersionReader = New IO.StreamReader(myCient.OpenRead(http_version_Info), True)
            VersionReader.ReadLine()
            Dim st2 As String = VersionReader.ReadToEnd
            VersionReader.Close()

            TextBox_WhatsNew.Text = st2
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Btn_Install_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Install.Click
        If MsgBox("Instal new files?", MsgBoxStyle.OkCancel, "Install new version") = vbOK Then
            If Not InstallFiles() Then Exit Sub
            ' Once the files are installed, a failure to start the executable is ignored.
            On Error Resume Next
            Shell(IO.Path.Combine(My.Application.Info.DirectoryPath, "MiveViaDriver.exe"))
        End If

    End Sub

End Class
