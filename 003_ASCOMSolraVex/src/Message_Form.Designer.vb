<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Message_Form
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label_Info = New System.Windows.Forms.Label()
        Me.Label_Counter = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_Info
        '
        Me.Label_Info.AutoSize = True
        Me.Label_Info.Location = New System.Drawing.Point(12, 9)
        Me.Label_Info.Name = "Label_Info"
        Me.Label_Info.Size = New System.Drawing.Size(57, 13)
        Me.Label_Info.TabIndex = 0
        Me.Label_Info.Text = "Label_Info"
        '
        'Label_Counter
        '
        Me.Label_Counter.AutoSize = True
        Me.Label_Counter.Location = New System.Drawing.Point(12, 34)
        Me.Label_Counter.Name = "Label_Counter"
        Me.Label_Counter.Size = New System.Drawing.Size(76, 13)
        Me.Label_Counter.TabIndex = 0
        Me.Label_Counter.Text = "Label_Counter"
        '
        'Message_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 60)
        Me.Controls.Add(Me.Label_Counter)
        Me.Controls.Add(Me.Label_Info)
        Me.Name = "Message_Form"
        Me.Text = "Script Message"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_Info As System.Windows.Forms.Label
    Friend WithEvents Label_Counter As System.Windows.Forms.Label
End Class
