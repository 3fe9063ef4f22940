Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents InitButton As System.Windows.Forms.Button
    Friend WithEvents ParamButton As System.Windows.Forms.Button
    Friend WithEvents EnableButton As System.Windows.Forms.Button
    Friend WithEvents MoveButton As System.Windows.Forms.Button
    Friend WithEvents ReadButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.InitButton = New System.Windows.Forms.Button
		Me.ParamButton = New System.Windows.Forms.Button
		Me.EnableButton = New System.Windows.Forms.Button
		Me.MoveButton = New System.Windows.Forms.Button
		Me.ReadButton = New System.Windows.Forms.Button
		Me.ExitButton = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'InitButton
		'
		Me.InitButton.Location = New System.Drawing.Point(20, 8)
		Me.InitButton.Name = "InitButton"
		Me.InitButton.Size = New System.Drawing.Size(204, 24)
		Me.InitButton.TabIndex = 0
		Me.InitButton.Text = "Initialize NMC Network"
		'
		'ParamButton
		'
		Me.ParamButton.Enabled = False
		Me.ParamButton.Location = New System.Drawing.Point(20, 36)
		Me.ParamButton.Name = "ParamButton"
		Me.ParamButton.Size = New System.Drawing.Size(204, 24)
		Me.ParamButton.TabIndex = 1
		Me.ParamButton.Text = "Set Parameters and Outputs"
		'
		'EnableButton
		'
		Me.EnableButton.Enabled = False
		Me.EnableButton.Location = New System.Drawing.Point(20, 64)
		Me.EnableButton.Name = "EnableButton"
		Me.EnableButton.Size = New System.Drawing.Size(204, 24)
		Me.EnableButton.TabIndex = 2
		Me.EnableButton.Text = "Enable Amplifier and Reset Position"
		'
		'MoveButton
		'
		Me.MoveButton.Enabled = False
		Me.MoveButton.Location = New System.Drawing.Point(20, 92)
		Me.MoveButton.Name = "MoveButton"
		Me.MoveButton.Size = New System.Drawing.Size(204, 24)
		Me.MoveButton.TabIndex = 3
		Me.MoveButton.Text = "Move to pos = 800"
		'
		'ReadButton
		'
		Me.ReadButton.Enabled = False
		Me.ReadButton.Location = New System.Drawing.Point(20, 120)
		Me.ReadButton.Name = "ReadButton"
		Me.ReadButton.Size = New System.Drawing.Size(204, 28)
		Me.ReadButton.TabIndex = 4
		Me.ReadButton.Text = "Read Position"
		'
		'ExitButton
		'
		Me.ExitButton.Location = New System.Drawing.Point(20, 152)
		Me.ExitButton.Name = "ExitButton"
		Me.ExitButton.Size = New System.Drawing.Size(204, 28)
		Me.ExitButton.TabIndex = 5
		Me.ExitButton.Text = "Exit"
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(248, 189)
		Me.Controls.Add(Me.ExitButton)
		Me.Controls.Add(Me.ReadButton)
		Me.Controls.Add(Me.MoveButton)
		Me.Controls.Add(Me.EnableButton)
		Me.Controls.Add(Me.ParamButton)
		Me.Controls.Add(Me.InitButton)
		Me.Name = "Form1"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "PIC-STEP Visual Basic Example"
		Me.ResumeLayout(False)

	End Sub

End Class
