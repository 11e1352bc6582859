Partial Class RegMasterForm

   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not components Is Nothing Then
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
   Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
   Friend WithEvents mnuFileMenu As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
   Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RegMasterForm))
      Me.MainMenu = New System.Windows.Forms.MainMenu
      Me.mnuFileMenu = New System.Windows.Forms.MenuItem
      Me.mnuFileImport = New System.Windows.Forms.MenuItem
      Me.mnuFileImportComputer = New System.Windows.Forms.MenuItem
      Me.mnuFileImportFromAD = New System.Windows.Forms.MenuItem
      Me.mnuFileImportFromTxt = New System.Windows.Forms.MenuItem
      Me.mnuFileImportReg = New System.Windows.Forms.MenuItem
      Me.mnuFileExport = New System.Windows.Forms.MenuItem
      Me.mnuFileExportCompList = New System.Windows.Forms.MenuItem
      Me.mnuFileExportRegActions = New System.Windows.Forms.MenuItem
      Me.MenuItem3 = New System.Windows.Forms.MenuItem
      Me.mnuFileClearResults = New System.Windows.Forms.MenuItem
      Me.mnuFileSaveResultsAs = New System.Windows.Forms.MenuItem
      Me.MenuItem4 = New System.Windows.Forms.MenuItem
      Me.mnuFileExit = New System.Windows.Forms.MenuItem
      Me.mnuEdit = New System.Windows.Forms.MenuItem
      Me.mnuEditComputers = New System.Windows.Forms.MenuItem
      Me.mnuComputerRemove = New System.Windows.Forms.MenuItem
      Me.mnuComputerClear = New System.Windows.Forms.MenuItem
      Me.mnuEditRegistry = New System.Windows.Forms.MenuItem
      Me.mnuEditRegistryAdd = New System.Windows.Forms.MenuItem
      Me.mnuEditRegistryDelete = New System.Windows.Forms.MenuItem
      Me.mnuEditRegistryClear = New System.Windows.Forms.MenuItem
      Me.mnuHelpMenu = New System.Windows.Forms.MenuItem
      Me.mnuHelpContents = New System.Windows.Forms.MenuItem
      Me.mnuHelpIndex = New System.Windows.Forms.MenuItem
      Me.MenuItem2 = New System.Windows.Forms.MenuItem
      Me.mnuHelpLicense = New System.Windows.Forms.MenuItem
      Me.mnuHelpRegister = New System.Windows.Forms.MenuItem
      Me.MenuItem1 = New System.Windows.Forms.MenuItem
      Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
      Me.StatusBar = New System.Windows.Forms.StatusBar
      Me.ResultsPanel = New System.Windows.Forms.Panel
      Me.Label3 = New System.Windows.Forms.Label
      Me.ResultsText = New System.Windows.Forms.RichTextBox
      Me.mnuResultsContext = New System.Windows.Forms.ContextMenu
      Me.mnuClearResults = New System.Windows.Forms.MenuItem
      Me.mnuSaveResults = New System.Windows.Forms.MenuItem
      Me.Splitter1 = New System.Windows.Forms.Splitter
      Me.ComputerPanel = New System.Windows.Forms.Panel
      Me.Label1 = New System.Windows.Forms.Label
      Me.btnAddComputer = New System.Windows.Forms.Button
      Me.editComputer = New System.Windows.Forms.TextBox
      Me.ComputerList = New System.Windows.Forms.ListBox
      Me.mnuComputerContext = New System.Windows.Forms.ContextMenu
      Me.mnuRemoveComputer = New System.Windows.Forms.MenuItem
      Me.mnuClearComputerList = New System.Windows.Forms.MenuItem
      Me.mnuImportComputerList = New System.Windows.Forms.MenuItem
      Me.mnuImportCompAD = New System.Windows.Forms.MenuItem
      Me.mnuImportCompTxt = New System.Windows.Forms.MenuItem
      Me.mnuExportCompList = New System.Windows.Forms.MenuItem
      Me.RegKeyPanel = New System.Windows.Forms.Panel
      Me.btnGo = New System.Windows.Forms.Button
      Me.btnAddKey = New System.Windows.Forms.Button
      Me.btnImportKey = New System.Windows.Forms.Button
      Me.btnDeleteKey = New System.Windows.Forms.Button
      Me.RegActionList = New System.Windows.Forms.ListBox
      Me.mnuRegActionContext = New System.Windows.Forms.ContextMenu
      Me.mnuAddRegAction = New System.Windows.Forms.MenuItem
      Me.mnuEditRegAction = New System.Windows.Forms.MenuItem
      Me.mnuDeleteRegAction = New System.Windows.Forms.MenuItem
      Me.mnuClearAllRegAction = New System.Windows.Forms.MenuItem
      Me.mnuImportRegAction = New System.Windows.Forms.MenuItem
      Me.mnuExportRegActions = New System.Windows.Forms.MenuItem
      Me.Label2 = New System.Windows.Forms.Label
      Me.CompOpenFileDialog = New System.Windows.Forms.OpenFileDialog
      Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
      Me.ResultsSaveFileDialog = New System.Windows.Forms.SaveFileDialog
      Me.RegOpenFileDialog = New System.Windows.Forms.OpenFileDialog
      Me.SaveComputerDialog = New System.Windows.Forms.SaveFileDialog
      Me.SaveRegActionFileDialog = New System.Windows.Forms.SaveFileDialog
      Me.ResultsPanel.SuspendLayout()
      Me.ComputerPanel.SuspendLayout()
      Me.RegKeyPanel.SuspendLayout()
      Me.SuspendLayout()
      '
      'MainMenu
      '
      Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileMenu, Me.mnuEdit, Me.mnuHelpMenu})
      '
      'mnuFileMenu
      '
      Me.mnuFileMenu.Index = 0
      Me.mnuFileMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileImport, Me.mnuFileExport, Me.MenuItem3, Me.mnuFileClearResults, Me.mnuFileSaveResultsAs, Me.MenuItem4, Me.mnuFileExit})
      Me.mnuFileMenu.Text = "&File"
      '
      'mnuFileImport
      '
      Me.mnuFileImport.Index = 0
      Me.mnuFileImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileImportComputer, Me.mnuFileImportReg})
      Me.mnuFileImport.Text = "&Import"
      '
      'mnuFileImportComputer
      '
      Me.mnuFileImportComputer.Index = 0
      Me.mnuFileImportComputer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileImportFromAD, Me.mnuFileImportFromTxt})
      Me.mnuFileImportComputer.Text = "&Computer List"
      '
      'mnuFileImportFromAD
      '
      Me.mnuFileImportFromAD.Index = 0
      Me.mnuFileImportFromAD.Text = "From Active Directory"
      '
      'mnuFileImportFromTxt
      '
      Me.mnuFileImportFromTxt.Index = 1
      Me.mnuFileImportFromTxt.Text = "From Text File"
      '
      'mnuFileImportReg
      '
      Me.mnuFileImportReg.Index = 1
      Me.mnuFileImportReg.Text = "&Registry Actions"
      '
      'mnuFileExport
      '
      Me.mnuFileExport.Index = 1
      Me.mnuFileExport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileExportCompList, Me.mnuFileExportRegActions})
      Me.mnuFileExport.Text = "&Export"
      '
      'mnuFileExportCompList
      '
      Me.mnuFileExportCompList.Index = 0
      Me.mnuFileExportCompList.Text = "Computer List"
      '
      'mnuFileExportRegActions
      '
      Me.mnuFileExportRegActions.Index = 1
      Me.mnuFileExportRegActions.Text = "Registry Actions"
      '
      'MenuItem3
      '
      Me.MenuItem3.Index = 2
      Me.MenuItem3.Text = "-"
      '
      'mnuFileClearResults
      '
      Me.mnuFileClearResults.Index = 3
      Me.mnuFileClearResults.Text = "&Clear Results"
      '
      'mnuFileSaveResultsAs
      '
      Me.mnuFileSaveResultsAs.Index = 4
      Me.mnuFileSaveResultsAs.Text = "Save Results As..."
      '
      'MenuItem4
      '
      Me.MenuItem4.Index = 5
      Me.MenuItem4.Text = "-"
      '
      'mnuFileExit
      '
      Me.mnuFileExit.Index = 6
      Me.mnuFileExit.Text = "E&xit"
      '
      'mnuEdit
      '
      Me.mnuEdit.Index = 1
      Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditComputers, Me.mnuEditRegistry})
      Me.mnuEdit.Text = "&Edit"
      '
      'mnuEditComputers
      '
      Me.mnuEditComputers.Index = 0
      Me.mnuEditComputers.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuComputerRemove, Me.mnuComputerClear})
      Me.mnuEditComputers.Text = "&Computer List"
      '
      'mnuComputerRemove
      '
      Me.mnuComputerRemove.Index = 0
      Me.mnuComputerRemove.Text = "&Remove Selected"
      '
      'mnuComputerClear
      '
      Me.mnuComputerClear.Index = 1
      Me.mnuComputerClear.Text = "&Clear All"
      '
      'mnuEditRegistry
      '
      Me.mnuEditRegistry.Index = 1
      Me.mnuEditRegistry.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditRegistryAdd, Me.mnuEditRegistryDelete, Me.mnuEditRegistryClear})
      Me.mnuEditRegistry.Text = "&Registry Actions"
      '
      'mnuEditRegistryAdd
      '
      Me.mnuEditRegistryAdd.Index = 0
      Me.mnuEditRegistryAdd.Text = "&Add"
      '
      'mnuEditRegistryDelete
      '
      Me.mnuEditRegistryDelete.Index = 1
      Me.mnuEditRegistryDelete.Text = "&Delete"
      '
      'mnuEditRegistryClear
      '
      Me.mnuEditRegistryClear.Index = 2
      Me.mnuEditRegistryClear.Text = "&Clear All"
      '
      'mnuHelpMenu
      '
      Me.mnuHelpMenu.Index = 2
      Me.mnuHelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpContents, Me.mnuHelpIndex, Me.MenuItem2, Me.mnuHelpLicense, Me.mnuHelpRegister, Me.MenuItem1, Me.mnuHelpAbout})
      Me.mnuHelpMenu.Text = "&Help"
      '
      'mnuHelpContents
      '
      Me.mnuHelpContents.Index = 0
      Me.mnuHelpContents.Text = "&Contents"
      '
      'mnuHelpIndex
      '
      Me.mnuHelpIndex.Index = 1
      Me.mnuHelpIndex.Text = "&Index"
      '
      'MenuItem2
      '
      Me.MenuItem2.Index = 2
      Me.MenuItem2.Text = "-"
      '
      'mnuHelpLicense
      '
      Me.mnuHelpLicense.Index = 3
      Me.mnuHelpLicense.Text = "&License"
      '
      'mnuHelpRegister
      '
      Me.mnuHelpRegister.Index = 4
      Me.mnuHelpRegister.Text = "&Register"
      '
      'MenuItem1
      '
      Me.MenuItem1.Index = 5
      Me.MenuItem1.Text = "-"
      '
      'mnuHelpAbout
      '
      Me.mnuHelpAbout.Index = 6
      Me.mnuHelpAbout.Text = "&About"
      '
      'StatusBar
      '
      Me.StatusBar.Location = New System.Drawing.Point(0, 380)
      Me.StatusBar.Name = "StatusBar"
      Me.StatusBar.Size = New System.Drawing.Size(642, 22)
      Me.StatusBar.TabIndex = 0
      '
      'ResultsPanel
      '
      Me.ResultsPanel.Controls.Add(Me.Label3)
      Me.ResultsPanel.Controls.Add(Me.ResultsText)
      Me.ResultsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.ResultsPanel.Location = New System.Drawing.Point(0, 268)
      Me.ResultsPanel.Name = "ResultsPanel"
      Me.ResultsPanel.Size = New System.Drawing.Size(642, 112)
      Me.ResultsPanel.TabIndex = 3
      '
      'Label3
      '
      Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label3.Location = New System.Drawing.Point(8, 8)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(100, 16)
      Me.Label3.TabIndex = 5
      Me.Label3.Text = "Results:"
      '
      'ResultsText
      '
      Me.ResultsText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.ResultsText.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
      Me.ResultsText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.ResultsText.ContextMenu = Me.mnuResultsContext
      Me.ResultsText.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.ResultsText.DetectUrls = False
      Me.ResultsText.Location = New System.Drawing.Point(0, 24)
      Me.ResultsText.Name = "ResultsText"
      Me.ResultsText.ReadOnly = True
      Me.ResultsText.Size = New System.Drawing.Size(642, 88)
      Me.ResultsText.TabIndex = 0
      Me.ResultsText.Text = ""
      Me.ToolTip.SetToolTip(Me.ResultsText, "Right click to clear or save results.")
      Me.ResultsText.WordWrap = False
      '
      'mnuResultsContext
      '
      Me.mnuResultsContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuClearResults, Me.mnuSaveResults})
      '
      'mnuClearResults
      '
      Me.mnuClearResults.Index = 0
      Me.mnuClearResults.Text = "Clear"
      '
      'mnuSaveResults
      '
      Me.mnuSaveResults.Index = 1
      Me.mnuSaveResults.Text = "Save As..."
      '
      'Splitter1
      '
      Me.Splitter1.BackColor = System.Drawing.Color.Black
      Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.Splitter1.Location = New System.Drawing.Point(0, 265)
      Me.Splitter1.Name = "Splitter1"
      Me.Splitter1.Size = New System.Drawing.Size(642, 3)
      Me.Splitter1.TabIndex = 3
      Me.Splitter1.TabStop = False
      '
      'ComputerPanel
      '
      Me.ComputerPanel.AutoScroll = True
      Me.ComputerPanel.AutoScrollMinSize = New System.Drawing.Size(200, 0)
      Me.ComputerPanel.Controls.Add(Me.Label1)
      Me.ComputerPanel.Controls.Add(Me.btnAddComputer)
      Me.ComputerPanel.Controls.Add(Me.editComputer)
      Me.ComputerPanel.Controls.Add(Me.ComputerList)
      Me.ComputerPanel.Dock = System.Windows.Forms.DockStyle.Left
      Me.ComputerPanel.Location = New System.Drawing.Point(0, 0)
      Me.ComputerPanel.Name = "ComputerPanel"
      Me.ComputerPanel.Size = New System.Drawing.Size(200, 265)
      Me.ComputerPanel.TabIndex = 1
      '
      'Label1
      '
      Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label1.Location = New System.Drawing.Point(8, 8)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(100, 16)
      Me.Label1.TabIndex = 0
      Me.Label1.Text = "Computer List:"
      '
      'btnAddComputer
      '
      Me.btnAddComputer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnAddComputer.Cursor = System.Windows.Forms.Cursors.Hand
      Me.btnAddComputer.Enabled = False
      Me.btnAddComputer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnAddComputer.Location = New System.Drawing.Point(128, 30)
      Me.btnAddComputer.Name = "btnAddComputer"
      Me.btnAddComputer.Size = New System.Drawing.Size(64, 24)
      Me.btnAddComputer.TabIndex = 1
      Me.btnAddComputer.Tag = ""
      Me.btnAddComputer.Text = "&Add"
      Me.ToolTip.SetToolTip(Me.btnAddComputer, "Click this button to add computer name to list.")
      '
      'editComputer
      '
      Me.editComputer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.editComputer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.editComputer.Location = New System.Drawing.Point(8, 32)
      Me.editComputer.Name = "editComputer"
      Me.editComputer.Size = New System.Drawing.Size(112, 20)
      Me.editComputer.TabIndex = 0
      Me.editComputer.Text = "Computername"
      Me.ToolTip.SetToolTip(Me.editComputer, "Enter computer name to add here.")
      '
      'ComputerList
      '
      Me.ComputerList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.ComputerList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.ComputerList.ContextMenu = Me.mnuComputerContext
      Me.ComputerList.IntegralHeight = False
      Me.ComputerList.Location = New System.Drawing.Point(8, 56)
      Me.ComputerList.Name = "ComputerList"
      Me.ComputerList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
      Me.ComputerList.Size = New System.Drawing.Size(184, 205)
      Me.ComputerList.Sorted = True
      Me.ComputerList.TabIndex = 2
      Me.ToolTip.SetToolTip(Me.ComputerList, "List of computers to perform registry actions on. Right click for menu options.")
      '
      'mnuComputerContext
      '
      Me.mnuComputerContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRemoveComputer, Me.mnuClearComputerList, Me.mnuImportComputerList, Me.mnuExportCompList})
      '
      'mnuRemoveComputer
      '
      Me.mnuRemoveComputer.Index = 0
      Me.mnuRemoveComputer.Text = "Remove Computer(s)"
      '
      'mnuClearComputerList
      '
      Me.mnuClearComputerList.Index = 1
      Me.mnuClearComputerList.Text = "Clear Computer List"
      '
      'mnuImportComputerList
      '
      Me.mnuImportComputerList.Index = 2
      Me.mnuImportComputerList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImportCompAD, Me.mnuImportCompTxt})
      Me.mnuImportComputerList.Text = "Import Computer List"
      '
      'mnuImportCompAD
      '
      Me.mnuImportCompAD.Index = 0
      Me.mnuImportCompAD.Text = "From Active Directory"
      '
      'mnuImportCompTxt
      '
      Me.mnuImportCompTxt.Index = 1
      Me.mnuImportCompTxt.Text = "From Text File"
      '
      'mnuExportCompList
      '
      Me.mnuExportCompList.Index = 3
      Me.mnuExportCompList.Text = "Export Computer List"
      '
      'RegKeyPanel
      '
      Me.RegKeyPanel.Controls.Add(Me.btnGo)
      Me.RegKeyPanel.Controls.Add(Me.btnAddKey)
      Me.RegKeyPanel.Controls.Add(Me.btnImportKey)
      Me.RegKeyPanel.Controls.Add(Me.btnDeleteKey)
      Me.RegKeyPanel.Controls.Add(Me.RegActionList)
      Me.RegKeyPanel.Controls.Add(Me.Label2)
      Me.RegKeyPanel.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RegKeyPanel.Location = New System.Drawing.Point(200, 0)
      Me.RegKeyPanel.Name = "RegKeyPanel"
      Me.RegKeyPanel.Size = New System.Drawing.Size(442, 265)
      Me.RegKeyPanel.TabIndex = 2
      '
      'btnGo
      '
      Me.btnGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnGo.BackColor = System.Drawing.SystemColors.Control
      Me.btnGo.Cursor = System.Windows.Forms.Cursors.Hand
      Me.btnGo.Enabled = False
      Me.btnGo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnGo.Location = New System.Drawing.Point(328, 238)
      Me.btnGo.Name = "btnGo"
      Me.btnGo.Size = New System.Drawing.Size(104, 23)
      Me.btnGo.TabIndex = 5
      Me.btnGo.Text = "&GO"
      Me.ToolTip.SetToolTip(Me.btnGo, "Click to perform all registry actions on computers listed in the computer list.")
      '
      'btnAddKey
      '
      Me.btnAddKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.btnAddKey.Cursor = System.Windows.Forms.Cursors.Hand
      Me.btnAddKey.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnAddKey.Location = New System.Drawing.Point(8, 238)
      Me.btnAddKey.Name = "btnAddKey"
      Me.btnAddKey.Size = New System.Drawing.Size(64, 23)
      Me.btnAddKey.TabIndex = 0
      Me.btnAddKey.Text = "A&dd"
      Me.ToolTip.SetToolTip(Me.btnAddKey, "Click to add a registry action.")
      '
      'btnImportKey
      '
      Me.btnImportKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.btnImportKey.Cursor = System.Windows.Forms.Cursors.Hand
      Me.btnImportKey.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnImportKey.Location = New System.Drawing.Point(152, 238)
      Me.btnImportKey.Name = "btnImportKey"
      Me.btnImportKey.Size = New System.Drawing.Size(64, 23)
      Me.btnImportKey.TabIndex = 3
      Me.btnImportKey.Text = "&Import"
      Me.ToolTip.SetToolTip(Me.btnImportKey, "Click to import a registry file.")
      '
      'btnDeleteKey
      '
      Me.btnDeleteKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.btnDeleteKey.Cursor = System.Windows.Forms.Cursors.Hand
      Me.btnDeleteKey.Enabled = False
      Me.btnDeleteKey.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnDeleteKey.Location = New System.Drawing.Point(80, 238)
      Me.btnDeleteKey.Name = "btnDeleteKey"
      Me.btnDeleteKey.Size = New System.Drawing.Size(64, 23)
      Me.btnDeleteKey.TabIndex = 2
      Me.btnDeleteKey.Text = "D&elete"
      Me.ToolTip.SetToolTip(Me.btnDeleteKey, "Click to delete a registry action.")
      '
      'RegActionList
      '
      Me.RegActionList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.RegActionList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.RegActionList.ContextMenu = Me.mnuRegActionContext
      Me.RegActionList.HorizontalScrollbar = True
      Me.RegActionList.IntegralHeight = False
      Me.RegActionList.Location = New System.Drawing.Point(8, 30)
      Me.RegActionList.Name = "RegActionList"
      Me.RegActionList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
      Me.RegActionList.Size = New System.Drawing.Size(427, 206)
      Me.RegActionList.TabIndex = 1
      Me.ToolTip.SetToolTip(Me.RegActionList, "List of registry actions to perform. Right click for menu options.")
      '
      'mnuRegActionContext
      '
      Me.mnuRegActionContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddRegAction, Me.mnuEditRegAction, Me.mnuDeleteRegAction, Me.mnuClearAllRegAction, Me.mnuImportRegAction, Me.mnuExportRegActions})
      '
      'mnuAddRegAction
      '
      Me.mnuAddRegAction.Index = 0
      Me.mnuAddRegAction.Text = "Add"
      '
      'mnuEditRegAction
      '
      Me.mnuEditRegAction.Index = 1
      Me.mnuEditRegAction.Text = "Edit"
      '
      'mnuDeleteRegAction
      '
      Me.mnuDeleteRegAction.Index = 2
      Me.mnuDeleteRegAction.Text = "Delete"
      '
      'mnuClearAllRegAction
      '
      Me.mnuClearAllRegAction.Index = 3
      Me.mnuClearAllRegAction.Text = "Clear All"
      '
      'mnuImportRegAction
      '
      Me.mnuImportRegAction.Index = 4
      Me.mnuImportRegAction.Text = "Import"
      '
      'mnuExportRegActions
      '
      Me.mnuExportRegActions.Index = 5
      Me.mnuExportRegActions.Text = "Export"
      '
      'Label2
      '
      Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label2.Location = New System.Drawing.Point(8, 8)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(100, 16)
      Me.Label2.TabIndex = 4
      Me.Label2.Text = "Registry Actions:"
      '
      'CompOpenFileDialog
      '
      Me.CompOpenFileDialog.DefaultExt = "txt"
      Me.CompOpenFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
      Me.CompOpenFileDialog.ReadOnlyChecked = True
      Me.CompOpenFileDialog.Title = "Select file containing computer names"
      '
      'ResultsSaveFileDialog
      '
      Me.ResultsSaveFileDialog.DefaultExt = "txt"
      Me.ResultsSaveFileDialog.FileName = "results.txt"
      Me.ResultsSaveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
      Me.ResultsSaveFileDialog.Title = "Save Results As..."
      '
      'RegOpenFileDialog
      '
      Me.RegOpenFileDialog.DefaultExt = "reg"
      Me.RegOpenFileDialog.Filter = "Registry Actions (*.rga)|*.rga|Registry Files (*.reg)|*.reg"
      Me.RegOpenFileDialog.Title = "Select registry file to import"
      '
      'SaveComputerDialog
      '
      Me.SaveComputerDialog.DefaultExt = "txt"
      Me.SaveComputerDialog.FileName = "computers"
      Me.SaveComputerDialog.Filter = "Text Files (*.txt)|*.txt"
      Me.SaveComputerDialog.Title = "Save computer list as..."
      '
      'SaveRegActionFileDialog
      '
      Me.SaveRegActionFileDialog.DefaultExt = "rga"
      Me.SaveRegActionFileDialog.FileName = "RegActions"
      Me.SaveRegActionFileDialog.Filter = "Registry Actions (*.rga)|*.rga"
      Me.SaveRegActionFileDialog.Title = "Save Registry Actions As..."
      '
      'RegMasterForm
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(642, 402)
      Me.Controls.Add(Me.RegKeyPanel)
      Me.Controls.Add(Me.ComputerPanel)
      Me.Controls.Add(Me.Splitter1)
      Me.Controls.Add(Me.ResultsPanel)
      Me.Controls.Add(Me.StatusBar)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Menu = Me.MainMenu
      Me.MinimumSize = New System.Drawing.Size(550, 300)
      Me.Name = "RegMasterForm"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Registry Master"
      Me.ResultsPanel.ResumeLayout(False)
      Me.ComputerPanel.ResumeLayout(False)
      Me.RegKeyPanel.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub

   Friend WithEvents ComputerPanel As System.Windows.Forms.Panel
   Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
   Friend WithEvents ResultsText As System.Windows.Forms.RichTextBox
   Friend WithEvents ResultsPanel As System.Windows.Forms.Panel
   Friend WithEvents mnuFileImportFromTxt As System.Windows.Forms.MenuItem
   Friend WithEvents mnuHelpIndex As System.Windows.Forms.MenuItem
   Friend WithEvents mnuComputerClear As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileSaveResultsAs As System.Windows.Forms.MenuItem
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents mnuFileImportFromAD As System.Windows.Forms.MenuItem
   Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
   Friend WithEvents mnuImportCompAD As System.Windows.Forms.MenuItem
   Friend WithEvents mnuImportCompTxt As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileImport As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileImportReg As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileImportComputer As System.Windows.Forms.MenuItem
   Friend WithEvents SaveRegActionFileDialog As System.Windows.Forms.SaveFileDialog
   Friend WithEvents mnuEditComputers As System.Windows.Forms.MenuItem
   Friend WithEvents mnuExportRegActions As System.Windows.Forms.MenuItem
   Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileExportRegActions As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileExportCompList As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileExport As System.Windows.Forms.MenuItem
   Friend WithEvents SaveComputerDialog As System.Windows.Forms.SaveFileDialog
   Friend WithEvents mnuExportCompList As System.Windows.Forms.MenuItem
   Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
   Friend WithEvents mnuDeleteRegAction As System.Windows.Forms.MenuItem
   Friend WithEvents mnuAddRegAction As System.Windows.Forms.MenuItem
   Friend WithEvents mnuClearAllRegAction As System.Windows.Forms.MenuItem
   Friend WithEvents mnuRegActionContext As System.Windows.Forms.ContextMenu
   Friend WithEvents mnuImportRegAction As System.Windows.Forms.MenuItem
   Friend WithEvents mnuEditRegAction As System.Windows.Forms.MenuItem
   Friend WithEvents mnuEditRegistryClear As System.Windows.Forms.MenuItem
   Friend WithEvents ResultsSaveFileDialog As System.Windows.Forms.SaveFileDialog
   Friend WithEvents RegOpenFileDialog As System.Windows.Forms.OpenFileDialog
   Friend WithEvents mnuEditRegistryDelete As System.Windows.Forms.MenuItem
   Friend WithEvents mnuHelpRegister As System.Windows.Forms.MenuItem
   Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
   Friend WithEvents mnuHelpLicense As System.Windows.Forms.MenuItem
   Friend WithEvents RegActionList As System.Windows.Forms.ListBox
   Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
   Friend WithEvents CompOpenFileDialog As System.Windows.Forms.OpenFileDialog
   Friend WithEvents mnuSaveResults As System.Windows.Forms.MenuItem
   Friend WithEvents mnuClearResults As System.Windows.Forms.MenuItem
   Friend WithEvents mnuResultsContext As System.Windows.Forms.ContextMenu
   Friend WithEvents btnGo As System.Windows.Forms.Button
   Friend WithEvents mnuComputerRemove As System.Windows.Forms.MenuItem
   Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
   Friend WithEvents mnuEditRegistryAdd As System.Windows.Forms.MenuItem
   Friend WithEvents mnuImportComputerList As System.Windows.Forms.MenuItem
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents mnuClearComputerList As System.Windows.Forms.MenuItem
   Friend WithEvents mnuRemoveComputer As System.Windows.Forms.MenuItem
   Friend WithEvents mnuComputerContext As System.Windows.Forms.ContextMenu
   Friend WithEvents btnImportKey As System.Windows.Forms.Button
   Friend WithEvents btnDeleteKey As System.Windows.Forms.Button
   Friend WithEvents btnAddKey As System.Windows.Forms.Button
   Friend WithEvents mnuHelpContents As System.Windows.Forms.MenuItem
   Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
   Friend WithEvents mnuHelpMenu As System.Windows.Forms.MenuItem
   Friend WithEvents mnuFileClearResults As System.Windows.Forms.MenuItem
   Friend WithEvents mnuEditRegistry As System.Windows.Forms.MenuItem
   Friend WithEvents RegKeyPanel As System.Windows.Forms.Panel
   Friend WithEvents ComputerList As System.Windows.Forms.ListBox
   Friend WithEvents btnAddComputer As System.Windows.Forms.Button
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents editComputer As System.Windows.Forms.TextBox
End Class
