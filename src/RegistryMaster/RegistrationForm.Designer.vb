Option Strict On
Partial Public Class RegistrationForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RegistrationForm))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblApp = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.editRegisteredTo = New System.Windows.Forms.TextBox
        Me.editRegistrationKey = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(112, 104)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(144, 48)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(216, 16)
        Me.lblVersion.TabIndex = 4
        Me.lblVersion.Text = "Version"
        '
        'lblApp
        '
        Me.lblApp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApp.Location = New System.Drawing.Point(144, 32)
        Me.lblApp.Name = "lblApp"
        Me.lblApp.Size = New System.Drawing.Size(216, 16)
        Me.lblApp.TabIndex = 3
        Me.lblApp.Text = "Registry Master"
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(16, 112)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(352, 80)
        Me.lblInfo.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Registered To:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 224)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Registration Key:"
        '
        'editRegisteredTo
        '
        Me.editRegisteredTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.editRegisteredTo.Location = New System.Drawing.Point(104, 200)
        Me.editRegisteredTo.Name = "editRegisteredTo"
        Me.editRegisteredTo.Size = New System.Drawing.Size(264, 20)
        Me.editRegisteredTo.TabIndex = 8
        Me.editRegisteredTo.Text = "DALTEREL, INC."
        '
        'editRegistrationKey
        '
        Me.editRegistrationKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.editRegistrationKey.Location = New System.Drawing.Point(104, 224)
        Me.editRegistrationKey.Name = "editRegistrationKey"
        Me.editRegistrationKey.Size = New System.Drawing.Size(264, 20)
        Me.editRegistrationKey.TabIndex = 9
        Me.editRegistrationKey.Text = "DEMO"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(114, 248)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(194, 248)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        '
        'RegistrationForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(382, 278)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.editRegistrationKey)
        Me.Controls.Add(Me.editRegisteredTo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblApp)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "RegistrationForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration Information"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblApp As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents editRegisteredTo As System.Windows.Forms.TextBox
    Friend WithEvents editRegistrationKey As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
#End Region

    Private components As System.ComponentModel.IContainer

End Class
