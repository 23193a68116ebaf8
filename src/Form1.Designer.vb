Imports System.Windows.Forms.HtmlElementEventArgs
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Management
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Partial Public Class Form1

    'This Form's Area
    '###############################################################################################################################################################################

    Inherits System.Windows.Forms.Form

    'Windows Code
    '#################################################################################################################################################################################
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SynchronizeFileListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.itmDebugLoggingEnabled = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveListAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SS2FMsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.T1FMsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.T2FMsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.T3FMsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThiefMissionscomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThroughTheLookingGlassToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThiefTheCircleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TheKeepOfMetalAndGoldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShadowDarkKeepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TheSouthQuarterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EidosForumsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShadowSpawnPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThiefDarkFateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Thief3ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SystemShock2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.itmSS2InstallDdfix = New System.Windows.Forms.ToolStripMenuItem
        Me.itmSS2GameScreenResolution = New System.Windows.Forms.ToolStripMenuItem
        Me.itmSS2FullScreenMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.Thief1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.itmT1InstallDDFix = New System.Windows.Forms.ToolStripMenuItem
        Me.itmT1GameScreenResolution = New System.Windows.Forms.ToolStripMenuItem
        Me.itmT1FullScreenMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.itmMaxCashT1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Thief2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.itmT2InstallDDFix = New System.Windows.Forms.ToolStripMenuItem
        Me.itmT2GameScreenResolution = New System.Windows.Forms.ToolStripMenuItem
        Me.itmT2FullScreenMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.itmMaxCashT2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Thief3ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.itmT3SetGameResolution = New System.Windows.Forms.ToolStripMenuItem
        Me.itmT3EditGameSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForNewerVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MakeADonationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.lblShowing = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.lblSettings = New System.Windows.Forms.ToolStripLabel
        Me.lblFilter = New System.Windows.Forms.ToolStripLabel
        Me.txtFilter = New System.Windows.Forms.ToolStripTextBox
        Me.btnExecute = New System.Windows.Forms.ToolStripSplitButton
        Me.cboPatch = New System.Windows.Forms.ToolStripComboBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabFiles = New System.Windows.Forms.TabPage
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GetMissionInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstallMissionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenSelectedMissionZipFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveSelectedMissionFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteSelectedMissionFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewImagesInMissionFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BrowseMultiMediaInMissionFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tabBrowser = New System.Windows.Forms.TabPage
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.tabDownload = New System.Windows.Forms.TabPage
        Me.DownloadTabSplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkThiefTheCircle = New System.Windows.Forms.CheckBox
        Me.chkCheapThiefMissions = New System.Windows.Forms.CheckBox
        Me.chkKeepOfMetalAndGold = New System.Windows.Forms.CheckBox
        Me.chkShadowDarkKeep = New System.Windows.Forms.CheckBox
        Me.btnLinksFind = New System.Windows.Forms.Button
        Me.txtLinksFind = New System.Windows.Forms.TextBox
        Me.btnShowMissions = New System.Windows.Forms.Button
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.tabPlay = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.DataGridView3 = New System.Windows.Forms.DataGridView
        Me.colIcon = New System.Windows.Forms.DataGridViewImageColumn
        Me.colGame = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colGamePath = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTimesPlayed = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UninstallMissionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.itmPlayMission = New System.Windows.Forms.ToolStripMenuItem
        Me.LanguageFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabFiles.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.tabBrowser.SuspendLayout()
        Me.tabDownload.SuspendLayout()
        Me.DownloadTabSplitContainer1.Panel1.SuspendLayout()
        Me.DownloadTabSplitContainer1.Panel2.SuspendLayout()
        Me.DownloadTabSplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPlay.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem, Me.WebToolStripMenuItem, Me.Thief3ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(784, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetupToolStripMenuItem, Me.SynchronizeFileListToolStripMenuItem, Me.itmDebugLoggingEnabled, Me.SaveListAsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SetupToolStripMenuItem.Text = "Thief FM Manager Setup"
        '
        'SynchronizeFileListToolStripMenuItem
        '
        Me.SynchronizeFileListToolStripMenuItem.Name = "SynchronizeFileListToolStripMenuItem"
        Me.SynchronizeFileListToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SynchronizeFileListToolStripMenuItem.Text = "Synchronize File List"
        '
        'itmDebugLoggingEnabled
        '
        Me.itmDebugLoggingEnabled.CheckOnClick = True
        Me.itmDebugLoggingEnabled.Name = "itmDebugLoggingEnabled"
        Me.itmDebugLoggingEnabled.Size = New System.Drawing.Size(204, 22)
        Me.itmDebugLoggingEnabled.Text = "Debug Logging Enabled"
        '
        'SaveListAsToolStripMenuItem
        '
        Me.SaveListAsToolStripMenuItem.Name = "SaveListAsToolStripMenuItem"
        Me.SaveListAsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SaveListAsToolStripMenuItem.Text = "Save List As..."
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.LanguageFileToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SS2FMsToolStripMenuItem, Me.T1FMsToolStripMenuItem, Me.T2FMsToolStripMenuItem, Me.T3FMsToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'SS2FMsToolStripMenuItem
        '
        Me.SS2FMsToolStripMenuItem.CheckOnClick = True
        Me.SS2FMsToolStripMenuItem.Name = "SS2FMsToolStripMenuItem"
        Me.SS2FMsToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.SS2FMsToolStripMenuItem.Text = "SS2 FM's"
        '
        'T1FMsToolStripMenuItem
        '
        Me.T1FMsToolStripMenuItem.CheckOnClick = True
        Me.T1FMsToolStripMenuItem.Name = "T1FMsToolStripMenuItem"
        Me.T1FMsToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.T1FMsToolStripMenuItem.Text = "T1 FM's"
        '
        'T2FMsToolStripMenuItem
        '
        Me.T2FMsToolStripMenuItem.CheckOnClick = True
        Me.T2FMsToolStripMenuItem.Name = "T2FMsToolStripMenuItem"
        Me.T2FMsToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.T2FMsToolStripMenuItem.Text = "T2 FM's"
        '
        'T3FMsToolStripMenuItem
        '
        Me.T3FMsToolStripMenuItem.CheckOnClick = True
        Me.T3FMsToolStripMenuItem.Name = "T3FMsToolStripMenuItem"
        Me.T3FMsToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.T3FMsToolStripMenuItem.Text = "T3 FM's"
        '
        'WebToolStripMenuItem
        '
        Me.WebToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ThiefMissionscomToolStripMenuItem, Me.ThroughTheLookingGlassToolStripMenuItem, Me.ThiefTheCircleToolStripMenuItem, Me.TheKeepOfMetalAndGoldToolStripMenuItem, Me.ShadowDarkKeepToolStripMenuItem, Me.TheSouthQuarterToolStripMenuItem, Me.EidosForumsToolStripMenuItem, Me.ShadowSpawnPageToolStripMenuItem, Me.ThiefDarkFateToolStripMenuItem})
        Me.WebToolStripMenuItem.Name = "WebToolStripMenuItem"
        Me.WebToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.WebToolStripMenuItem.Text = "Web"
        '
        'ThiefMissionscomToolStripMenuItem
        '
        Me.ThiefMissionscomToolStripMenuItem.Image = CType(resources.GetObject("ThiefMissionscomToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ThiefMissionscomToolStripMenuItem.Name = "ThiefMissionscomToolStripMenuItem"
        Me.ThiefMissionscomToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ThiefMissionscomToolStripMenuItem.Text = "Cheap Thief Missions"
        Me.ThiefMissionscomToolStripMenuItem.ToolTipText = "http://www.thiefmissions.com"
        '
        'ThroughTheLookingGlassToolStripMenuItem
        '
        Me.ThroughTheLookingGlassToolStripMenuItem.Image = CType(resources.GetObject("ThroughTheLookingGlassToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ThroughTheLookingGlassToolStripMenuItem.Name = "ThroughTheLookingGlassToolStripMenuItem"
        Me.ThroughTheLookingGlassToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ThroughTheLookingGlassToolStripMenuItem.Text = "Through The Looking Glass"
        Me.ThroughTheLookingGlassToolStripMenuItem.ToolTipText = "http://www.ttlg.com"
        '
        'ThiefTheCircleToolStripMenuItem
        '
        Me.ThiefTheCircleToolStripMenuItem.Image = CType(resources.GetObject("ThiefTheCircleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ThiefTheCircleToolStripMenuItem.Name = "ThiefTheCircleToolStripMenuItem"
        Me.ThiefTheCircleToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ThiefTheCircleToolStripMenuItem.Text = "Thief: The Circle"
        Me.ThiefTheCircleToolStripMenuItem.ToolTipText = "http://www.thief-thecircle.com"
        '
        'TheKeepOfMetalAndGoldToolStripMenuItem
        '
        Me.TheKeepOfMetalAndGoldToolStripMenuItem.Image = CType(resources.GetObject("TheKeepOfMetalAndGoldToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TheKeepOfMetalAndGoldToolStripMenuItem.Name = "TheKeepOfMetalAndGoldToolStripMenuItem"
        Me.TheKeepOfMetalAndGoldToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.TheKeepOfMetalAndGoldToolStripMenuItem.Text = "The Keep of Metal and Gold"
        Me.TheKeepOfMetalAndGoldToolStripMenuItem.ToolTipText = "http://www.KeepOfMetalAndGold.com"
        '
        'ShadowDarkKeepToolStripMenuItem
        '
        Me.ShadowDarkKeepToolStripMenuItem.Image = CType(resources.GetObject("ShadowDarkKeepToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShadowDarkKeepToolStripMenuItem.Name = "ShadowDarkKeepToolStripMenuItem"
        Me.ShadowDarkKeepToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ShadowDarkKeepToolStripMenuItem.Text = "ShadowDark Keep"
        Me.ShadowDarkKeepToolStripMenuItem.ToolTipText = "http://www.shadowdarkkeep.com"
        '
        'TheSouthQuarterToolStripMenuItem
        '
        Me.TheSouthQuarterToolStripMenuItem.Image = CType(resources.GetObject("TheSouthQuarterToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TheSouthQuarterToolStripMenuItem.Name = "TheSouthQuarterToolStripMenuItem"
        Me.TheSouthQuarterToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.TheSouthQuarterToolStripMenuItem.Text = "The SouthQuarter"
        Me.TheSouthQuarterToolStripMenuItem.ToolTipText = "http://www.SouthQuarter.com"
        '
        'EidosForumsToolStripMenuItem
        '
        Me.EidosForumsToolStripMenuItem.Image = CType(resources.GetObject("EidosForumsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EidosForumsToolStripMenuItem.Name = "EidosForumsToolStripMenuItem"
        Me.EidosForumsToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.EidosForumsToolStripMenuItem.Text = "Eidos Forums"
        Me.EidosForumsToolStripMenuItem.ToolTipText = "http://forums.eidosgames.com/forumdisplay.php?s=&forumid=7"
        '
        'ShadowSpawnPageToolStripMenuItem
        '
        Me.ShadowSpawnPageToolStripMenuItem.Name = "ShadowSpawnPageToolStripMenuItem"
        Me.ShadowSpawnPageToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ShadowSpawnPageToolStripMenuItem.Text = "Community Member's Thief Page"
        '
        'ThiefDarkFateToolStripMenuItem
        '
        Me.ThiefDarkFateToolStripMenuItem.Image = CType(resources.GetObject("ThiefDarkFateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ThiefDarkFateToolStripMenuItem.Name = "ThiefDarkFateToolStripMenuItem"
        Me.ThiefDarkFateToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ThiefDarkFateToolStripMenuItem.Text = "Thief: Dark Fate"
        '
        'Thief3ToolsToolStripMenuItem
        '
        Me.Thief3ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SystemShock2ToolStripMenuItem, Me.Thief1ToolStripMenuItem, Me.Thief2ToolStripMenuItem, Me.Thief3ToolsMenuItem})
        Me.Thief3ToolsToolStripMenuItem.Name = "Thief3ToolsToolStripMenuItem"
        Me.Thief3ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.Thief3ToolsToolStripMenuItem.Text = "Tools"
        '
        'SystemShock2ToolStripMenuItem
        '
        Me.SystemShock2ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.itmSS2InstallDdfix, Me.itmSS2GameScreenResolution, Me.itmSS2FullScreenMenu})
        Me.SystemShock2ToolStripMenuItem.Name = "SystemShock2ToolStripMenuItem"
        Me.SystemShock2ToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SystemShock2ToolStripMenuItem.Text = "System Shock 2"
        '
        'itmSS2InstallDdfix
        '
        Me.itmSS2InstallDdfix.Name = "itmSS2InstallDdfix"
        Me.itmSS2InstallDdfix.Size = New System.Drawing.Size(285, 22)
        Me.itmSS2InstallDdfix.Text = My.Resources.Resources.strInstallDDFix
        '
        'itmSS2GameScreenResolution
        '
        Me.itmSS2GameScreenResolution.Name = "itmSS2GameScreenResolution"
        Me.itmSS2GameScreenResolution.Size = New System.Drawing.Size(285, 22)
        Me.itmSS2GameScreenResolution.Text = My.Resources.Resources.strGameScreenResolution
        '
        'itmSS2FullScreenMenu
        '
        Me.itmSS2FullScreenMenu.Name = "itmSS2FullScreenMenu"
        Me.itmSS2FullScreenMenu.Size = New System.Drawing.Size(285, 22)
        Me.itmSS2FullScreenMenu.Text = My.Resources.Resources.strFullScreenMenu
        '
        'Thief1ToolStripMenuItem
        '
        Me.Thief1ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.itmT1InstallDDFix, Me.itmT1GameScreenResolution, Me.itmT1FullScreenMenu, Me.itmMaxCashT1})
        Me.Thief1ToolStripMenuItem.Name = "Thief1ToolStripMenuItem"
        Me.Thief1ToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.Thief1ToolStripMenuItem.Text = "Thief 1"
        '
        'itmT1InstallDDFix
        '
        Me.itmT1InstallDDFix.Name = "itmT1InstallDDFix"
        Me.itmT1InstallDDFix.Size = New System.Drawing.Size(285, 22)
        Me.itmT1InstallDDFix.Text = My.Resources.Resources.strInstallDDFix
        '
        'itmT1GameScreenResolution
        '
        Me.itmT1GameScreenResolution.Name = "itmT1GameScreenResolution"
        Me.itmT1GameScreenResolution.Size = New System.Drawing.Size(285, 22)
        Me.itmT1GameScreenResolution.Text = My.Resources.Resources.strGameScreenResolution
        '
        'itmT1FullScreenMenu
        '
        Me.itmT1FullScreenMenu.Name = "itmT1FullScreenMenu"
        Me.itmT1FullScreenMenu.Size = New System.Drawing.Size(285, 22)
        Me.itmT1FullScreenMenu.Text = My.Resources.Resources.strFullScreenMenu
        '
        'itmMaxCashT1
        '
        Me.itmMaxCashT1.CheckOnClick = True
        Me.itmMaxCashT1.Name = "itmMaxCashT1"
        Me.itmMaxCashT1.Size = New System.Drawing.Size(285, 22)
        Me.itmMaxCashT1.Text = My.Resources.Resources.strMaxCash
        '
        'Thief2ToolStripMenuItem
        '
        Me.Thief2ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.itmT2InstallDDFix, Me.itmT2GameScreenResolution, Me.itmT2FullScreenMenu, Me.itmMaxCashT2})
        Me.Thief2ToolStripMenuItem.Name = "Thief2ToolStripMenuItem"
        Me.Thief2ToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.Thief2ToolStripMenuItem.Text = "Thief 2"
        '
        'itmT2InstallDDFix
        '
        Me.itmT2InstallDDFix.Name = "itmT2InstallDDFix"
        Me.itmT2InstallDDFix.Size = New System.Drawing.Size(285, 22)
        Me.itmT2InstallDDFix.Text = My.Resources.Resources.strInstallDDFix
        '
        'itmT2GameScreenResolution
        '
        Me.itmT2GameScreenResolution.Name = "itmT2GameScreenResolution"
        Me.itmT2GameScreenResolution.Size = New System.Drawing.Size(285, 22)
        Me.itmT2GameScreenResolution.Text = My.Resources.Resources.strGameScreenResolution
        '
        'itmT2FullScreenMenu
        '
        Me.itmT2FullScreenMenu.Name = "itmT2FullScreenMenu"
        Me.itmT2FullScreenMenu.Size = New System.Drawing.Size(285, 22)
        Me.itmT2FullScreenMenu.Text = My.Resources.Resources.strFullScreenMenu
        '
        'itmMaxCashT2
        '
        Me.itmMaxCashT2.CheckOnClick = True
        Me.itmMaxCashT2.Name = "itmMaxCashT2"
        Me.itmMaxCashT2.Size = New System.Drawing.Size(285, 22)
        Me.itmMaxCashT2.Text = My.Resources.Resources.strMaxCash
        '
        'Thief3ToolsMenuItem
        '
        Me.Thief3ToolsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.itmT3SetGameResolution, Me.itmT3EditGameSettings})
        Me.Thief3ToolsMenuItem.Name = "Thief3ToolsMenuItem"
        Me.Thief3ToolsMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.Thief3ToolsMenuItem.Text = "Thief 3"
        '
        'itmT3SetGameResolution
        '
        Me.itmT3SetGameResolution.Name = "itmT3SetGameResolution"
        Me.itmT3SetGameResolution.Size = New System.Drawing.Size(183, 22)
        Me.itmT3SetGameResolution.Text = "Set Game Resolution"
        '
        'itmT3EditGameSettings
        '
        Me.itmT3EditGameSettings.Name = "itmT3EditGameSettings"
        Me.itmT3EditGameSettings.Size = New System.Drawing.Size(183, 22)
        Me.itmT3EditGameSettings.Text = "Edit Game Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.CheckForNewerVersionToolStripMenuItem, Me.MakeADonationToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(266, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'CheckForNewerVersionToolStripMenuItem
        '
        Me.CheckForNewerVersionToolStripMenuItem.Name = "CheckForNewerVersionToolStripMenuItem"
        Me.CheckForNewerVersionToolStripMenuItem.Size = New System.Drawing.Size(266, 22)
        Me.CheckForNewerVersionToolStripMenuItem.Text = "Check for Newer Version"
        '
        'MakeADonationToolStripMenuItem
        '
        Me.MakeADonationToolStripMenuItem.Name = "MakeADonationToolStripMenuItem"
        Me.MakeADonationToolStripMenuItem.Size = New System.Drawing.Size(266, 22)
        Me.MakeADonationToolStripMenuItem.Text = "Support the Work, Make a Donation!"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.ToolStripSeparator1, Me.lblShowing, Me.ToolStripSeparator2, Me.lblSettings, Me.lblFilter, Me.txtFilter, Me.btnExecute, Me.cboPatch})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 403)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(784, 39)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 36)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'lblShowing
        '
        Me.lblShowing.Name = "lblShowing"
        Me.lblShowing.Size = New System.Drawing.Size(0, 36)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'lblSettings
        '
        Me.lblSettings.Name = "lblSettings"
        Me.lblSettings.Size = New System.Drawing.Size(0, 36)
        '
        'lblFilter
        '
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(36, 36)
        Me.lblFilter.Text = "Filter:"
        '
        'txtFilter
        '
        Me.txtFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(100, 39)
        '
        'btnExecute
        '
        Me.btnExecute.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnExecute.AutoToolTip = False
        Me.btnExecute.DropDownButtonWidth = 15
        Me.btnExecute.Image = My.Resources.Resources.T1
        Me.btnExecute.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExecute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(125, 36)
        Me.btnExecute.Text = My.Resources.Resources.strPlayMission
        Me.btnExecute.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboPatch
        '
        Me.cboPatch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cboPatch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPatch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboPatch.Name = "cboPatch"
        Me.cboPatch.Size = New System.Drawing.Size(121, 39)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabFiles)
        Me.TabControl1.Controls.Add(Me.tabBrowser)
        Me.TabControl1.Controls.Add(Me.tabDownload)
        Me.TabControl1.Controls.Add(Me.tabPlay)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(784, 379)
        Me.TabControl1.TabIndex = 3
        '
        'tabFiles
        '
        Me.tabFiles.Controls.Add(Me.DataGridView1)
        Me.tabFiles.Location = New System.Drawing.Point(4, 22)
        Me.tabFiles.Name = "tabFiles"
        Me.tabFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFiles.Size = New System.Drawing.Size(776, 353)
        Me.tabFiles.TabIndex = 0
        Me.tabFiles.Text = "Fan Mission Files"
        Me.tabFiles.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 25
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(770, 347)
        Me.DataGridView1.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetMissionInformationToolStripMenuItem, Me.InstallMissionToolStripMenuItem, Me.OpenSelectedMissionZipFileToolStripMenuItem, Me.MoveSelectedMissionFilesToolStripMenuItem, Me.DeleteSelectedMissionFilesToolStripMenuItem, Me.ViewImagesInMissionFileToolStripMenuItem, Me.BrowseMultiMediaInMissionFileToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(275, 158)
        '
        'GetMissionInformationToolStripMenuItem
        '
        Me.GetMissionInformationToolStripMenuItem.Name = "GetMissionInformationToolStripMenuItem"
        Me.GetMissionInformationToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.GetMissionInformationToolStripMenuItem.Text = "1. Get Selected Mission(s) Information"
        '
        'InstallMissionToolStripMenuItem
        '
        Me.InstallMissionToolStripMenuItem.Name = "InstallMissionToolStripMenuItem"
        Me.InstallMissionToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.InstallMissionToolStripMenuItem.Text = "2. Install Mission"
        '
        'OpenSelectedMissionZipFileToolStripMenuItem
        '
        Me.OpenSelectedMissionZipFileToolStripMenuItem.Name = "OpenSelectedMissionZipFileToolStripMenuItem"
        Me.OpenSelectedMissionZipFileToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.OpenSelectedMissionZipFileToolStripMenuItem.Text = My.Resources.Resources.strOpenMissionFile
        '
        'MoveSelectedMissionFilesToolStripMenuItem
        '
        Me.MoveSelectedMissionFilesToolStripMenuItem.Name = "MoveSelectedMissionFilesToolStripMenuItem"
        Me.MoveSelectedMissionFilesToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.MoveSelectedMissionFilesToolStripMenuItem.Text = My.Resources.Resources.strMoveMissionFile
        '
        'DeleteSelectedMissionFilesToolStripMenuItem
        '
        Me.DeleteSelectedMissionFilesToolStripMenuItem.Name = "DeleteSelectedMissionFilesToolStripMenuItem"
        Me.DeleteSelectedMissionFilesToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.DeleteSelectedMissionFilesToolStripMenuItem.Text = My.Resources.Resources.strDeleteMissionFile
        '
        'ViewImagesInMissionFileToolStripMenuItem
        '
        Me.ViewImagesInMissionFileToolStripMenuItem.Name = "ViewImagesInMissionFileToolStripMenuItem"
        Me.ViewImagesInMissionFileToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.ViewImagesInMissionFileToolStripMenuItem.Text = My.Resources.Resources.strViewImages
        '
        'BrowseMultiMediaInMissionFileToolStripMenuItem
        '
        Me.BrowseMultiMediaInMissionFileToolStripMenuItem.Name = "BrowseMultiMediaInMissionFileToolStripMenuItem"
        Me.BrowseMultiMediaInMissionFileToolStripMenuItem.Size = New System.Drawing.Size(274, 22)
        Me.BrowseMultiMediaInMissionFileToolStripMenuItem.Text = My.Resources.Resources.strBrowseMedia
        '
        'tabBrowser
        '
        Me.tabBrowser.Controls.Add(Me.WebBrowser1)
        Me.tabBrowser.Location = New System.Drawing.Point(4, 22)
        Me.tabBrowser.Name = "tabBrowser"
        Me.tabBrowser.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBrowser.Size = New System.Drawing.Size(776, 353)
        Me.tabBrowser.TabIndex = 1
        Me.tabBrowser.Text = "Web Browser"
        Me.tabBrowser.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(770, 347)
        Me.WebBrowser1.TabIndex = 0
        Me.WebBrowser1.Url = New System.Uri("http://software-home.example/Software/ThiefFanMissionManager.htm", System.UriKind.Absolute)
        '
        'tabDownload
        '
        Me.tabDownload.Controls.Add(Me.DownloadTabSplitContainer1)
        Me.tabDownload.Location = New System.Drawing.Point(4, 22)
        Me.tabDownload.Name = "tabDownload"
        Me.tabDownload.Size = New System.Drawing.Size(776, 353)
        Me.tabDownload.TabIndex = 2
        Me.tabDownload.Text = "Download Missions"
        Me.tabDownload.UseVisualStyleBackColor = True
        '
        'DownloadTabSplitContainer1
        '
        Me.DownloadTabSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DownloadTabSplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.DownloadTabSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.DownloadTabSplitContainer1.Name = "DownloadTabSplitContainer1"
        Me.DownloadTabSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'DownloadTabSplitContainer1.Panel1
        '
        Me.DownloadTabSplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.DownloadTabSplitContainer1.Panel1.Controls.Add(Me.btnLinksFind)
        Me.DownloadTabSplitContainer1.Panel1.Controls.Add(Me.txtLinksFind)
        Me.DownloadTabSplitContainer1.Panel1.Controls.Add(Me.btnShowMissions)
        Me.DownloadTabSplitContainer1.Panel1MinSize = 0
        '
        'DownloadTabSplitContainer1.Panel2
        '
        Me.DownloadTabSplitContainer1.Panel2.Controls.Add(Me.DataGridView2)
        Me.DownloadTabSplitContainer1.Size = New System.Drawing.Size(776, 353)
        Me.DownloadTabSplitContainer1.SplitterDistance = 97
        Me.DownloadTabSplitContainer1.SplitterWidth = 5
        Me.DownloadTabSplitContainer1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkThiefTheCircle)
        Me.GroupBox1.Controls.Add(Me.chkCheapThiefMissions)
        Me.GroupBox1.Controls.Add(Me.chkKeepOfMetalAndGold)
        Me.GroupBox1.Controls.Add(Me.chkShadowDarkKeep)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(373, 61)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Show && Update"
        '
        'chkThiefTheCircle
        '
        Me.chkThiefTheCircle.AutoSize = True
        Me.chkThiefTheCircle.Enabled = False
        Me.chkThiefTheCircle.Location = New System.Drawing.Point(147, 19)
        Me.chkThiefTheCircle.Name = "chkThiefTheCircle"
        Me.chkThiefTheCircle.Size = New System.Drawing.Size(104, 17)
        Me.chkThiefTheCircle.TabIndex = 16
        Me.chkThiefTheCircle.Text = "Thief: The Circle"
        Me.chkThiefTheCircle.UseVisualStyleBackColor = True
        '
        'chkCheapThiefMissions
        '
        Me.chkCheapThiefMissions.AutoSize = True
        Me.chkCheapThiefMissions.Location = New System.Drawing.Point(6, 19)
        Me.chkCheapThiefMissions.Name = "chkCheapThiefMissions"
        Me.chkCheapThiefMissions.Size = New System.Drawing.Size(127, 17)
        Me.chkCheapThiefMissions.TabIndex = 25
        Me.chkCheapThiefMissions.Text = "Cheap Thief Missions"
        Me.chkCheapThiefMissions.UseVisualStyleBackColor = True
        '
        'chkKeepOfMetalAndGold
        '
        Me.chkKeepOfMetalAndGold.AutoSize = True
        Me.chkKeepOfMetalAndGold.Enabled = False
        Me.chkKeepOfMetalAndGold.Location = New System.Drawing.Point(6, 37)
        Me.chkKeepOfMetalAndGold.Name = "chkKeepOfMetalAndGold"
        Me.chkKeepOfMetalAndGold.Size = New System.Drawing.Size(138, 17)
        Me.chkKeepOfMetalAndGold.TabIndex = 17
        Me.chkKeepOfMetalAndGold.Text = "Keep of Metal and Gold"
        Me.chkKeepOfMetalAndGold.UseVisualStyleBackColor = True
        '
        'chkShadowDarkKeep
        '
        Me.chkShadowDarkKeep.AutoSize = True
        Me.chkShadowDarkKeep.Location = New System.Drawing.Point(147, 37)
        Me.chkShadowDarkKeep.Name = "chkShadowDarkKeep"
        Me.chkShadowDarkKeep.Size = New System.Drawing.Size(116, 17)
        Me.chkShadowDarkKeep.TabIndex = 30
        Me.chkShadowDarkKeep.Text = "ShadowDark Keep"
        Me.chkShadowDarkKeep.UseVisualStyleBackColor = True
        '
        'btnLinksFind
        '
        Me.btnLinksFind.Location = New System.Drawing.Point(306, 70)
        Me.btnLinksFind.Name = "btnLinksFind"
        Me.btnLinksFind.Size = New System.Drawing.Size(75, 23)
        Me.btnLinksFind.TabIndex = 29
        Me.btnLinksFind.Text = "Find"
        Me.btnLinksFind.UseVisualStyleBackColor = True
        '
        'txtLinksFind
        '
        Me.txtLinksFind.Location = New System.Drawing.Point(154, 72)
        Me.txtLinksFind.Name = "txtLinksFind"
        Me.txtLinksFind.Size = New System.Drawing.Size(146, 20)
        Me.txtLinksFind.TabIndex = 28
        '
        'btnShowMissions
        '
        Me.btnShowMissions.Location = New System.Drawing.Point(8, 69)
        Me.btnShowMissions.Name = "btnShowMissions"
        Me.btnShowMissions.Size = New System.Drawing.Size(140, 24)
        Me.btnShowMissions.TabIndex = 26
        Me.btnShowMissions.Text = "Refresh Mission List"
        Me.btnShowMissions.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.Size = New System.Drawing.Size(776, 251)
        Me.DataGridView2.TabIndex = 15
        '
        'tabPlay
        '
        Me.tabPlay.Controls.Add(Me.SplitContainer1)
        Me.tabPlay.Location = New System.Drawing.Point(4, 22)
        Me.tabPlay.Name = "tabPlay"
        Me.tabPlay.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPlay.Size = New System.Drawing.Size(776, 353)
        Me.tabPlay.TabIndex = 3
        Me.tabPlay.Text = "Play Missions"
        Me.tabPlay.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridView3)
        Me.SplitContainer1.Size = New System.Drawing.Size(770, 347)
        Me.SplitContainer1.SplitterDistance = 492
        Me.SplitContainer1.TabIndex = 4
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.AllowUserToOrderColumns = True
        Me.DataGridView3.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIcon, Me.colGame, Me.colName, Me.colGamePath, Me.colTimesPlayed})
        Me.DataGridView3.ContextMenuStrip = Me.ContextMenuStrip2
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridView3.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView3.MultiSelect = False
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.RowTemplate.Height = 25
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView3.Size = New System.Drawing.Size(492, 347)
        Me.DataGridView3.TabIndex = 3
        '
        'colIcon
        '
        Me.colIcon.HeaderText = "Icon"
        Me.colIcon.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.colIcon.Name = "colIcon"
        Me.colIcon.ReadOnly = True
        Me.colIcon.Width = 34
        '
        'colGame
        '
        Me.colGame.HeaderText = "Game"
        Me.colGame.Name = "colGame"
        Me.colGame.ReadOnly = True
        Me.colGame.Width = 60
        '
        'colName
        '
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.Width = 60
        '
        'colGamePath
        '
        Me.colGamePath.HeaderText = "Game Path"
        Me.colGamePath.Name = "colGamePath"
        Me.colGamePath.ReadOnly = True
        Me.colGamePath.Width = 85
        '
        'colTimesPlayed
        '
        Me.colTimesPlayed.HeaderText = "Times Played"
        Me.colTimesPlayed.Name = "colTimesPlayed"
        Me.colTimesPlayed.ReadOnly = True
        Me.colTimesPlayed.Width = 95
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UninstallMissionToolStripMenuItem, Me.itmPlayMission})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(165, 48)
        '
        'UninstallMissionToolStripMenuItem
        '
        Me.UninstallMissionToolStripMenuItem.Name = "UninstallMissionToolStripMenuItem"
        Me.UninstallMissionToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.UninstallMissionToolStripMenuItem.Text = "Uninstall Mission"
        '
        'itmPlayMission
        '
        Me.itmPlayMission.Name = "itmPlayMission"
        Me.itmPlayMission.Size = New System.Drawing.Size(164, 22)
        Me.itmPlayMission.Text = My.Resources.Resources.strPlayMission
        '
        'LanguageFileToolStripMenuItem
        '
        Me.LanguageFileToolStripMenuItem.Name = "LanguageFileToolStripMenuItem"
        Me.LanguageFileToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LanguageFileToolStripMenuItem.Text = "Language File"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 442)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(405, 371)
        Me.Name = "Form1"
        Me.Text = "Thief Fan Mission Manager & Loader"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabFiles.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.tabBrowser.ResumeLayout(False)
        Me.tabDownload.ResumeLayout(False)
        Me.DownloadTabSplitContainer1.Panel1.ResumeLayout(False)
        Me.DownloadTabSplitContainer1.Panel1.PerformLayout()
        Me.DownloadTabSplitContainer1.Panel2.ResumeLayout(False)
        Me.DownloadTabSplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPlay.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
