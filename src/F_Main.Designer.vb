<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Main
  Inherits System.Windows.Forms.Form

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Main))
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.CMD_Exit = New System.Windows.Forms.Button()
    Me.CMD_TORTERIOUpdate = New System.Windows.Forms.Button()
    Me.CMD_AcadCfg = New System.Windows.Forms.Button()
    Me.TriState_BasicOptions = New TORTERIO.UC_ImgTriState()
    Me.CMD_BasicOptions = New System.Windows.Forms.Button()
    Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
    Me.CMD_AcadCfg_ConnectToAcad = New System.Windows.Forms.Button()
    Me.CMD_AcadCfg_ApplicationsToLoad_Start = New System.Windows.Forms.Button()
    Me.CMD_AcadCfg_UncheckAll = New System.Windows.Forms.Button()
    Me.CMD_AcadCfg_CheckAll = New System.Windows.Forms.Button()
    Me.CMD_TORTERIOUpdate_UnCheckAll = New System.Windows.Forms.Button()
    Me.CMD_TORTERIOUpdate_CheckAll = New System.Windows.Forms.Button()
    Me.CMD_TORTERIOUpdate_Start = New System.Windows.Forms.Button()
    Me.L_AcadCfgMessages = New System.Windows.Forms.Label()
    Me.TXT_AcadAppsBaseNET_Folder = New System.Windows.Forms.TextBox()
    Me.Panel4 = New System.Windows.Forms.Panel()
    Me.PAN_SubMain = New System.Windows.Forms.Panel()
    Me.PAN_AcadCfg = New System.Windows.Forms.Panel()
    Me.CHKLST_AcadCfg_ApplicationsToLoad = New System.Windows.Forms.CheckedListBox()
    Me.L_StartedAutoCADVersion = New System.Windows.Forms.Label()
    Me.TXT_AcadCfg_Description = New System.Windows.Forms.TextBox()
    Me.L_AcadCfg_ApplicationsToLoad = New System.Windows.Forms.Label()
    Me.L_AcadCfg_StartAutoCAD = New System.Windows.Forms.Label()
    Me.TriState_AcadIsRunning = New TORTERIO.UC_ImgTriState()
    Me.L_AcadCfg = New System.Windows.Forms.Label()
    Me.PAN_BasicOptions = New System.Windows.Forms.Panel()
    Me.TXT_BasicOptions_Description = New System.Windows.Forms.TextBox()
    Me.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked = New TORTERIO.UC_ImgTriState()
    Me.L_BasicOptions_CopyMessages = New System.Windows.Forms.Label()
    Me.L_BasicOptions_TORTERIOAcadAppsBasePath = New System.Windows.Forms.Label()
    Me.TriState_BasicOptions_SelectLanguage = New TORTERIO.UC_ImgTriState()
    Me.L_BasicOptions = New System.Windows.Forms.Label()
    Me.L_BasicOptions_SelectLanguage = New System.Windows.Forms.Label()
    Me.Panel9 = New System.Windows.Forms.Panel()
    Me.COMB_BasicOptions_SelectLanguage = New System.Windows.Forms.ComboBox()
    Me.PAN_TORTERIOUpdate = New System.Windows.Forms.Panel()
    Me.L_TORTERIOUpdate_Messages = New System.Windows.Forms.Label()
    Me.TXT_TORTERIOUpdate_Description = New System.Windows.Forms.TextBox()
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate = New System.Windows.Forms.CheckedListBox()
    Me.L_TORTERIOUpdate_Header = New System.Windows.Forms.Label()
    Me.L_TORTERIOUpdate_Header2 = New System.Windows.Forms.Label()
    Me.PIC_BackGround = New System.Windows.Forms.PictureBox()
    Me.Splitter1 = New System.Windows.Forms.Splitter()
    Me.Panel1.SuspendLayout()
    Me.Panel4.SuspendLayout()
    Me.PAN_SubMain.SuspendLayout()
    Me.PAN_AcadCfg.SuspendLayout()
    Me.PAN_BasicOptions.SuspendLayout()
    Me.Panel9.SuspendLayout()
    Me.PAN_TORTERIOUpdate.SuspendLayout()
    CType(Me.PIC_BackGround, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.Control
    Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel1.Controls.Add(Me.CMD_Exit)
    Me.Panel1.Controls.Add(Me.CMD_TORTERIOUpdate)
    Me.Panel1.Controls.Add(Me.CMD_AcadCfg)
    Me.Panel1.Controls.Add(Me.TriState_BasicOptions)
    Me.Panel1.Controls.Add(Me.CMD_BasicOptions)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(165, 528)
    Me.Panel1.TabIndex = 1
    '
    'CMD_Exit
    '
    Me.CMD_Exit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_Exit.FlatAppearance.BorderColor = System.Drawing.SystemColors.WindowFrame
    Me.CMD_Exit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_Exit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_Exit.Location = New System.Drawing.Point(2, 499)
    Me.CMD_Exit.Name = "CMD_Exit"
    Me.CMD_Exit.Size = New System.Drawing.Size(159, 26)
    Me.CMD_Exit.TabIndex = 13
    Me.CMD_Exit.Text = "E X I T"
    Me.CMD_Exit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.CMD_Exit.UseVisualStyleBackColor = True
    '
    'CMD_TORTERIOUpdate
    '
    Me.CMD_TORTERIOUpdate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_TORTERIOUpdate.Enabled = False
    Me.CMD_TORTERIOUpdate.FlatAppearance.BorderColor = System.Drawing.SystemColors.WindowFrame
    Me.CMD_TORTERIOUpdate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_TORTERIOUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_TORTERIOUpdate.Location = New System.Drawing.Point(2, 56)
    Me.CMD_TORTERIOUpdate.Name = "CMD_TORTERIOUpdate"
    Me.CMD_TORTERIOUpdate.Size = New System.Drawing.Size(159, 26)
    Me.CMD_TORTERIOUpdate.TabIndex = 12
    Me.CMD_TORTERIOUpdate.Text = "Internet-Update"
    Me.CMD_TORTERIOUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTipMain.SetToolTip(Me.CMD_TORTERIOUpdate, "Searches for available updates for TORTERIO-Applications")
    Me.CMD_TORTERIOUpdate.UseVisualStyleBackColor = True
    '
    'CMD_AcadCfg
    '
    Me.CMD_AcadCfg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_AcadCfg.FlatAppearance.BorderColor = System.Drawing.SystemColors.WindowFrame
    Me.CMD_AcadCfg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_AcadCfg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_AcadCfg.Location = New System.Drawing.Point(2, 29)
    Me.CMD_AcadCfg.Name = "CMD_AcadCfg"
    Me.CMD_AcadCfg.Size = New System.Drawing.Size(159, 26)
    Me.CMD_AcadCfg.TabIndex = 10
    Me.CMD_AcadCfg.Text = "Configure AutoCAD/BricsCAD"
    Me.CMD_AcadCfg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTipMain.SetToolTip(Me.CMD_AcadCfg, "Prepare AutoCAD/BricsCAD to load all TORTERIO-Applications, their modules and the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "menues")
    Me.CMD_AcadCfg.UseVisualStyleBackColor = True
    '
    'TriState_BasicOptions
    '
    Me.TriState_BasicOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TriState_BasicOptions.CurrentState = TORTERIO.UC_ImgTriState.State.isNotOK
    Me.TriState_BasicOptions.Location = New System.Drawing.Point(133, 5)
    Me.TriState_BasicOptions.Name = "TriState_BasicOptions"
    Me.TriState_BasicOptions.Size = New System.Drawing.Size(24, 22)
    Me.TriState_BasicOptions.TabIndex = 8
    '
    'CMD_BasicOptions
    '
    Me.CMD_BasicOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_BasicOptions.FlatAppearance.BorderColor = System.Drawing.SystemColors.WindowFrame
    Me.CMD_BasicOptions.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_BasicOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_BasicOptions.Location = New System.Drawing.Point(2, 2)
    Me.CMD_BasicOptions.Name = "CMD_BasicOptions"
    Me.CMD_BasicOptions.Size = New System.Drawing.Size(159, 26)
    Me.CMD_BasicOptions.TabIndex = 1
    Me.CMD_BasicOptions.Text = "Basic-Options"
    Me.CMD_BasicOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTipMain.SetToolTip(Me.CMD_BasicOptions, "Basic options for installation")
    Me.CMD_BasicOptions.UseVisualStyleBackColor = True
    '
    'CMD_AcadCfg_ConnectToAcad
    '
    Me.CMD_AcadCfg_ConnectToAcad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_AcadCfg_ConnectToAcad.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_AcadCfg_ConnectToAcad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_AcadCfg_ConnectToAcad.Image = CType(resources.GetObject("CMD_AcadCfg_ConnectToAcad.Image"), System.Drawing.Image)
    Me.CMD_AcadCfg_ConnectToAcad.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.CMD_AcadCfg_ConnectToAcad.Location = New System.Drawing.Point(770, 31)
    Me.CMD_AcadCfg_ConnectToAcad.Name = "CMD_AcadCfg_ConnectToAcad"
    Me.CMD_AcadCfg_ConnectToAcad.Size = New System.Drawing.Size(102, 20)
    Me.CMD_AcadCfg_ConnectToAcad.TabIndex = 57
    Me.ToolTipMain.SetToolTip(Me.CMD_AcadCfg_ConnectToAcad, "Create BaseDirectory of TORTERIO-Applications")
    Me.CMD_AcadCfg_ConnectToAcad.UseVisualStyleBackColor = True
    '
    'CMD_AcadCfg_ApplicationsToLoad_Start
    '
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.Image = CType(resources.GetObject("CMD_AcadCfg_ApplicationsToLoad_Start.Image"), System.Drawing.Image)
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.Location = New System.Drawing.Point(770, 80)
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.Name = "CMD_AcadCfg_ApplicationsToLoad_Start"
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.Size = New System.Drawing.Size(102, 138)
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.TabIndex = 59
    Me.ToolTipMain.SetToolTip(Me.CMD_AcadCfg_ApplicationsToLoad_Start, "Start loading selected TORTERIO-Applications into AutoCAD/BricsCAD")
    Me.CMD_AcadCfg_ApplicationsToLoad_Start.UseVisualStyleBackColor = True
    '
    'CMD_AcadCfg_UncheckAll
    '
    Me.CMD_AcadCfg_UncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_AcadCfg_UncheckAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_AcadCfg_UncheckAll.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_AcadCfg_UncheckAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_AcadCfg_UncheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_AcadCfg_UncheckAll.Image = CType(resources.GetObject("CMD_AcadCfg_UncheckAll.Image"), System.Drawing.Image)
    Me.CMD_AcadCfg_UncheckAll.Location = New System.Drawing.Point(740, 102)
    Me.CMD_AcadCfg_UncheckAll.Name = "CMD_AcadCfg_UncheckAll"
    Me.CMD_AcadCfg_UncheckAll.Size = New System.Drawing.Size(28, 20)
    Me.CMD_AcadCfg_UncheckAll.TabIndex = 62
    Me.ToolTipMain.SetToolTip(Me.CMD_AcadCfg_UncheckAll, "UnCheck all Applications/modules")
    '
    'CMD_AcadCfg_CheckAll
    '
    Me.CMD_AcadCfg_CheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_AcadCfg_CheckAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_AcadCfg_CheckAll.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_AcadCfg_CheckAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_AcadCfg_CheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_AcadCfg_CheckAll.Image = CType(resources.GetObject("CMD_AcadCfg_CheckAll.Image"), System.Drawing.Image)
    Me.CMD_AcadCfg_CheckAll.Location = New System.Drawing.Point(740, 80)
    Me.CMD_AcadCfg_CheckAll.Name = "CMD_AcadCfg_CheckAll"
    Me.CMD_AcadCfg_CheckAll.Size = New System.Drawing.Size(28, 20)
    Me.CMD_AcadCfg_CheckAll.TabIndex = 61
    Me.ToolTipMain.SetToolTip(Me.CMD_AcadCfg_CheckAll, "Check all Applications/modules")
    '
    'CMD_TORTERIOUpdate_UnCheckAll
    '
    Me.CMD_TORTERIOUpdate_UnCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_TORTERIOUpdate_UnCheckAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_TORTERIOUpdate_UnCheckAll.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_TORTERIOUpdate_UnCheckAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_TORTERIOUpdate_UnCheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_TORTERIOUpdate_UnCheckAll.Image = CType(resources.GetObject("CMD_TORTERIOUpdate_UnCheckAll.Image"), System.Drawing.Image)
    Me.CMD_TORTERIOUpdate_UnCheckAll.Location = New System.Drawing.Point(740, 73)
    Me.CMD_TORTERIOUpdate_UnCheckAll.Name = "CMD_TORTERIOUpdate_UnCheckAll"
    Me.CMD_TORTERIOUpdate_UnCheckAll.Size = New System.Drawing.Size(28, 20)
    Me.CMD_TORTERIOUpdate_UnCheckAll.TabIndex = 69
    Me.ToolTipMain.SetToolTip(Me.CMD_TORTERIOUpdate_UnCheckAll, "UnCheck all Applications/modules")
    '
    'CMD_TORTERIOUpdate_CheckAll
    '
    Me.CMD_TORTERIOUpdate_CheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_TORTERIOUpdate_CheckAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_TORTERIOUpdate_CheckAll.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_TORTERIOUpdate_CheckAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_TORTERIOUpdate_CheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_TORTERIOUpdate_CheckAll.Image = CType(resources.GetObject("CMD_TORTERIOUpdate_CheckAll.Image"), System.Drawing.Image)
    Me.CMD_TORTERIOUpdate_CheckAll.Location = New System.Drawing.Point(740, 51)
    Me.CMD_TORTERIOUpdate_CheckAll.Name = "CMD_TORTERIOUpdate_CheckAll"
    Me.CMD_TORTERIOUpdate_CheckAll.Size = New System.Drawing.Size(28, 20)
    Me.CMD_TORTERIOUpdate_CheckAll.TabIndex = 68
    Me.ToolTipMain.SetToolTip(Me.CMD_TORTERIOUpdate_CheckAll, "Check all Applications/modules")
    '
    'CMD_TORTERIOUpdate_Start
    '
    Me.CMD_TORTERIOUpdate_Start.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_TORTERIOUpdate_Start.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_TORTERIOUpdate_Start.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_TORTERIOUpdate_Start.Image = CType(resources.GetObject("CMD_TORTERIOUpdate_Start.Image"), System.Drawing.Image)
    Me.CMD_TORTERIOUpdate_Start.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.CMD_TORTERIOUpdate_Start.Location = New System.Drawing.Point(770, 51)
    Me.CMD_TORTERIOUpdate_Start.Name = "CMD_TORTERIOUpdate_Start"
    Me.CMD_TORTERIOUpdate_Start.Size = New System.Drawing.Size(102, 167)
    Me.CMD_TORTERIOUpdate_Start.TabIndex = 66
    Me.ToolTipMain.SetToolTip(Me.CMD_TORTERIOUpdate_Start, "Start InternetUpdate")
    Me.CMD_TORTERIOUpdate_Start.UseVisualStyleBackColor = True
    '
    'L_AcadCfgMessages
    '
    Me.L_AcadCfgMessages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.L_AcadCfgMessages.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.L_AcadCfgMessages.Location = New System.Drawing.Point(0, 221)
    Me.L_AcadCfgMessages.Name = "L_AcadCfgMessages"
    Me.L_AcadCfgMessages.Size = New System.Drawing.Size(875, 18)
    Me.L_AcadCfgMessages.TabIndex = 63
    Me.ToolTipMain.SetToolTip(Me.L_AcadCfgMessages, "Messages")
    '
    'TXT_AcadAppsBaseNET_Folder
    '
    Me.TXT_AcadAppsBaseNET_Folder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TXT_AcadAppsBaseNET_Folder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_AcadAppsBaseNET_Folder.Location = New System.Drawing.Point(262, 62)
    Me.TXT_AcadAppsBaseNET_Folder.Name = "TXT_AcadAppsBaseNET_Folder"
    Me.TXT_AcadAppsBaseNET_Folder.ReadOnly = True
    Me.TXT_AcadAppsBaseNET_Folder.Size = New System.Drawing.Size(610, 20)
    Me.TXT_AcadAppsBaseNET_Folder.TabIndex = 53
    Me.ToolTipMain.SetToolTip(Me.TXT_AcadAppsBaseNET_Folder, "Folder for AutoCAD-/BricsCAD-tools and applications from " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ingenieur Studio ALSAVEX. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default ==> C:\Progra" & _
            "m Files\TORTERIOAcadAppsBaseNET")
    '
    'Panel4
    '
    Me.Panel4.AutoScroll = True
    Me.Panel4.AutoScrollMinSize = New System.Drawing.Size(0, 423)
    Me.Panel4.BackColor = System.Drawing.Color.White
    Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel4.Controls.Add(Me.PAN_SubMain)
    Me.Panel4.Controls.Add(Me.PIC_BackGround)
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel4.Location = New System.Drawing.Point(169, 0)
    Me.Panel4.Name = "Panel4"
    Me.Panel4.Size = New System.Drawing.Size(893, 528)
    Me.Panel4.TabIndex = 3
    '
    'PAN_SubMain
    '
    Me.PAN_SubMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PAN_SubMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PAN_SubMain.Controls.Add(Me.PAN_BasicOptions)
    Me.PAN_SubMain.Controls.Add(Me.PAN_TORTERIOUpdate)
    Me.PAN_SubMain.Controls.Add(Me.PAN_AcadCfg)
    Me.PAN_SubMain.Location = New System.Drawing.Point(4, 3)
    Me.PAN_SubMain.Name = "PAN_SubMain"
    Me.PAN_SubMain.Size = New System.Drawing.Size(883, 336)
    Me.PAN_SubMain.TabIndex = 2
    '
    'PAN_AcadCfg
    '
    Me.PAN_AcadCfg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PAN_AcadCfg.Controls.Add(Me.CHKLST_AcadCfg_ApplicationsToLoad)
    Me.PAN_AcadCfg.Controls.Add(Me.L_StartedAutoCADVersion)
    Me.PAN_AcadCfg.Controls.Add(Me.L_AcadCfgMessages)
    Me.PAN_AcadCfg.Controls.Add(Me.TXT_AcadCfg_Description)
    Me.PAN_AcadCfg.Controls.Add(Me.CMD_AcadCfg_UncheckAll)
    Me.PAN_AcadCfg.Controls.Add(Me.CMD_AcadCfg_CheckAll)
    Me.PAN_AcadCfg.Controls.Add(Me.L_AcadCfg_ApplicationsToLoad)
    Me.PAN_AcadCfg.Controls.Add(Me.CMD_AcadCfg_ApplicationsToLoad_Start)
    Me.PAN_AcadCfg.Controls.Add(Me.CMD_AcadCfg_ConnectToAcad)
    Me.PAN_AcadCfg.Controls.Add(Me.L_AcadCfg_StartAutoCAD)
    Me.PAN_AcadCfg.Controls.Add(Me.TriState_AcadIsRunning)
    Me.PAN_AcadCfg.Controls.Add(Me.L_AcadCfg)
    Me.PAN_AcadCfg.Location = New System.Drawing.Point(3, 3)
    Me.PAN_AcadCfg.Name = "PAN_AcadCfg"
    Me.PAN_AcadCfg.Size = New System.Drawing.Size(875, 328)
    Me.PAN_AcadCfg.TabIndex = 3
    '
    'CHKLST_AcadCfg_ApplicationsToLoad
    '
    Me.CHKLST_AcadCfg_ApplicationsToLoad.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CHKLST_AcadCfg_ApplicationsToLoad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.CHKLST_AcadCfg_ApplicationsToLoad.CheckOnClick = True
    Me.CHKLST_AcadCfg_ApplicationsToLoad.FormattingEnabled = True
    Me.CHKLST_AcadCfg_ApplicationsToLoad.IntegralHeight = False
    Me.CHKLST_AcadCfg_ApplicationsToLoad.Location = New System.Drawing.Point(36, 80)
    Me.CHKLST_AcadCfg_ApplicationsToLoad.Name = "CHKLST_AcadCfg_ApplicationsToLoad"
    Me.CHKLST_AcadCfg_ApplicationsToLoad.Size = New System.Drawing.Size(702, 138)
    Me.CHKLST_AcadCfg_ApplicationsToLoad.TabIndex = 58
    '
    'L_StartedAutoCADVersion
    '
    Me.L_StartedAutoCADVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.L_StartedAutoCADVersion.Location = New System.Drawing.Point(502, 62)
    Me.L_StartedAutoCADVersion.Name = "L_StartedAutoCADVersion"
    Me.L_StartedAutoCADVersion.Size = New System.Drawing.Size(236, 42)
    Me.L_StartedAutoCADVersion.TabIndex = 67
    Me.L_StartedAutoCADVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'TXT_AcadCfg_Description
    '
    Me.TXT_AcadCfg_Description.BackColor = System.Drawing.SystemColors.Info
    Me.TXT_AcadCfg_Description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_AcadCfg_Description.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.TXT_AcadCfg_Description.Location = New System.Drawing.Point(0, 239)
    Me.TXT_AcadCfg_Description.Multiline = True
    Me.TXT_AcadCfg_Description.Name = "TXT_AcadCfg_Description"
    Me.TXT_AcadCfg_Description.ReadOnly = True
    Me.TXT_AcadCfg_Description.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.TXT_AcadCfg_Description.Size = New System.Drawing.Size(875, 89)
    Me.TXT_AcadCfg_Description.TabIndex = 66
    Me.TXT_AcadCfg_Description.Text = resources.GetString("TXT_AcadCfg_Description.Text")
    '
    'L_AcadCfg_ApplicationsToLoad
    '
    Me.L_AcadCfg_ApplicationsToLoad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.L_AcadCfg_ApplicationsToLoad.Location = New System.Drawing.Point(33, 62)
    Me.L_AcadCfg_ApplicationsToLoad.Name = "L_AcadCfg_ApplicationsToLoad"
    Me.L_AcadCfg_ApplicationsToLoad.Size = New System.Drawing.Size(390, 42)
    Me.L_AcadCfg_ApplicationsToLoad.TabIndex = 60
    Me.L_AcadCfg_ApplicationsToLoad.Text = "TORTERIO-Applications to load"
    '
    'L_AcadCfg_StartAutoCAD
    '
    Me.L_AcadCfg_StartAutoCAD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.L_AcadCfg_StartAutoCAD.Location = New System.Drawing.Point(33, 34)
    Me.L_AcadCfg_StartAutoCAD.Name = "L_AcadCfg_StartAutoCAD"
    Me.L_AcadCfg_StartAutoCAD.Size = New System.Drawing.Size(714, 42)
    Me.L_AcadCfg_StartAutoCAD.TabIndex = 53
    Me.L_AcadCfg_StartAutoCAD.Text = "Please start AutoCAD/BricsCAD with that profile, into which the TORTERIO-Applications " & _
        "should be loaded, then click on 'start'"
    '
    'TriState_AcadIsRunning
    '
    Me.TriState_AcadIsRunning.CurrentState = TORTERIO.UC_ImgTriState.State.isNotOK
    Me.TriState_AcadIsRunning.Location = New System.Drawing.Point(3, 29)
    Me.TriState_AcadIsRunning.Name = "TriState_AcadIsRunning"
    Me.TriState_AcadIsRunning.Size = New System.Drawing.Size(24, 22)
    Me.TriState_AcadIsRunning.TabIndex = 52
    '
    'L_AcadCfg
    '
    Me.L_AcadCfg.BackColor = System.Drawing.SystemColors.Control
    Me.L_AcadCfg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.L_AcadCfg.Dock = System.Windows.Forms.DockStyle.Top
    Me.L_AcadCfg.Location = New System.Drawing.Point(0, 0)
    Me.L_AcadCfg.Name = "L_AcadCfg"
    Me.L_AcadCfg.Size = New System.Drawing.Size(875, 22)
    Me.L_AcadCfg.TabIndex = 51
    Me.L_AcadCfg.Text = "Prepare AutoCAD/BricsCAD to load all TORTERIO-Applications, their modules and menues"
    Me.L_AcadCfg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'PAN_BasicOptions
    '
    Me.PAN_BasicOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PAN_BasicOptions.Controls.Add(Me.TXT_BasicOptions_Description)
    Me.PAN_BasicOptions.Controls.Add(Me.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked)
    Me.PAN_BasicOptions.Controls.Add(Me.L_BasicOptions_CopyMessages)
    Me.PAN_BasicOptions.Controls.Add(Me.TXT_AcadAppsBaseNET_Folder)
    Me.PAN_BasicOptions.Controls.Add(Me.L_BasicOptions_TORTERIOAcadAppsBasePath)
    Me.PAN_BasicOptions.Controls.Add(Me.TriState_BasicOptions_SelectLanguage)
    Me.PAN_BasicOptions.Controls.Add(Me.L_BasicOptions)
    Me.PAN_BasicOptions.Controls.Add(Me.L_BasicOptions_SelectLanguage)
    Me.PAN_BasicOptions.Controls.Add(Me.Panel9)
    Me.PAN_BasicOptions.Location = New System.Drawing.Point(3, 3)
    Me.PAN_BasicOptions.Name = "PAN_BasicOptions"
    Me.PAN_BasicOptions.Size = New System.Drawing.Size(875, 328)
    Me.PAN_BasicOptions.TabIndex = 0
    Me.PAN_BasicOptions.Tag = "894; 328"
    '
    'TXT_BasicOptions_Description
    '
    Me.TXT_BasicOptions_Description.BackColor = System.Drawing.SystemColors.Info
    Me.TXT_BasicOptions_Description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_BasicOptions_Description.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.TXT_BasicOptions_Description.Location = New System.Drawing.Point(0, 239)
    Me.TXT_BasicOptions_Description.Multiline = True
    Me.TXT_BasicOptions_Description.Name = "TXT_BasicOptions_Description"
    Me.TXT_BasicOptions_Description.ReadOnly = True
    Me.TXT_BasicOptions_Description.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.TXT_BasicOptions_Description.Size = New System.Drawing.Size(875, 89)
    Me.TXT_BasicOptions_Description.TabIndex = 60
    Me.TXT_BasicOptions_Description.Text = resources.GetString("TXT_BasicOptions_Description.Text")
    '
    'TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked
    '
    Me.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.CurrentState = TORTERIO.UC_ImgTriState.State.isNotOK
    Me.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.Location = New System.Drawing.Point(3, 61)
    Me.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.Name = "TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked"
    Me.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.Size = New System.Drawing.Size(24, 22)
    Me.TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked.TabIndex = 59
    '
    'L_BasicOptions_CopyMessages
    '
    Me.L_BasicOptions_CopyMessages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.L_BasicOptions_CopyMessages.Location = New System.Drawing.Point(3, 305)
    Me.L_BasicOptions_CopyMessages.Name = "L_BasicOptions_CopyMessages"
    Me.L_BasicOptions_CopyMessages.Size = New System.Drawing.Size(869, 21)
    Me.L_BasicOptions_CopyMessages.TabIndex = 57
    '
    'L_BasicOptions_TORTERIOAcadAppsBasePath
    '
    Me.L_BasicOptions_TORTERIOAcadAppsBasePath.Location = New System.Drawing.Point(33, 66)
    Me.L_BasicOptions_TORTERIOAcadAppsBasePath.Name = "L_BasicOptions_TORTERIOAcadAppsBasePath"
    Me.L_BasicOptions_TORTERIOAcadAppsBasePath.Size = New System.Drawing.Size(234, 15)
    Me.L_BasicOptions_TORTERIOAcadAppsBasePath.TabIndex = 52
    Me.L_BasicOptions_TORTERIOAcadAppsBasePath.Text = "Path to TORTERIO-ApplicationsDirectory"
    '
    'TriState_BasicOptions_SelectLanguage
    '
    Me.TriState_BasicOptions_SelectLanguage.CurrentState = TORTERIO.UC_ImgTriState.State.isNotOK
    Me.TriState_BasicOptions_SelectLanguage.Location = New System.Drawing.Point(3, 29)
    Me.TriState_BasicOptions_SelectLanguage.Name = "TriState_BasicOptions_SelectLanguage"
    Me.TriState_BasicOptions_SelectLanguage.Size = New System.Drawing.Size(24, 22)
    Me.TriState_BasicOptions_SelectLanguage.TabIndex = 51
    '
    'L_BasicOptions
    '
    Me.L_BasicOptions.BackColor = System.Drawing.SystemColors.Control
    Me.L_BasicOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.L_BasicOptions.Dock = System.Windows.Forms.DockStyle.Top
    Me.L_BasicOptions.Location = New System.Drawing.Point(0, 0)
    Me.L_BasicOptions.Name = "L_BasicOptions"
    Me.L_BasicOptions.Size = New System.Drawing.Size(875, 22)
    Me.L_BasicOptions.TabIndex = 50
    Me.L_BasicOptions.Text = "Basic Options"
    Me.L_BasicOptions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'L_BasicOptions_SelectLanguage
    '
    Me.L_BasicOptions_SelectLanguage.Location = New System.Drawing.Point(33, 34)
    Me.L_BasicOptions_SelectLanguage.Name = "L_BasicOptions_SelectLanguage"
    Me.L_BasicOptions_SelectLanguage.Size = New System.Drawing.Size(155, 15)
    Me.L_BasicOptions_SelectLanguage.TabIndex = 1
    Me.L_BasicOptions_SelectLanguage.Text = "Select Language"
    '
    'Panel9
    '
    Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel9.Controls.Add(Me.COMB_BasicOptions_SelectLanguage)
    Me.Panel9.Location = New System.Drawing.Point(262, 29)
    Me.Panel9.Name = "Panel9"
    Me.Panel9.Size = New System.Drawing.Size(339, 20)
    Me.Panel9.TabIndex = 0
    '
    'COMB_BasicOptions_SelectLanguage
    '
    Me.COMB_BasicOptions_SelectLanguage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.COMB_BasicOptions_SelectLanguage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.COMB_BasicOptions_SelectLanguage.FormattingEnabled = True
    Me.COMB_BasicOptions_SelectLanguage.Items.AddRange(New Object() {"English", "German / Deutsch"})
    Me.COMB_BasicOptions_SelectLanguage.Location = New System.Drawing.Point(0, -1)
    Me.COMB_BasicOptions_SelectLanguage.Name = "COMB_BasicOptions_SelectLanguage"
    Me.COMB_BasicOptions_SelectLanguage.Size = New System.Drawing.Size(339, 21)
    Me.COMB_BasicOptions_SelectLanguage.TabIndex = 0
    '
    'PAN_TORTERIOUpdate
    '
    Me.PAN_TORTERIOUpdate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PAN_TORTERIOUpdate.Controls.Add(Me.L_TORTERIOUpdate_Messages)
    Me.PAN_TORTERIOUpdate.Controls.Add(Me.TXT_TORTERIOUpdate_Description)
    Me.PAN_TORTERIOUpdate.Controls.Add(Me.CMD_TORTERIOUpdate_UnCheckAll)
    Me.PAN_TORTERIOUpdate.Controls.Add(Me.CMD_TORTERIOUpdate_CheckAll)
    Me.PAN_TORTERIOUpdate.Controls.Add(Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate)
    Me.PAN_TORTERIOUpdate.Controls.Add(Me.CMD_TORTERIOUpdate_Start)
    Me.PAN_TORTERIOUpdate.Controls.Add(Me.L_TORTERIOUpdate_Header)
    Me.PAN_TORTERIOUpdate.Controls.Add(Me.L_TORTERIOUpdate_Header2)
    Me.PAN_TORTERIOUpdate.Location = New System.Drawing.Point(3, 3)
    Me.PAN_TORTERIOUpdate.Name = "PAN_TORTERIOUpdate"
    Me.PAN_TORTERIOUpdate.Size = New System.Drawing.Size(875, 328)
    Me.PAN_TORTERIOUpdate.TabIndex = 4
    '
    'L_TORTERIOUpdate_Messages
    '
    Me.L_TORTERIOUpdate_Messages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.L_TORTERIOUpdate_Messages.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.L_TORTERIOUpdate_Messages.Location = New System.Drawing.Point(0, 221)
    Me.L_TORTERIOUpdate_Messages.Name = "L_TORTERIOUpdate_Messages"
    Me.L_TORTERIOUpdate_Messages.Size = New System.Drawing.Size(875, 18)
    Me.L_TORTERIOUpdate_Messages.TabIndex = 64
    '
    'TXT_TORTERIOUpdate_Description
    '
    Me.TXT_TORTERIOUpdate_Description.BackColor = System.Drawing.SystemColors.Info
    Me.TXT_TORTERIOUpdate_Description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_TORTERIOUpdate_Description.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.TXT_TORTERIOUpdate_Description.Location = New System.Drawing.Point(0, 239)
    Me.TXT_TORTERIOUpdate_Description.Multiline = True
    Me.TXT_TORTERIOUpdate_Description.Name = "TXT_TORTERIOUpdate_Description"
    Me.TXT_TORTERIOUpdate_Description.ReadOnly = True
    Me.TXT_TORTERIOUpdate_Description.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.TXT_TORTERIOUpdate_Description.Size = New System.Drawing.Size(875, 89)
    Me.TXT_TORTERIOUpdate_Description.TabIndex = 70
    Me.TXT_TORTERIOUpdate_Description.Text = resources.GetString("TXT_TORTERIOUpdate_Description.Text")
    '
    'CHKLST_TORTERIOUpdate_ApplicationsToUpdate
    '
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.CheckOnClick = True
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.FormattingEnabled = True
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.IntegralHeight = False
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Location = New System.Drawing.Point(36, 51)
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Name = "CHKLST_TORTERIOUpdate_ApplicationsToUpdate"
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.Size = New System.Drawing.Size(702, 167)
    Me.CHKLST_TORTERIOUpdate_ApplicationsToUpdate.TabIndex = 65
    '
    'L_TORTERIOUpdate_Header
    '
    Me.L_TORTERIOUpdate_Header.BackColor = System.Drawing.SystemColors.Control
    Me.L_TORTERIOUpdate_Header.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.L_TORTERIOUpdate_Header.Dock = System.Windows.Forms.DockStyle.Top
    Me.L_TORTERIOUpdate_Header.Location = New System.Drawing.Point(0, 0)
    Me.L_TORTERIOUpdate_Header.Name = "L_TORTERIOUpdate_Header"
    Me.L_TORTERIOUpdate_Header.Size = New System.Drawing.Size(875, 22)
    Me.L_TORTERIOUpdate_Header.TabIndex = 52
    Me.L_TORTERIOUpdate_Header.Text = "Internet-Update"
    Me.L_TORTERIOUpdate_Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'L_TORTERIOUpdate_Header2
    '
    Me.L_TORTERIOUpdate_Header2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.L_TORTERIOUpdate_Header2.Location = New System.Drawing.Point(33, 34)
    Me.L_TORTERIOUpdate_Header2.Name = "L_TORTERIOUpdate_Header2"
    Me.L_TORTERIOUpdate_Header2.Size = New System.Drawing.Size(705, 42)
    Me.L_TORTERIOUpdate_Header2.TabIndex = 67
    Me.L_TORTERIOUpdate_Header2.Text = "TORTERIO-Applications to check for updates"
    '
    'PIC_BackGround
    '
    Me.PIC_BackGround.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PIC_BackGround.Image = CType(resources.GetObject("PIC_BackGround.Image"), System.Drawing.Image)
    Me.PIC_BackGround.Location = New System.Drawing.Point(335, 310)
    Me.PIC_BackGround.Name = "PIC_BackGround"
    Me.PIC_BackGround.Size = New System.Drawing.Size(559, 218)
    Me.PIC_BackGround.TabIndex = 1
    Me.PIC_BackGround.TabStop = False
    Me.PIC_BackGround.Tag = "289; 249"
    '
    'Splitter1
    '
    Me.Splitter1.Location = New System.Drawing.Point(165, 0)
    Me.Splitter1.Name = "Splitter1"
    Me.Splitter1.Size = New System.Drawing.Size(4, 528)
    Me.Splitter1.TabIndex = 4
    Me.Splitter1.TabStop = False
    '
    'F_Main
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.ClientSize = New System.Drawing.Size(1062, 528)
    Me.Controls.Add(Me.Panel4)
    Me.Controls.Add(Me.Splitter1)
    Me.Controls.Add(Me.Panel1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "F_Main"
    Me.Text = "JalvoDor"
    Me.Panel1.ResumeLayout(False)
    Me.Panel4.ResumeLayout(False)
    Me.PAN_SubMain.ResumeLayout(False)
    Me.PAN_AcadCfg.ResumeLayout(False)
    Me.PAN_AcadCfg.PerformLayout()
    Me.PAN_BasicOptions.ResumeLayout(False)
    Me.PAN_BasicOptions.PerformLayout()
    Me.Panel9.ResumeLayout(False)
    Me.PAN_TORTERIOUpdate.ResumeLayout(False)
    Me.PAN_TORTERIOUpdate.PerformLayout()
    CType(Me.PIC_BackGround, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents CMD_BasicOptions As System.Windows.Forms.Button
  Friend WithEvents ToolTipMain As System.Windows.Forms.ToolTip
  Friend WithEvents Panel4 As System.Windows.Forms.Panel
  Friend WithEvents PAN_SubMain As System.Windows.Forms.Panel
  Friend WithEvents PAN_BasicOptions As System.Windows.Forms.Panel
  Friend WithEvents Panel9 As System.Windows.Forms.Panel
  Friend WithEvents COMB_BasicOptions_SelectLanguage As System.Windows.Forms.ComboBox
  Friend WithEvents L_BasicOptions_SelectLanguage As System.Windows.Forms.Label
  Friend WithEvents TriState_BasicOptions As TORTERIO.UC_ImgTriState
  Friend WithEvents PIC_BackGround As System.Windows.Forms.PictureBox
  Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
  Friend WithEvents TriState_BasicOptions_SelectLanguage As TORTERIO.UC_ImgTriState
  Friend WithEvents L_BasicOptions As System.Windows.Forms.Label
  Friend WithEvents L_BasicOptions_CopyMessages As System.Windows.Forms.Label
  Friend WithEvents TriState_BasicOptions_TORTERIOAcadAppsBaseNET_FolderChecked As TORTERIO.UC_ImgTriState
  Friend WithEvents CMD_AcadCfg As System.Windows.Forms.Button
  Friend WithEvents PAN_AcadCfg As System.Windows.Forms.Panel
  Friend WithEvents L_AcadCfg As System.Windows.Forms.Label
  Friend WithEvents L_AcadCfg_StartAutoCAD As System.Windows.Forms.Label
  Friend WithEvents TriState_AcadIsRunning As TORTERIO.UC_ImgTriState
  Friend WithEvents CMD_AcadCfg_ConnectToAcad As System.Windows.Forms.Button
  Friend WithEvents CMD_AcadCfg_ApplicationsToLoad_Start As System.Windows.Forms.Button
  Friend WithEvents CHKLST_AcadCfg_ApplicationsToLoad As System.Windows.Forms.CheckedListBox
  Friend WithEvents L_AcadCfg_ApplicationsToLoad As System.Windows.Forms.Label
  Friend WithEvents CMD_AcadCfg_UncheckAll As System.Windows.Forms.Button
  Friend WithEvents CMD_AcadCfg_CheckAll As System.Windows.Forms.Button
  Friend WithEvents L_AcadCfgMessages As System.Windows.Forms.Label
  Friend WithEvents CMD_TORTERIOUpdate As System.Windows.Forms.Button
  Friend WithEvents PAN_TORTERIOUpdate As System.Windows.Forms.Panel
  Friend WithEvents L_TORTERIOUpdate_Messages As System.Windows.Forms.Label
  Friend WithEvents L_TORTERIOUpdate_Header As System.Windows.Forms.Label
  Friend WithEvents CMD_TORTERIOUpdate_UnCheckAll As System.Windows.Forms.Button
  Friend WithEvents CMD_TORTERIOUpdate_CheckAll As System.Windows.Forms.Button
  Friend WithEvents CHKLST_TORTERIOUpdate_ApplicationsToUpdate As System.Windows.Forms.CheckedListBox
  Friend WithEvents L_TORTERIOUpdate_Header2 As System.Windows.Forms.Label
  Friend WithEvents CMD_TORTERIOUpdate_Start As System.Windows.Forms.Button
  Friend WithEvents TXT_BasicOptions_Description As System.Windows.Forms.TextBox
  Friend WithEvents TXT_AcadCfg_Description As System.Windows.Forms.TextBox
  Friend WithEvents TXT_TORTERIOUpdate_Description As System.Windows.Forms.TextBox
  Friend WithEvents CMD_Exit As System.Windows.Forms.Button
  Friend WithEvents L_StartedAutoCADVersion As System.Windows.Forms.Label
  Friend WithEvents TXT_AcadAppsBaseNET_Folder As System.Windows.Forms.TextBox
  Friend WithEvents L_BasicOptions_TORTERIOAcadAppsBasePath As System.Windows.Forms.Label

End Class
