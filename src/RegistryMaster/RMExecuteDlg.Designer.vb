Partial Class RMExecuteDlg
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

    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents CurrentTaskProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblCurrentTaskText As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.CurrentTaskProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblCurrentTaskText = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblProgress
        '
        Me.lblProgress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.ForeColor = System.Drawing.Color.Green
        Me.lblProgress.Location = New System.Drawing.Point(8, 16)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(480, 16)
        Me.lblProgress.TabIndex = 0
        Me.lblProgress.Text = "Processing..."
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(8, 32)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(480, 23)
        Me.ProgressBar.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(209, 120)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'CurrentTaskProgressBar
        '
        Me.CurrentTaskProgressBar.Location = New System.Drawing.Point(6, 88)
        Me.CurrentTaskProgressBar.Name = "CurrentTaskProgressBar"
        Me.CurrentTaskProgressBar.Size = New System.Drawing.Size(480, 23)
        Me.CurrentTaskProgressBar.TabIndex = 3
        '
        'lblCurrentTaskText
        '
        Me.lblCurrentTaskText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentTaskText.ForeColor = System.Drawing.Color.Green
        Me.lblCurrentTaskText.Location = New System.Drawing.Point(6, 72)
        Me.lblCurrentTaskText.Name = "lblCurrentTaskText"
        Me.lblCurrentTaskText.Size = New System.Drawing.Size(480, 16)
        Me.lblCurrentTaskText.TabIndex = 4
        Me.lblCurrentTaskText.Text = "Ready"
        '
        'RMExecuteDlg
        '
        Me.AcceptButton = Me.btnCancel
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(492, 154)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCurrentTaskText)
        Me.Controls.Add(Me.CurrentTaskProgressBar)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.lblProgress)
        Me.Name = "RMExecuteDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Processing Registry Actions..."
        Me.ResumeLayout(False)

    End Sub

End Class
