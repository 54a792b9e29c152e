<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Autorun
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Autorun))
        Me.Button_4M_Dome_Manual = New System.Windows.Forms.Button()
        Me.Button_55M_Dome_Manual = New System.Windows.Forms.Button()
        Me.Button_3M_Dome_Manual = New System.Windows.Forms.Button()
        Me.Button_Card_Manual = New System.Windows.Forms.Button()
        Me.Button_Browse_CD_ROM = New System.Windows.Forms.Button()
        Me.GroupBox_Manuals = New System.Windows.Forms.GroupBox()
        Me.Button_55M_Video = New System.Windows.Forms.Button()
        Me.Button_4M_Video = New System.Windows.Forms.Button()
        Me.Button_3M__V3_Video = New System.Windows.Forms.Button()
        Me.Button_3M_Video = New System.Windows.Forms.Button()
        Me.Button_55M_Additional_Photo = New System.Windows.Forms.Button()
        Me.Button_55M_Manual_Photo = New System.Windows.Forms.Button()
        Me.Button_4M_Additional_Photo = New System.Windows.Forms.Button()
        Me.Button_4M_Manual_Photo = New System.Windows.Forms.Button()
        Me.Button_3M_V3_Additional_Photo = New System.Windows.Forms.Button()
        Me.Button_3M_V3_Manual_Photo = New System.Windows.Forms.Button()
        Me.Button_3M_Additional_Photo = New System.Windows.Forms.Button()
        Me.Button_3M_V3_Dome_Manual = New System.Windows.Forms.Button()
        Me.Button_3M_Manual_Photo = New System.Windows.Forms.Button()
        Me.GroupBox_Software = New System.Windows.Forms.GroupBox()
        Me.Button_Driver_Setup = New System.Windows.Forms.Button()
        Me.Button_Install_Driver = New System.Windows.Forms.Button()
        Me.Button_Install_Instruction = New System.Windows.Forms.Button()
        Me.Button_MapPoint = New System.Windows.Forms.Button()
        Me.Button_Rotate_Limits = New System.Windows.Forms.Button()
        Me.Button_Driver_Help = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_Roll_Off_Roof = New System.Windows.Forms.Button()
        Me.Button_Scripts_Guide = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_Building_Plans_55M_AstroCenter_A = New System.Windows.Forms.Button()
        Me.Button_Building_Plans_55M_AstroCenter_B = New System.Windows.Forms.Button()
        Me.Button_Exit = New System.Windows.Forms.Button()
        Me.Button_Card_Photo = New System.Windows.Forms.Button()
        Me.Button_Card_Video = New System.Windows.Forms.Button()
        Me.Button_Card_PlugAndPlay_Photo = New System.Windows.Forms.Button()
        Me.Button_Card_Heating_System_Photo = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button_Card_PlugAndPlay_Diagram_3M = New System.Windows.Forms.Button()
        Me.Button_Card_PlugAndPlay_Diagram_55M = New System.Windows.Forms.Button()
        Me.Button_Card_Heating_System_Diagram_2_0 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button_Building_Plans_3M_Ground_B = New System.Windows.Forms.Button()
        Me.Button_Building_Plans_4M_Tower = New System.Windows.Forms.Button()
        Me.Button_Building_Plans_3M_School = New System.Windows.Forms.Button()
        Me.Button_Building_Plans_3M_Tower = New System.Windows.Forms.Button()
        Me.Button_Building_Plans_3M_Ground_A = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button_Sample_55M = New System.Windows.Forms.Button()
        Me.Button_Sample_4M = New System.Windows.Forms.Button()
        Me.Button_Sample_3M_V3 = New System.Windows.Forms.Button()
        Me.Button_Sample_3M = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button_Dimention_Compare = New System.Windows.Forms.Button()
        Me.Button_Dimention_55M = New System.Windows.Forms.Button()
        Me.Button_Dimention_4M = New System.Windows.Forms.Button()
        Me.Button_Dimention_3M = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Button_Card_Heating_System_Photo_Add = New System.Windows.Forms.Button()
        Me.Button_Card_Heating_System_Diagram_2_1 = New System.Windows.Forms.Button()
        Me.GroupBox_Manuals.SuspendLayout()
        Me.GroupBox_Software.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_4M_Dome_Manual
        '
        Me.Button_4M_Dome_Manual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_4M_Dome_Manual.Location = New System.Drawing.Point(6, 76)
        Me.Button_4M_Dome_Manual.Name = "Button_4M_Dome_Manual"
        Me.Button_4M_Dome_Manual.Size = New System.Drawing.Size(136, 23)
        Me.Button_4M_Dome_Manual.TabIndex = 1
        Me.Button_4M_Dome_Manual.Text = "4M Dome Manual"
        Me.Button_4M_Dome_Manual.UseVisualStyleBackColor = True
        '
        'Button_55M_Dome_Manual
        '
        Me.Button_55M_Dome_Manual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_55M_Dome_Manual.Location = New System.Drawing.Point(6, 105)
        Me.Button_55M_Dome_Manual.Name = "Button_55M_Dome_Manual"
        Me.Button_55M_Dome_Manual.Size = New System.Drawing.Size(136, 23)
        Me.Button_55M_Dome_Manual.TabIndex = 2
        Me.Button_55M_Dome_Manual.Text = "55M Dome Manual"
        Me.Button_55M_Dome_Manual.UseVisualStyleBackColor = True
        '
        'Button_3M_Dome_Manual
        '
        Me.Button_3M_Dome_Manual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_3M_Dome_Manual.Location = New System.Drawing.Point(6, 47)
        Me.Button_3M_Dome_Manual.Name = "Button_3M_Dome_Manual"
        Me.Button_3M_Dome_Manual.Size = New System.Drawing.Size(136, 23)
        Me.Button_3M_Dome_Manual.TabIndex = 1
        Me.Button_3M_Dome_Manual.Text = "3M Dome Manual"
        Me.Button_3M_Dome_Manual.UseVisualStyleBackColor = True
        '
        'Button_Card_Manual
        '
        Me.Button_Card_Manual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_Manual.Location = New System.Drawing.Point(6, 22)
        Me.Button_Card_Manual.Name = "Button_Card_Manual"
        Me.Button_Card_Manual.Size = New System.Drawing.Size(125, 52)
        Me.Button_Card_Manual.TabIndex = 2
        Me.Button_Card_Manual.Text = "MiveVia USB " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card ver. 2.1"
        Me.Button_Card_Manual.UseVisualStyleBackColor = True
        '
        'Button_Browse_CD_ROM
        '
        Me.Button_Browse_CD_ROM.Location = New System.Drawing.Point(10, 547)
        Me.Button_Browse_CD_ROM.Name = "Button_Browse_CD_ROM"
        Me.Button_Browse_CD_ROM.Size = New System.Drawing.Size(110, 23)
        Me.Button_Browse_CD_ROM.TabIndex = 2
        Me.Button_Browse_CD_ROM.Text = "Browse CD ROM"
        Me.Button_Browse_CD_ROM.UseVisualStyleBackColor = True
        '
        'GroupBox_Manuals
        '
        Me.GroupBox_Manuals.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_Manuals.Controls.Add(Me.Button_55M_Video)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_4M_Video)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_3M__V3_Video)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_3M_Video)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_55M_Dome_Manual)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_4M_Dome_Manual)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_55M_Additional_Photo)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_55M_Manual_Photo)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_4M_Additional_Photo)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_4M_Manual_Photo)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_3M_V3_Additional_Photo)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_3M_V3_Manual_Photo)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_3M_Additional_Photo)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_3M_V3_Dome_Manual)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_3M_Manual_Photo)
        Me.GroupBox_Manuals.Controls.Add(Me.Button_3M_Dome_Manual)
        Me.GroupBox_Manuals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox_Manuals.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox_Manuals.Name = "GroupBox_Manuals"
        Me.GroupBox_Manuals.Size = New System.Drawing.Size(332, 143)
        Me.GroupBox_Manuals.TabIndex = 3
        Me.GroupBox_Manuals.TabStop = False
        Me.GroupBox_Manuals.Text = "Dome Manuals"
        '
        'Button_55M_Video
        '
        Me.Button_55M_Video.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_55M_Video.Location = New System.Drawing.Point(274, 105)
        Me.Button_55M_Video.Name = "Button_55M_Video"
        Me.Button_55M_Video.Size = New System.Drawing.Size(52, 23)
        Me.Button_55M_Video.TabIndex = 3
        Me.Button_55M_Video.Text = "Video"
        Me.Button_55M_Video.UseVisualStyleBackColor = True
        '
        'Button_4M_Video
        '
        Me.Button_4M_Video.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_4M_Video.Location = New System.Drawing.Point(274, 76)
        Me.Button_4M_Video.Name = "Button_4M_Video"
        Me.Button_4M_Video.Size = New System.Drawing.Size(52, 23)
        Me.Button_4M_Video.TabIndex = 3
        Me.Button_4M_Video.Text = "Video"
        Me.Button_4M_Video.UseVisualStyleBackColor = True
        '
        'Button_3M__V3_Video
        '
        Me.Button_3M__V3_Video.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_3M__V3_Video.Location = New System.Drawing.Point(274, 18)
        Me.Button_3M__V3_Video.Name = "Button_3M__V3_Video"
        Me.Button_3M__V3_Video.Size = New System.Drawing.Size(52, 23)
        Me.Button_3M__V3_Video.TabIndex = 3
        Me.Button_3M__V3_Video.Text = "Video"
        Me.Button_3M__V3_Video.UseVisualStyleBackColor = True
        '
        'Button_3M_Video
        '
        Me.Button_3M_Video.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_3M_Video.Location = New System.Drawing.Point(274, 47)
        Me.Button_3M_Video.Name = "Button_3M_Video"
        Me.Button_3M_Video.Size = New System.Drawing.Size(52, 23)
        Me.Button_3M_Video.TabIndex = 3
        Me.Button_3M_Video.Text = "Video"
        Me.ToolTip1.SetToolTip(Me.Button_3M_Video, "Video file for the dome")
        Me.Button_3M_Video.UseVisualStyleBackColor = True
        '
        'Button_55M_Additional_Photo
        '
        Me.Button_55M_Additional_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_55M_Additional_Photo.Location = New System.Drawing.Point(210, 105)
        Me.Button_55M_Additional_Photo.Name = "Button_55M_Additional_Photo"
        Me.Button_55M_Additional_Photo.Size = New System.Drawing.Size(53, 23)
        Me.Button_55M_Additional_Photo.TabIndex = 1
        Me.Button_55M_Additional_Photo.Text = "Photo +"
        Me.Button_55M_Additional_Photo.UseVisualStyleBackColor = True
        '
        'Button_55M_Manual_Photo
        '
        Me.Button_55M_Manual_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_55M_Manual_Photo.Location = New System.Drawing.Point(154, 105)
        Me.Button_55M_Manual_Photo.Name = "Button_55M_Manual_Photo"
        Me.Button_55M_Manual_Photo.Size = New System.Drawing.Size(50, 23)
        Me.Button_55M_Manual_Photo.TabIndex = 1
        Me.Button_55M_Manual_Photo.Text = "Photo"
        Me.Button_55M_Manual_Photo.UseVisualStyleBackColor = True
        '
        'Button_4M_Additional_Photo
        '
        Me.Button_4M_Additional_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_4M_Additional_Photo.Location = New System.Drawing.Point(210, 76)
        Me.Button_4M_Additional_Photo.Name = "Button_4M_Additional_Photo"
        Me.Button_4M_Additional_Photo.Size = New System.Drawing.Size(53, 23)
        Me.Button_4M_Additional_Photo.TabIndex = 1
        Me.Button_4M_Additional_Photo.Text = "Photo +"
        Me.Button_4M_Additional_Photo.UseVisualStyleBackColor = True
        '
        'Button_4M_Manual_Photo
        '
        Me.Button_4M_Manual_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_4M_Manual_Photo.Location = New System.Drawing.Point(154, 76)
        Me.Button_4M_Manual_Photo.Name = "Button_4M_Manual_Photo"
        Me.Button_4M_Manual_Photo.Size = New System.Drawing.Size(50, 23)
        Me.Button_4M_Manual_Photo.TabIndex = 1
        Me.Button_4M_Manual_Photo.Text = "Photo"
        Me.Button_4M_Manual_Photo.UseVisualStyleBackColor = True
        '
        'Button_3M_V3_Additional_Photo
        '
        Me.Button_3M_V3_Additional_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_3M_V3_Additional_Photo.Location = New System.Drawing.Point(210, 18)
        Me.Button_3M_V3_Additional_Photo.Name = "Button_3M_V3_Additional_Photo"
        Me.Button_3M_V3_Additional_Photo.Size = New System.Drawing.Size(53, 23)
        Me.Button_3M_V3_Additional_Photo.TabIndex = 1
        Me.Button_3M_V3_Additional_Photo.Text = "Photo +"
        Me.Button_3M_V3_Additional_Photo.UseVisualStyleBackColor = True
        '
        'Button_3M_V3_Manual_Photo
        '
        Me.Button_3M_V3_Manual_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_3M_V3_Manual_Photo.Location = New System.Drawing.Point(154, 18)
        Me.Button_3M_V3_Manual_Photo.Name = "Button_3M_V3_Manual_Photo"
        Me.Button_3M_V3_Manual_Photo.Size = New System.Drawing.Size(50, 23)
        Me.Button_3M_V3_Manual_Photo.TabIndex = 1
        Me.Button_3M_V3_Manual_Photo.Text = "Photo"
        Me.Button_3M_V3_Manual_Photo.UseVisualStyleBackColor = True
        '
        'Button_3M_Additional_Photo
        '
        Me.Button_3M_Additional_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_3M_Additional_Photo.Location = New System.Drawing.Point(210, 47)
        Me.Button_3M_Additional_Photo.Name = "Button_3M_Additional_Photo"
        Me.Button_3M_Additional_Photo.Size = New System.Drawing.Size(53, 23)
        Me.Button_3M_Additional_Photo.TabIndex = 1
        Me.Button_3M_Additional_Photo.Text = "Photo +"
        Me.ToolTip1.SetToolTip(Me.Button_3M_Additional_Photo, "Additional photos")
        Me.Button_3M_Additional_Photo.UseVisualStyleBackColor = True
        '
        'Button_3M_V3_Dome_Manual
        '
        Me.Button_3M_V3_Dome_Manual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_3M_V3_Dome_Manual.Location = New System.Drawing.Point(6, 18)
        Me.Button_3M_V3_Dome_Manual.Name = "Button_3M_V3_Dome_Manual"
        Me.Button_3M_V3_Dome_Manual.Size = New System.Drawing.Size(136, 23)
        Me.Button_3M_V3_Dome_Manual.TabIndex = 1
        Me.Button_3M_V3_Dome_Manual.Text = "3M V 3.0 Dome Manual"
        Me.Button_3M_V3_Dome_Manual.UseVisualStyleBackColor = True
        '
        'Button_3M_Manual_Photo
        '
        Me.Button_3M_Manual_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_3M_Manual_Photo.Location = New System.Drawing.Point(154, 47)
        Me.Button_3M_Manual_Photo.Name = "Button_3M_Manual_Photo"
        Me.Button_3M_Manual_Photo.Size = New System.Drawing.Size(50, 23)
        Me.Button_3M_Manual_Photo.TabIndex = 1
        Me.Button_3M_Manual_Photo.Text = "Photo"
        Me.ToolTip1.SetToolTip(Me.Button_3M_Manual_Photo, "Photo for dome manual")
        Me.Button_3M_Manual_Photo.UseVisualStyleBackColor = True
        '
        'GroupBox_Software
        '
        Me.GroupBox_Software.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_Software.Controls.Add(Me.Button_Driver_Setup)
        Me.GroupBox_Software.Controls.Add(Me.Button_Install_Driver)
        Me.GroupBox_Software.Controls.Add(Me.Button_Install_Instruction)
        Me.GroupBox_Software.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox_Software.Location = New System.Drawing.Point(4, 377)
        Me.GroupBox_Software.Name = "GroupBox_Software"
        Me.GroupBox_Software.Size = New System.Drawing.Size(124, 157)
        Me.GroupBox_Software.TabIndex = 4
        Me.GroupBox_Software.TabStop = False
        Me.GroupBox_Software.Text = "Software"
        '
        'Button_Driver_Setup
        '
        Me.Button_Driver_Setup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Driver_Setup.Location = New System.Drawing.Point(6, 106)
        Me.Button_Driver_Setup.Name = "Button_Driver_Setup"
        Me.Button_Driver_Setup.Size = New System.Drawing.Size(110, 42)
        Me.Button_Driver_Setup.TabIndex = 2
        Me.Button_Driver_Setup.Text = "Driver Setup"
        Me.Button_Driver_Setup.UseVisualStyleBackColor = True
        '
        'Button_Install_Driver
        '
        Me.Button_Install_Driver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Install_Driver.Location = New System.Drawing.Point(6, 61)
        Me.Button_Install_Driver.Name = "Button_Install_Driver"
        Me.Button_Install_Driver.Size = New System.Drawing.Size(110, 42)
        Me.Button_Install_Driver.TabIndex = 2
        Me.Button_Install_Driver.Text = "Install MiveVia USB Driver"
        Me.Button_Install_Driver.UseVisualStyleBackColor = True
        '
        'Button_Install_Instruction
        '
        Me.Button_Install_Instruction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Install_Instruction.Location = New System.Drawing.Point(6, 19)
        Me.Button_Install_Instruction.Name = "Button_Install_Instruction"
        Me.Button_Install_Instruction.Size = New System.Drawing.Size(110, 38)
        Me.Button_Install_Instruction.TabIndex = 1
        Me.Button_Install_Instruction.Text = "Software Instalation Instruction"
        Me.Button_Install_Instruction.UseVisualStyleBackColor = True
        '
        'Button_MapPoint
        '
        Me.Button_MapPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_MapPoint.Location = New System.Drawing.Point(6, 46)
        Me.Button_MapPoint.Name = "Button_MapPoint"
        Me.Button_MapPoint.Size = New System.Drawing.Size(111, 23)
        Me.Button_MapPoint.TabIndex = 1
        Me.Button_MapPoint.Text = "Map Point Manual"
        Me.Button_MapPoint.UseVisualStyleBackColor = True
        '
        'Button_Rotate_Limits
        '
        Me.Button_Rotate_Limits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Rotate_Limits.Location = New System.Drawing.Point(6, 97)
        Me.Button_Rotate_Limits.Name = "Button_Rotate_Limits"
        Me.Button_Rotate_Limits.Size = New System.Drawing.Size(111, 24)
        Me.Button_Rotate_Limits.TabIndex = 1
        Me.Button_Rotate_Limits.Text = "Rotate Limits Info"
        Me.Button_Rotate_Limits.UseVisualStyleBackColor = True
        '
        'Button_Driver_Help
        '
        Me.Button_Driver_Help.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Driver_Help.Location = New System.Drawing.Point(6, 19)
        Me.Button_Driver_Help.Name = "Button_Driver_Help"
        Me.Button_Driver_Help.Size = New System.Drawing.Size(111, 24)
        Me.Button_Driver_Help.TabIndex = 2
        Me.Button_Driver_Help.Text = "Help for the Driver"
        Me.Button_Driver_Help.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Button_Roll_Off_Roof)
        Me.GroupBox1.Controls.Add(Me.Button_Scripts_Guide)
        Me.GroupBox1.Controls.Add(Me.Button_Driver_Help)
        Me.GroupBox1.Controls.Add(Me.Button_MapPoint)
        Me.GroupBox1.Controls.Add(Me.Button_Rotate_Limits)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1.Location = New System.Drawing.Point(141, 377)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(128, 157)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Doc"
        '
        'Button_Roll_Off_Roof
        '
        Me.Button_Roll_Off_Roof.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Roll_Off_Roof.Location = New System.Drawing.Point(6, 123)
        Me.Button_Roll_Off_Roof.Name = "Button_Roll_Off_Roof"
        Me.Button_Roll_Off_Roof.Size = New System.Drawing.Size(111, 24)
        Me.Button_Roll_Off_Roof.TabIndex = 4
        Me.Button_Roll_Off_Roof.Text = "RollOffRoof Doc"
        Me.Button_Roll_Off_Roof.UseVisualStyleBackColor = True
        '
        'Button_Scripts_Guide
        '
        Me.Button_Scripts_Guide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Scripts_Guide.Location = New System.Drawing.Point(6, 72)
        Me.Button_Scripts_Guide.Name = "Button_Scripts_Guide"
        Me.Button_Scripts_Guide.Size = New System.Drawing.Size(111, 23)
        Me.Button_Scripts_Guide.TabIndex = 3
        Me.Button_Scripts_Guide.Text = "Scripts Guide"
        Me.Button_Scripts_Guide.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        '
        'Button_Building_Plans_55M_AstroCenter_A
        '
        Me.Button_Building_Plans_55M_AstroCenter_A.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Building_Plans_55M_AstroCenter_A.Location = New System.Drawing.Point(10, 123)
        Me.Button_Building_Plans_55M_AstroCenter_A.Name = "Button_Building_Plans_55M_AstroCenter_A"
        Me.Button_Building_Plans_55M_AstroCenter_A.Size = New System.Drawing.Size(106, 23)
        Me.Button_Building_Plans_55M_AstroCenter_A.TabIndex = 4
        Me.Button_Building_Plans_55M_AstroCenter_A.Text = "55M Astro. Center"
        Me.ToolTip1.SetToolTip(Me.Button_Building_Plans_55M_AstroCenter_A, "Visualisation")
        Me.Button_Building_Plans_55M_AstroCenter_A.UseVisualStyleBackColor = True
        '
        'Button_Building_Plans_55M_AstroCenter_B
        '
        Me.Button_Building_Plans_55M_AstroCenter_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Building_Plans_55M_AstroCenter_B.Location = New System.Drawing.Point(120, 123)
        Me.Button_Building_Plans_55M_AstroCenter_B.Name = "Button_Building_Plans_55M_AstroCenter_B"
        Me.Button_Building_Plans_55M_AstroCenter_B.Size = New System.Drawing.Size(24, 23)
        Me.Button_Building_Plans_55M_AstroCenter_B.TabIndex = 6
        Me.Button_Building_Plans_55M_AstroCenter_B.Text = "A"
        Me.ToolTip1.SetToolTip(Me.Button_Building_Plans_55M_AstroCenter_B, "Project for Architects")
        Me.Button_Building_Plans_55M_AstroCenter_B.UseVisualStyleBackColor = True
        '
        'Button_Exit
        '
        Me.Button_Exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Exit.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Exit.Location = New System.Drawing.Point(340, 547)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(80, 23)
        Me.Button_Exit.TabIndex = 5
        Me.Button_Exit.Text = "Exit"
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'Button_Card_Photo
        '
        Me.Button_Card_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_Photo.Location = New System.Drawing.Point(137, 22)
        Me.Button_Card_Photo.Name = "Button_Card_Photo"
        Me.Button_Card_Photo.Size = New System.Drawing.Size(67, 23)
        Me.Button_Card_Photo.TabIndex = 4
        Me.Button_Card_Photo.Text = "Photo"
        Me.Button_Card_Photo.UseVisualStyleBackColor = True
        '
        'Button_Card_Video
        '
        Me.Button_Card_Video.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_Video.Location = New System.Drawing.Point(210, 22)
        Me.Button_Card_Video.Name = "Button_Card_Video"
        Me.Button_Card_Video.Size = New System.Drawing.Size(59, 23)
        Me.Button_Card_Video.TabIndex = 5
        Me.Button_Card_Video.Text = "Video"
        Me.Button_Card_Video.UseVisualStyleBackColor = True
        '
        'Button_Card_PlugAndPlay_Photo
        '
        Me.Button_Card_PlugAndPlay_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_PlugAndPlay_Photo.Location = New System.Drawing.Point(137, 51)
        Me.Button_Card_PlugAndPlay_Photo.Name = "Button_Card_PlugAndPlay_Photo"
        Me.Button_Card_PlugAndPlay_Photo.Size = New System.Drawing.Size(132, 23)
        Me.Button_Card_PlugAndPlay_Photo.TabIndex = 5
        Me.Button_Card_PlugAndPlay_Photo.Text = "Plug And Play Photo"
        Me.Button_Card_PlugAndPlay_Photo.UseVisualStyleBackColor = True
        '
        'Button_Card_Heating_System_Photo
        '
        Me.Button_Card_Heating_System_Photo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_Heating_System_Photo.Location = New System.Drawing.Point(6, 22)
        Me.Button_Card_Heating_System_Photo.Name = "Button_Card_Heating_System_Photo"
        Me.Button_Card_Heating_System_Photo.Size = New System.Drawing.Size(117, 23)
        Me.Button_Card_Heating_System_Photo.TabIndex = 6
        Me.Button_Card_Heating_System_Photo.Text = "Photo"
        Me.Button_Card_Heating_System_Photo.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Button_Card_Manual)
        Me.GroupBox2.Controls.Add(Me.Button_Card_PlugAndPlay_Diagram_3M)
        Me.GroupBox2.Controls.Add(Me.Button_Card_PlugAndPlay_Diagram_55M)
        Me.GroupBox2.Controls.Add(Me.Button_Card_PlugAndPlay_Photo)
        Me.GroupBox2.Controls.Add(Me.Button_Card_Photo)
        Me.GroupBox2.Controls.Add(Me.Button_Card_Video)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 220)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(279, 134)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "MiveVia Card Manual"
        '
        'Button_Card_PlugAndPlay_Diagram_3M
        '
        Me.Button_Card_PlugAndPlay_Diagram_3M.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_PlugAndPlay_Diagram_3M.Location = New System.Drawing.Point(6, 105)
        Me.Button_Card_PlugAndPlay_Diagram_3M.Name = "Button_Card_PlugAndPlay_Diagram_3M"
        Me.Button_Card_PlugAndPlay_Diagram_3M.Size = New System.Drawing.Size(263, 23)
        Me.Button_Card_PlugAndPlay_Diagram_3M.TabIndex = 5
        Me.Button_Card_PlugAndPlay_Diagram_3M.Text = "Plug And Play Diagram for 3M v3 Dome"
        Me.Button_Card_PlugAndPlay_Diagram_3M.UseVisualStyleBackColor = True
        '
        'Button_Card_PlugAndPlay_Diagram_55M
        '
        Me.Button_Card_PlugAndPlay_Diagram_55M.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_PlugAndPlay_Diagram_55M.Location = New System.Drawing.Point(6, 78)
        Me.Button_Card_PlugAndPlay_Diagram_55M.Name = "Button_Card_PlugAndPlay_Diagram_55M"
        Me.Button_Card_PlugAndPlay_Diagram_55M.Size = New System.Drawing.Size(263, 23)
        Me.Button_Card_PlugAndPlay_Diagram_55M.TabIndex = 5
        Me.Button_Card_PlugAndPlay_Diagram_55M.Text = "Plug And Play Diagram for 4M and 55M Domes"
        Me.Button_Card_PlugAndPlay_Diagram_55M.UseVisualStyleBackColor = True
        '
        'Button_Card_Heating_System_Diagram_2_0
        '
        Me.Button_Card_Heating_System_Diagram_2_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_Heating_System_Diagram_2_0.Location = New System.Drawing.Point(6, 105)
        Me.Button_Card_Heating_System_Diagram_2_0.Name = "Button_Card_Heating_System_Diagram_2_0"
        Me.Button_Card_Heating_System_Diagram_2_0.Size = New System.Drawing.Size(117, 23)
        Me.Button_Card_Heating_System_Diagram_2_0.TabIndex = 6
        Me.Button_Card_Heating_System_Diagram_2_0.Text = "Diagram for 2.0 card"
        Me.Button_Card_Heating_System_Diagram_2_0.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Button_Building_Plans_55M_AstroCenter_B)
        Me.GroupBox3.Controls.Add(Me.Button_Building_Plans_3M_Ground_B)
        Me.GroupBox3.Controls.Add(Me.Button_Building_Plans_55M_AstroCenter_A)
        Me.GroupBox3.Controls.Add(Me.Button_Building_Plans_4M_Tower)
        Me.GroupBox3.Controls.Add(Me.Button_Building_Plans_3M_School)
        Me.GroupBox3.Controls.Add(Me.Button_Building_Plans_3M_Tower)
        Me.GroupBox3.Controls.Add(Me.Button_Building_Plans_3M_Ground_A)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox3.Location = New System.Drawing.Point(276, 378)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(150, 156)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Obser. Plans"
        '
        'Button_Building_Plans_3M_Ground_B
        '
        Me.Button_Building_Plans_3M_Ground_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Building_Plans_3M_Ground_B.Location = New System.Drawing.Point(107, 19)
        Me.Button_Building_Plans_3M_Ground_B.Name = "Button_Building_Plans_3M_Ground_B"
        Me.Button_Building_Plans_3M_Ground_B.Size = New System.Drawing.Size(37, 23)
        Me.Button_Building_Plans_3M_Ground_B.TabIndex = 5
        Me.Button_Building_Plans_3M_Ground_B.Text = "B"
        Me.Button_Building_Plans_3M_Ground_B.UseVisualStyleBackColor = True
        '
        'Button_Building_Plans_4M_Tower
        '
        Me.Button_Building_Plans_4M_Tower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Building_Plans_4M_Tower.Location = New System.Drawing.Point(10, 97)
        Me.Button_Building_Plans_4M_Tower.Name = "Button_Building_Plans_4M_Tower"
        Me.Button_Building_Plans_4M_Tower.Size = New System.Drawing.Size(134, 23)
        Me.Button_Building_Plans_4M_Tower.TabIndex = 3
        Me.Button_Building_Plans_4M_Tower.Text = "4M Tower"
        Me.Button_Building_Plans_4M_Tower.UseVisualStyleBackColor = True
        '
        'Button_Building_Plans_3M_School
        '
        Me.Button_Building_Plans_3M_School.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Building_Plans_3M_School.Location = New System.Drawing.Point(10, 71)
        Me.Button_Building_Plans_3M_School.Name = "Button_Building_Plans_3M_School"
        Me.Button_Building_Plans_3M_School.Size = New System.Drawing.Size(134, 23)
        Me.Button_Building_Plans_3M_School.TabIndex = 2
        Me.Button_Building_Plans_3M_School.Text = "3M School"
        Me.Button_Building_Plans_3M_School.UseVisualStyleBackColor = True
        '
        'Button_Building_Plans_3M_Tower
        '
        Me.Button_Building_Plans_3M_Tower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Building_Plans_3M_Tower.Location = New System.Drawing.Point(10, 45)
        Me.Button_Building_Plans_3M_Tower.Name = "Button_Building_Plans_3M_Tower"
        Me.Button_Building_Plans_3M_Tower.Size = New System.Drawing.Size(134, 23)
        Me.Button_Building_Plans_3M_Tower.TabIndex = 1
        Me.Button_Building_Plans_3M_Tower.Text = "3M Tower"
        Me.Button_Building_Plans_3M_Tower.UseVisualStyleBackColor = True
        '
        'Button_Building_Plans_3M_Ground_A
        '
        Me.Button_Building_Plans_3M_Ground_A.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Building_Plans_3M_Ground_A.Location = New System.Drawing.Point(10, 19)
        Me.Button_Building_Plans_3M_Ground_A.Name = "Button_Building_Plans_3M_Ground_A"
        Me.Button_Building_Plans_3M_Ground_A.Size = New System.Drawing.Size(96, 23)
        Me.Button_Building_Plans_3M_Ground_A.TabIndex = 0
        Me.Button_Building_Plans_3M_Ground_A.Text = "3M On Ground-A"
        Me.Button_Building_Plans_3M_Ground_A.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.Button_Sample_55M)
        Me.GroupBox4.Controls.Add(Me.Button_Sample_4M)
        Me.GroupBox4.Controls.Add(Me.Button_Sample_3M_V3)
        Me.GroupBox4.Controls.Add(Me.Button_Sample_3M)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox4.Location = New System.Drawing.Point(351, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(75, 143)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Sample"
        '
        'Button_Sample_55M
        '
        Me.Button_Sample_55M.Location = New System.Drawing.Point(11, 104)
        Me.Button_Sample_55M.Name = "Button_Sample_55M"
        Me.Button_Sample_55M.Size = New System.Drawing.Size(58, 22)
        Me.Button_Sample_55M.TabIndex = 0
        Me.Button_Sample_55M.Text = "55M"
        Me.Button_Sample_55M.UseVisualStyleBackColor = True
        '
        'Button_Sample_4M
        '
        Me.Button_Sample_4M.Location = New System.Drawing.Point(11, 76)
        Me.Button_Sample_4M.Name = "Button_Sample_4M"
        Me.Button_Sample_4M.Size = New System.Drawing.Size(58, 22)
        Me.Button_Sample_4M.TabIndex = 0
        Me.Button_Sample_4M.Text = "4M"
        Me.Button_Sample_4M.UseVisualStyleBackColor = True
        '
        'Button_Sample_3M_V3
        '
        Me.Button_Sample_3M_V3.Location = New System.Drawing.Point(11, 20)
        Me.Button_Sample_3M_V3.Name = "Button_Sample_3M_V3"
        Me.Button_Sample_3M_V3.Size = New System.Drawing.Size(58, 22)
        Me.Button_Sample_3M_V3.TabIndex = 0
        Me.Button_Sample_3M_V3.Text = "3M V3"
        Me.Button_Sample_3M_V3.UseVisualStyleBackColor = True
        '
        'Button_Sample_3M
        '
        Me.Button_Sample_3M.Location = New System.Drawing.Point(11, 48)
        Me.Button_Sample_3M.Name = "Button_Sample_3M"
        Me.Button_Sample_3M.Size = New System.Drawing.Size(58, 22)
        Me.Button_Sample_3M.TabIndex = 0
        Me.Button_Sample_3M.Text = "3M"
        Me.Button_Sample_3M.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.Button_Dimention_Compare)
        Me.GroupBox5.Controls.Add(Me.Button_Dimention_55M)
        Me.GroupBox5.Controls.Add(Me.Button_Dimention_4M)
        Me.GroupBox5.Controls.Add(Me.Button_Dimention_3M)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 162)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(332, 52)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Dome Dimentions"
        '
        'Button_Dimention_Compare
        '
        Me.Button_Dimention_Compare.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Dimention_Compare.Location = New System.Drawing.Point(186, 19)
        Me.Button_Dimention_Compare.Name = "Button_Dimention_Compare"
        Me.Button_Dimention_Compare.Size = New System.Drawing.Size(140, 22)
        Me.Button_Dimention_Compare.TabIndex = 1
        Me.Button_Dimention_Compare.Text = "Comparing dimensions"
        Me.Button_Dimention_Compare.UseVisualStyleBackColor = True
        '
        'Button_Dimention_55M
        '
        Me.Button_Dimention_55M.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Dimention_55M.Location = New System.Drawing.Point(126, 19)
        Me.Button_Dimention_55M.Name = "Button_Dimention_55M"
        Me.Button_Dimention_55M.Size = New System.Drawing.Size(54, 22)
        Me.Button_Dimention_55M.TabIndex = 1
        Me.Button_Dimention_55M.Text = "55M"
        Me.Button_Dimention_55M.UseVisualStyleBackColor = True
        '
        'Button_Dimention_4M
        '
        Me.Button_Dimention_4M.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Dimention_4M.Location = New System.Drawing.Point(66, 19)
        Me.Button_Dimention_4M.Name = "Button_Dimention_4M"
        Me.Button_Dimention_4M.Size = New System.Drawing.Size(54, 22)
        Me.Button_Dimention_4M.TabIndex = 2
        Me.Button_Dimention_4M.Text = "4M"
        Me.Button_Dimention_4M.UseVisualStyleBackColor = True
        '
        'Button_Dimention_3M
        '
        Me.Button_Dimention_3M.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button_Dimention_3M.Location = New System.Drawing.Point(6, 19)
        Me.Button_Dimention_3M.Name = "Button_Dimention_3M"
        Me.Button_Dimention_3M.Size = New System.Drawing.Size(54, 22)
        Me.Button_Dimention_3M.TabIndex = 3
        Me.Button_Dimention_3M.Text = "3M"
        Me.Button_Dimention_3M.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button_Card_Heating_System_Photo_Add)
        Me.GroupBox6.Controls.Add(Me.Button_Card_Heating_System_Diagram_2_1)
        Me.GroupBox6.Controls.Add(Me.Button_Card_Heating_System_Diagram_2_0)
        Me.GroupBox6.Controls.Add(Me.Button_Card_Heating_System_Photo)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupBox6.Location = New System.Drawing.Point(297, 220)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(129, 134)
        Me.GroupBox6.TabIndex = 11
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Heating System"
        '
        'Button_Card_Heating_System_Photo_Add
        '
        Me.Button_Card_Heating_System_Photo_Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_Heating_System_Photo_Add.Location = New System.Drawing.Point(6, 51)
        Me.Button_Card_Heating_System_Photo_Add.Name = "Button_Card_Heating_System_Photo_Add"
        Me.Button_Card_Heating_System_Photo_Add.Size = New System.Drawing.Size(117, 23)
        Me.Button_Card_Heating_System_Photo_Add.TabIndex = 6
        Me.Button_Card_Heating_System_Photo_Add.Text = "Photo +"
        Me.Button_Card_Heating_System_Photo_Add.UseVisualStyleBackColor = True
        '
        'Button_Card_Heating_System_Diagram_2_1
        '
        Me.Button_Card_Heating_System_Diagram_2_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Card_Heating_System_Diagram_2_1.Location = New System.Drawing.Point(6, 80)
        Me.Button_Card_Heating_System_Diagram_2_1.Name = "Button_Card_Heating_System_Diagram_2_1"
        Me.Button_Card_Heating_System_Diagram_2_1.Size = New System.Drawing.Size(117, 23)
        Me.Button_Card_Heating_System_Diagram_2_1.TabIndex = 6
        Me.Button_Card_Heating_System_Diagram_2_1.Text = "Diagram for 2.1 card"
        Me.Button_Card_Heating_System_Diagram_2_1.UseVisualStyleBackColor = True
        '
        'Autorun
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(434, 576)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.GroupBox_Software)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox_Manuals)
        Me.Controls.Add(Me.Button_Browse_CD_ROM)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Autorun"
        Me.Text = "MiveVia CD Rom"
        Me.GroupBox_Manuals.ResumeLayout(False)
        Me.GroupBox_Software.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_4M_Dome_Manual As System.Windows.Forms.Button
    Friend WithEvents Button_55M_Dome_Manual As System.Windows.Forms.Button
    Friend WithEvents Button_3M_Dome_Manual As System.Windows.Forms.Button
    Friend WithEvents Button_Card_Manual As System.Windows.Forms.Button
    Friend WithEvents Button_Browse_CD_ROM As System.Windows.Forms.Button
    Friend WithEvents GroupBox_Manuals As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Software As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Install_Driver As System.Windows.Forms.Button
    Friend WithEvents Button_Install_Instruction As System.Windows.Forms.Button
    Friend WithEvents Button_Driver_Setup As System.Windows.Forms.Button
    Friend WithEvents Button_MapPoint As System.Windows.Forms.Button
    Friend WithEvents Button_Rotate_Limits As System.Windows.Forms.Button
    Friend WithEvents Button_Driver_Help As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_3M_Manual_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_3M_Video As System.Windows.Forms.Button
    Friend WithEvents Button_3M_Additional_Photo As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button_55M_Video As System.Windows.Forms.Button
    Friend WithEvents Button_4M_Video As System.Windows.Forms.Button
    Friend WithEvents Button_55M_Additional_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_55M_Manual_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_4M_Additional_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_4M_Manual_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_Exit As System.Windows.Forms.Button
    Friend WithEvents Button_Card_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_Card_Video As System.Windows.Forms.Button
    Friend WithEvents Button_Card_PlugAndPlay_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_Card_Heating_System_Photo As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Building_Plans_4M_Tower As System.Windows.Forms.Button
    Friend WithEvents Button_Building_Plans_3M_School As System.Windows.Forms.Button
    Friend WithEvents Button_Building_Plans_3M_Tower As System.Windows.Forms.Button
    Friend WithEvents Button_Building_Plans_3M_Ground_A As System.Windows.Forms.Button
    Friend WithEvents Button_Building_Plans_55M_AstroCenter_A As System.Windows.Forms.Button
    Friend WithEvents Button_Building_Plans_3M_Ground_B As System.Windows.Forms.Button
    Friend WithEvents Button_Building_Plans_55M_AstroCenter_B As System.Windows.Forms.Button
    Friend WithEvents Button_Card_PlugAndPlay_Diagram_55M As System.Windows.Forms.Button
    Friend WithEvents Button_Card_PlugAndPlay_Diagram_3M As System.Windows.Forms.Button
    Friend WithEvents Button_Card_Heating_System_Diagram_2_0 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Sample_55M As System.Windows.Forms.Button
    Friend WithEvents Button_Sample_4M As System.Windows.Forms.Button
    Friend WithEvents Button_Sample_3M As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Dimention_Compare As System.Windows.Forms.Button
    Friend WithEvents Button_Dimention_55M As System.Windows.Forms.Button
    Friend WithEvents Button_Dimention_4M As System.Windows.Forms.Button
    Friend WithEvents Button_Dimention_3M As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Card_Heating_System_Photo_Add As System.Windows.Forms.Button
    Friend WithEvents Button_Scripts_Guide As System.Windows.Forms.Button
    Friend WithEvents Button_Roll_Off_Roof As System.Windows.Forms.Button
    Friend WithEvents Button_3M__V3_Video As System.Windows.Forms.Button
    Friend WithEvents Button_3M_V3_Additional_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_3M_V3_Manual_Photo As System.Windows.Forms.Button
    Friend WithEvents Button_3M_V3_Dome_Manual As System.Windows.Forms.Button
    Friend WithEvents Button_Sample_3M_V3 As System.Windows.Forms.Button
    Friend WithEvents Button_Card_Heating_System_Diagram_2_1 As System.Windows.Forms.Button

End Class
