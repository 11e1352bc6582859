<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowTextDlg
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents editText As System.Windows.Forms.RichTextBox
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents btnSave As System.Windows.Forms.Button
  Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
  Friend WithEvents btnClose As System.Windows.Forms.Button
  Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
  Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
  Friend WithEvents btnPrint As System.Windows.Forms.Button

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ShowTextDlg))
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.editText = New System.Windows.Forms.RichTextBox
    Me.btnSave = New System.Windows.Forms.Button
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.btnClose = New System.Windows.Forms.Button
    Me.btnPrint = New System.Windows.Forms.Button
    Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog
    Me.PrintDialog = New System.Windows.Forms.PrintDialog
    Me.PrintDocument = New System.Drawing.Printing.PrintDocument
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.Panel1.Controls.Add(Me.editText)
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(416, 392)
    Me.Panel1.TabIndex = 0
    '
    'editText
    '
    Me.editText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.editText.Dock = System.Windows.Forms.DockStyle.Fill
    Me.editText.Location = New System.Drawing.Point(0, 0)
    Me.editText.Name = "editText"
    Me.editText.ReadOnly = True
    Me.editText.Size = New System.Drawing.Size(416, 392)
    Me.editText.TabIndex = 0
    Me.editText.Text = ""
    '
    'btnSave
    '
    Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSave.Location = New System.Drawing.Point(75, 8)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.TabIndex = 1
    Me.btnSave.Text = "&Save"
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.btnClose)
    Me.Panel2.Controls.Add(Me.btnSave)
    Me.Panel2.Controls.Add(Me.btnPrint)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel2.Location = New System.Drawing.Point(0, 394)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(416, 40)
    Me.Panel2.TabIndex = 2
    '
    'btnClose
    '
    Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnClose.Location = New System.Drawing.Point(267, 8)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.TabIndex = 3
    Me.btnClose.Text = "&Close"
    '
    'btnPrint
    '
    Me.btnPrint.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnPrint.Location = New System.Drawing.Point(171, 8)
    Me.btnPrint.Name = "btnPrint"
    Me.btnPrint.TabIndex = 2
    Me.btnPrint.Text = "&Print"
    '
    'SaveFileDlg
    '
    Me.SaveFileDlg.Filter = "Text File (*.txt)|*.txt|All files (*.*)|*.*"
    Me.SaveFileDlg.Title = "Save"
    '
    'ShowTextDlg
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(416, 434)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Panel1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimizeBox = False
    Me.Name = "ShowTextDlg"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Text"
    Me.TopMost = True
    Me.Panel1.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
