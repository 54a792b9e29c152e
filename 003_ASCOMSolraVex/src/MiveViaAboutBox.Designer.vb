<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MiveViaAboutBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiveViaAboutBox))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.LabelProductName = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.LabelCompanyName = New System.Windows.Forms.Label()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.Label_FirmwareVersion = New System.Windows.Forms.Label()
        Me.Label_DllVersion = New System.Windows.Forms.Label()
        Me.Label_FTDIName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Link_CCD_AutoPilot = New System.Windows.Forms.LinkLabel()
        Me.Link_TheSkyX = New System.Windows.Forms.LinkLabel()
        Me.Link_TheSky6 = New System.Windows.Forms.LinkLabel()
        Me.Link_AAG = New System.Windows.Forms.LinkLabel()
        Me.Link_ASCOM = New System.Windows.Forms.LinkLabel()
        Me.Link_CDC = New System.Windows.Forms.LinkLabel()
        Me.AscomButton = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Link_ACP = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel_Audele = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(288, 200)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 44)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&OK"
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Location = New System.Drawing.Point(12, 77)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(39, 13)
        Me.LabelProductName.TabIndex = 1
        Me.LabelProductName.Text = "Label1"
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(12, 90)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(39, 13)
        Me.LabelVersion.TabIndex = 2
        Me.LabelVersion.Text = "Label1"
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(12, 247)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(39, 13)
        Me.LabelCopyright.TabIndex = 3
        Me.LabelCopyright.Text = "Label1"
        '
        'LabelCompanyName
        '
        Me.LabelCompanyName.AutoSize = True
        Me.LabelCompanyName.Location = New System.Drawing.Point(12, 103)
        Me.LabelCompanyName.Name = "LabelCompanyName"
        Me.LabelCompanyName.Size = New System.Drawing.Size(39, 13)
        Me.LabelCompanyName.TabIndex = 4
        Me.LabelCompanyName.Text = "Label1"
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextBoxDescription.Location = New System.Drawing.Point(15, 173)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.Size = New System.Drawing.Size(347, 29)
        Me.TextBoxDescription.TabIndex = 5
        Me.TextBoxDescription.Text = "Description"
        '
        'Label_FirmwareVersion
        '
        Me.Label_FirmwareVersion.AutoSize = True
        Me.Label_FirmwareVersion.Location = New System.Drawing.Point(12, 144)
        Me.Label_FirmwareVersion.Name = "Label_FirmwareVersion"
        Me.Label_FirmwareVersion.Size = New System.Drawing.Size(49, 13)
        Me.Label_FirmwareVersion.TabIndex = 8
        Me.Label_FirmwareVersion.Text = "Firmware"
        '
        'Label_DllVersion
        '
        Me.Label_DllVersion.AutoSize = True
        Me.Label_DllVersion.Location = New System.Drawing.Point(12, 157)
        Me.Label_DllVersion.Name = "Label_DllVersion"
        Me.Label_DllVersion.Size = New System.Drawing.Size(19, 13)
        Me.Label_DllVersion.TabIndex = 9
        Me.Label_DllVersion.Text = "Dll"
        '
        'Label_FTDIName
        '
        Me.Label_FTDIName.AutoSize = True
        Me.Label_FTDIName.Location = New System.Drawing.Point(12, 131)
        Me.Label_FTDIName.Name = "Label_FTDIName"
        Me.Label_FTDIName.Size = New System.Drawing.Size(62, 13)
        Me.Label_FTDIName.TabIndex = 10
        Me.Label_FTDIName.Text = "FTDI Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(161, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 39)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "We are grateful to the following companies " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for their he" & _
            "lp that allows us to thoroughly " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "test our software:"
        '
        'Link_CCD_AutoPilot
        '
        Me.Link_CCD_AutoPilot.AutoSize = True
        Me.Link_CCD_AutoPilot.Location = New System.Drawing.Point(161, 83)
        Me.Link_CCD_AutoPilot.Name = "Link_CCD_AutoPilot"
        Me.Link_CCD_AutoPilot.Size = New System.Drawing.Size(71, 13)
        Me.Link_CCD_AutoPilot.TabIndex = 75
        Me.Link_CCD_AutoPilot.TabStop = True
        Me.Link_CCD_AutoPilot.Text = "CCDAutoPilot"
        '
        'Link_TheSkyX
        '
        Me.Link_TheSkyX.AutoSize = True
        Me.Link_TheSkyX.Location = New System.Drawing.Point(312, 47)
        Me.Link_TheSkyX.Name = "Link_TheSkyX"
        Me.Link_TheSkyX.Size = New System.Drawing.Size(51, 13)
        Me.Link_TheSkyX.TabIndex = 75
        Me.Link_TheSkyX.TabStop = True
        Me.Link_TheSkyX.Text = "TheSkyX"
        '
        'Link_TheSky6
        '
        Me.Link_TheSky6.AutoSize = True
        Me.Link_TheSky6.Location = New System.Drawing.Point(312, 65)
        Me.Link_TheSky6.Name = "Link_TheSky6"
        Me.Link_TheSky6.Size = New System.Drawing.Size(50, 13)
        Me.Link_TheSky6.TabIndex = 75
        Me.Link_TheSky6.TabStop = True
        Me.Link_TheSky6.Text = "TheSky6"
        '
        'Link_AAG
        '
        Me.Link_AAG.AutoSize = True
        Me.Link_AAG.Location = New System.Drawing.Point(161, 65)
        Me.Link_AAG.Name = "Link_AAG"
        Me.Link_AAG.Size = New System.Drawing.Size(100, 13)
        Me.Link_AAG.TabIndex = 75
        Me.Link_AAG.TabStop = True
        Me.Link_AAG.Text = "AAG CloudWatcher"
        '
        'Link_ASCOM
        '
        Me.Link_ASCOM.AutoSize = True
        Me.Link_ASCOM.Location = New System.Drawing.Point(161, 47)
        Me.Link_ASCOM.Name = "Link_ASCOM"
        Me.Link_ASCOM.Size = New System.Drawing.Size(45, 13)
        Me.Link_ASCOM.TabIndex = 75
        Me.Link_ASCOM.TabStop = True
        Me.Link_ASCOM.Text = "ASCOM"
        '
        'Link_CDC
        '
        Me.Link_CDC.AutoSize = True
        Me.Link_CDC.Location = New System.Drawing.Point(289, 83)
        Me.Link_CDC.Name = "Link_CDC"
        Me.Link_CDC.Size = New System.Drawing.Size(74, 13)
        Me.Link_CDC.TabIndex = 76
        Me.Link_CDC.TabStop = True
        Me.Link_CDC.Text = "Cartes Du Ciel"
        '
        'AscomButton
        '
        Me.AscomButton.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.Ascom
        Me.AscomButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.AscomButton.Location = New System.Drawing.Point(182, 200)
        Me.AscomButton.Name = "AscomButton"
        Me.AscomButton.Size = New System.Drawing.Size(41, 44)
        Me.AscomButton.TabIndex = 73
        Me.AscomButton.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.ASCOM.SolraVex.My.Resources.Resources.mivevia_Male
        Me.PictureBox2.Location = New System.Drawing.Point(15, 200)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(161, 44)
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.dome_Stop_shutter_Open
        Me.PictureBox1.Location = New System.Drawing.Point(15, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(77, 67)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'Link_ACP
        '
        Me.Link_ACP.AutoSize = True
        Me.Link_ACP.Location = New System.Drawing.Point(161, 101)
        Me.Link_ACP.Name = "Link_ACP"
        Me.Link_ACP.Size = New System.Drawing.Size(126, 13)
        Me.Link_ACP.TabIndex = 77
        Me.Link_ACP.TabStop = True
        Me.Link_ACP.Text = "ACP Observatory Controll"
        '
        'LinkLabel_Audele
        '
        Me.LinkLabel_Audele.AutoSize = True
        Me.LinkLabel_Audele.Location = New System.Drawing.Point(323, 101)
        Me.LinkLabel_Audele.Name = "LinkLabel_Audele"
        Me.LinkLabel_Audele.Size = New System.Drawing.Size(40, 13)
        Me.LinkLabel_Audele.TabIndex = 77
        Me.LinkLabel_Audele.TabStop = True
        Me.LinkLabel_Audele.Text = "Audela"
        '
        'MiveViaAboutBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(376, 265)
        Me.Controls.Add(Me.LinkLabel_Audele)
        Me.Controls.Add(Me.Link_ACP)
        Me.Controls.Add(Me.Link_CDC)
        Me.Controls.Add(Me.Link_ASCOM)
        Me.Controls.Add(Me.Link_AAG)
        Me.Controls.Add(Me.Link_TheSky6)
        Me.Controls.Add(Me.Link_TheSkyX)
        Me.Controls.Add(Me.Link_CCD_AutoPilot)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AscomButton)
        Me.Controls.Add(Me.Label_FTDIName)
        Me.Controls.Add(Me.Label_DllVersion)
        Me.Controls.Add(Me.Label_FirmwareVersion)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TextBoxDescription)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.LabelCompanyName)
        Me.Controls.Add(Me.LabelCopyright)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.LabelProductName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MiveViaAboutBox"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MiveViaAboutBox"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents LabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_FirmwareVersion As System.Windows.Forms.Label
    Friend WithEvents Label_DllVersion As System.Windows.Forms.Label
    Friend WithEvents Label_FTDIName As System.Windows.Forms.Label
    Friend WithEvents AscomButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Link_CCD_AutoPilot As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_TheSkyX As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_TheSky6 As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_AAG As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_ASCOM As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_CDC As System.Windows.Forms.LinkLabel
    Friend WithEvents Link_ACP As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_Audele As System.Windows.Forms.LinkLabel

End Class
