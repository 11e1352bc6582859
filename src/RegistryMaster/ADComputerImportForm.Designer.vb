Partial Public Class ADComputerImportForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents ADTree As System.Windows.Forms.TreeView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents ComputerList As System.Windows.Forms.ListBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAdd = New System.Windows.Forms.Button
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.ADTree = New System.Windows.Forms.TreeView
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.ComputerList = New System.Windows.Forms.ListBox
        Me.Panel1.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 314)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(536, 40)
        Me.Panel1.TabIndex = 1
        '
        'btnAdd
        '
        Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdd.Enabled = False
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Location = New System.Drawing.Point(400, 8)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(128, 23)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add to Computer List"
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.ADTree)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(240, 314)
        Me.LeftPanel.TabIndex = 2
        '
        'ADTree
        '
        Me.ADTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADTree.ImageIndex = -1
        Me.ADTree.Location = New System.Drawing.Point(0, 0)
        Me.ADTree.Name = "ADTree"
        Me.ADTree.SelectedImageIndex = -1
        Me.ADTree.Size = New System.Drawing.Size(240, 314)
        Me.ADTree.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(240, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 314)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.ComputerList)
        Me.ListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListPanel.Location = New System.Drawing.Point(243, 0)
        Me.ListPanel.Name = "ListPanel"
        Me.ListPanel.Size = New System.Drawing.Size(293, 314)
        Me.ListPanel.TabIndex = 4
        '
        'ComputerList
        '
        Me.ComputerList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComputerList.IntegralHeight = False
        Me.ComputerList.Location = New System.Drawing.Point(0, 0)
        Me.ComputerList.Name = "ComputerList"
        Me.ComputerList.ScrollAlwaysVisible = True
        Me.ComputerList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ComputerList.Size = New System.Drawing.Size(293, 314)
        Me.ComputerList.Sorted = True
        Me.ComputerList.TabIndex = 0
        '
        'ADComputerImportForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(536, 354)
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ADComputerImportForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select computers from Active Directory"
        Me.Panel1.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.ListPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
