<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setup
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
        Me.Button_Next = New System.Windows.Forms.Button()
        Me.Button_Exit = New System.Windows.Forms.Button()
        Me.WebBrowser = New System.Windows.Forms.WebBrowser()
        Me.Button_Prev = New System.Windows.Forms.Button()
        Me.Button_Action = New System.Windows.Forms.Button()
        Me.Button_Done = New System.Windows.Forms.Button()
        Me.ComboBox_Steps = New System.Windows.Forms.ComboBox()
        Me.Label_GoToStep = New System.Windows.Forms.Label()
        Me.ComboBox_Language = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Button_Next
        '
        Me.Button_Next.Enabled = False
        Me.Button_Next.Location = New System.Drawing.Point(406, 446)
        Me.Button_Next.Name = "Button_Next"
        Me.Button_Next.Size = New System.Drawing.Size(53, 43)
        Me.Button_Next.TabIndex = 1
        Me.Button_Next.Text = "Next"
        Me.Button_Next.UseVisualStyleBackColor = True
        '
        'Button_Exit
        '
        Me.Button_Exit.Location = New System.Drawing.Point(778, 446)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(56, 43)
        Me.Button_Exit.TabIndex = 2
        Me.Button_Exit.Text = "Exit"
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'WebBrowser
        '
        Me.WebBrowser.Location = New System.Drawing.Point(347, 14)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(487, 426)
        Me.WebBrowser.TabIndex = 4
        Me.WebBrowser.Url = New System.Uri("C:\MiveVia\SourceCode\MiveViaUSBCard_Dome_ver_4.0.0.02\MiveVia_Setup\Html\Step0\Step0.htm",
                                           System.UriKind.Absolute)
        '
        'Button_Prev
        '
        Me.Button_Prev.Enabled = False
        Me.Button_Prev.Location = New System.Drawing.Point(465, 446)
        Me.Button_Prev.Name = "Button_Prev"
        Me.Button_Prev.Size = New System.Drawing.Size(49, 43)
        Me.Button_Prev.TabIndex = 5
        Me.Button_Prev.Text = "Prev"
        Me.Button_Prev.UseVisualStyleBackColor = True
        '
        'Button_Action
        '
        Me.Button_Action.Enabled = False
        Me.Button_Action.Location = New System.Drawing.Point(2, 446)
        Me.Button_Action.Name = "Button_Action"
        Me.Button_Action.Size = New System.Drawing.Size(339, 43)
        Me.Button_Action.TabIndex = 6
        Me.Button_Action.Text = "Welcome"
        Me.Button_Action.UseVisualStyleBackColor = True
        '
        'Button_Done
        '
        Me.Button_Done.Enabled = False
        Me.Button_Done.Location = New System.Drawing.Point(347, 446)
        Me.Button_Done.Name = "Button_Done"
        Me.Button_Done.Size = New System.Drawing.Size(53, 43)
        Me.Button_Done.TabIndex = 7
        Me.Button_Done.Text = "Done"
        Me.Button_Done.UseVisualStyleBackColor = True
        '
        'ComboBox_Steps
        '
        Me.ComboBox_Steps.FormattingEnabled = True
        Me.ComboBox_Steps.Location = New System.Drawing.Point(724, 468)
        Me.ComboBox_Steps.Name = "ComboBox_Steps"
        Me.ComboBox_Steps.Size = New System.Drawing.Size(48, 21)
        Me.ComboBox_Steps.TabIndex = 9
        '
        'Label_GoToStep
        '
        Me.Label_GoToStep.AutoSize = True
        Me.Label_GoToStep.Location = New System.Drawing.Point(659, 472)
        Me.Label_GoToStep.Name = "Label_GoToStep"
        Me.Label_GoToStep.Size = New System.Drawing.Size(59, 13)
        Me.Label_GoToStep.TabIndex = 10
        Me.Label_GoToStep.Text = "GoTo Step"
        '
        'ComboBox_Language
        '
        Me.ComboBox_Language.FormattingEnabled = True
        Me.ComboBox_Language.Items.AddRange(New Object() {"Polski", "English"})
        Me.ComboBox_Language.Location = New System.Drawing.Point(662, 446)
        Me.ComboBox_Language.Name = "ComboBox_Language"
        Me.ComboBox_Language.Size = New System.Drawing.Size(110, 21)
        Me.ComboBox_Language.TabIndex = 11
        Me.ComboBox_Language.Text = "Select language"
        '
        'Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(846, 491)
        Me.Controls.Add(Me.ComboBox_Language)
        Me.Controls.Add(Me.Label_GoToStep)
        Me.Controls.Add(Me.ComboBox_Steps)
        Me.Controls.Add(Me.Button_Done)
        Me.Controls.Add(Me.Button_Action)
        Me.Controls.Add(Me.Button_Prev)
        Me.Controls.Add(Me.WebBrowser)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.Button_Next)
        Me.Name = "Setup"
        Me.Text = "MiveVia Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button_Next As System.Windows.Forms.Button
    Friend WithEvents Button_Exit As System.Windows.Forms.Button
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents Button_Prev As System.Windows.Forms.Button
    Friend WithEvents Button_Action As System.Windows.Forms.Button
    Friend WithEvents Button_Done As System.Windows.Forms.Button
    Friend WithEvents ComboBox_Steps As System.Windows.Forms.ComboBox
    Friend WithEvents Label_GoToStep As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Language As System.Windows.Forms.ComboBox

End Class
