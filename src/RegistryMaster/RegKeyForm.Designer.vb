Partial Public Class RegKeyForm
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents actionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents chkIncludeSubkeys As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents editRegKey As System.Windows.Forms.TextBox
    Friend WithEvents editValueName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents valueTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents hiveCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents editData As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label2 = New System.Windows.Forms.Label
        Me.actionCombo = New System.Windows.Forms.ComboBox
        Me.chkIncludeSubkeys = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.editRegKey = New System.Windows.Forms.TextBox
        Me.editValueName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.valueTypeCombo = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.hiveCombo = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.editData = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Action:"
        '
        'actionCombo
        '
        Me.actionCombo.Anchor = ((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.actionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.actionCombo.Items.AddRange(New Object() {"Read", "Write", "Delete"})
        Me.actionCombo.Location = New System.Drawing.Point(88, 8)
        Me.actionCombo.Name = "actionCombo"
        Me.actionCombo.Size = New System.Drawing.Size(120, 21)
        Me.actionCombo.TabIndex = 0
        Me.ToolTip.SetToolTip(Me.actionCombo, "Select action to perform.")
        '
        'chkIncludeSubkeys
        '
        Me.chkIncludeSubkeys.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.chkIncludeSubkeys.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkIncludeSubkeys.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeSubkeys.Location = New System.Drawing.Point(216, 8)
        Me.chkIncludeSubkeys.Name = "chkIncludeSubkeys"
        Me.chkIncludeSubkeys.Size = New System.Drawing.Size(120, 24)
        Me.chkIncludeSubkeys.TabIndex = 1
        Me.chkIncludeSubkeys.Text = "&Include Subkeys"
        Me.ToolTip.SetToolTip(Me.chkIncludeSubkeys, "Specify whether or not to include subkeys when performing action.")
        Me.chkIncludeSubkeys.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Registry Key:"
        '
        'editRegKey
        '
        Me.editRegKey.Location = New System.Drawing.Point(88, 56)
        Me.editRegKey.Name = "editRegKey"
        Me.editRegKey.Size = New System.Drawing.Size(248, 20)
        Me.editRegKey.TabIndex = 3
        Me.editRegKey.Text = ""
        Me.ToolTip.SetToolTip(Me.editRegKey, "Specify registry key to read/write/delete (i.e. Software\Dalterel\TestKey)")
        '
        'editValueName
        '
        Me.editValueName.Location = New System.Drawing.Point(88, 80)
        Me.editValueName.Name = "editValueName"
        Me.editValueName.Size = New System.Drawing.Size(248, 20)
        Me.editValueName.TabIndex = 4
        Me.editValueName.Text = ""
        Me.ToolTip.SetToolTip(Me.editValueName, "Optional. Specify value name to read/write/delete.")
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Value Name:"
        '
        'valueTypeCombo
        '
        Me.valueTypeCombo.Anchor = ((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.valueTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.valueTypeCombo.Enabled = False
        Me.valueTypeCombo.Items.AddRange(New Object() {"REG_SZ", "REG_MULTI_SZ", "REG_DWORD", "REG_BINARY"})
        Me.valueTypeCombo.Location = New System.Drawing.Point(88, 104)
        Me.valueTypeCombo.Name = "valueTypeCombo"
        Me.valueTypeCombo.Size = New System.Drawing.Size(248, 21)
        Me.valueTypeCombo.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.valueTypeCombo, "Select the value type for the data.")
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Value Type:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Data:"
        '
        'btnOK
        '
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(91, 208)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(179, 208)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        '
        'hiveCombo
        '
        Me.hiveCombo.Anchor = ((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.hiveCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hiveCombo.Items.AddRange(New Object() {"HKEY_CLASSES_ROOT", "HKEY_LOCAL_MACHINE", "HKEY_USERS"})
        Me.hiveCombo.Location = New System.Drawing.Point(88, 32)
        Me.hiveCombo.Name = "hiveCombo"
        Me.hiveCombo.Size = New System.Drawing.Size(248, 21)
        Me.hiveCombo.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.hiveCombo, "Select registry hive.")
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Hive:"
        '
        'editData
        '
        Me.editData.AcceptsReturn = True
        Me.editData.Location = New System.Drawing.Point(88, 128)
        Me.editData.Multiline = True
        Me.editData.Name = "editData"
        Me.editData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.editData.Size = New System.Drawing.Size(248, 72)
        Me.editData.TabIndex = 6
        Me.editData.Text = ""
        '
        'RegKeyForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(344, 236)
        Me.Controls.Add(Me.editData)
        Me.Controls.Add(Me.editValueName)
        Me.Controls.Add(Me.editRegKey)
        Me.Controls.Add(Me.hiveCombo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.valueTypeCombo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkIncludeSubkeys)
        Me.Controls.Add(Me.actionCombo)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegKeyForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registry Key Action"
        Me.ResumeLayout(False)

    End Sub

End Class
