<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Exchange_ShapeTORTERIO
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
        Me.PAN_SourceFolder = New System.Windows.Forms.Panel()
        Me.CMD_ImportSourceFolder_Select = New System.Windows.Forms.Button()
        Me.TXT_ImportSourceFolder = New System.Windows.Forms.TextBox()
        Me.L_Header = New System.Windows.Forms.Label()
        Me.L_ImportSourceFolder = New System.Windows.Forms.Label()
        Me.PAN_DestFolder = New System.Windows.Forms.Panel()
        Me.CMD_ExportDestFolder_Select = New System.Windows.Forms.Button()
        Me.TXT_ExportDestFolder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CHK_ExportDestFolder_OverwriteExistingFiles = New System.Windows.Forms.CheckBox()
        Me.TT_Main = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.CMD_UncheckAll = New System.Windows.Forms.Button()
        Me.CMD_CheckAll = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LST_FilesToHandle = New System.Windows.Forms.CheckedListBox()
        Me.PAN_CancelOK = New System.Windows.Forms.Panel()
        Me.Cmd_Cancel = New System.Windows.Forms.Button()
        Me.CMD_OK = New System.Windows.Forms.Button()
        Me.PAN_DispRepProperties = New System.Windows.Forms.Panel()
        Me.CHK_DissolveIslandsBeforeExport = New System.Windows.Forms.CheckBox()
        Me.TXT_ExportScaleFilter = New System.Windows.Forms.TextBox()
        Me.PAN_ImportConfig = New System.Windows.Forms.Panel()
        Me.COMB_ImportConfig = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CHK_DissolveBeforeExport = New System.Windows.Forms.CheckBox()
        Me.PAN_ALL = New System.Windows.Forms.Panel()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.PAN_SourceFolder.SuspendLayout()
        Me.PAN_DestFolder.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PAN_CancelOK.SuspendLayout()
        Me.PAN_DispRepProperties.SuspendLayout()
        Me.PAN_ImportConfig.SuspendLayout()
        Me.PAN_ALL.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAN_SourceFolder
        '
        Me.PAN_SourceFolder.Controls.Add(Me.CMD_ImportSourceFolder_Select)
        Me.PAN_SourceFolder.Controls.Add(Me.TXT_ImportSourceFolder)
        Me.PAN_SourceFolder.Controls.Add(Me.L_Header)
        Me.PAN_SourceFolder.Controls.Add(Me.L_ImportSourceFolder)
        Me.PAN_SourceFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.PAN_SourceFolder.Location = New System.Drawing.Point(0, 61)
        Me.PAN_SourceFolder.Name = "PAN_SourceFolder"
        Me.PAN_SourceFolder.Size = New System.Drawing.Size(435, 42)
        Me.PAN_SourceFolder.TabIndex = 0
        '
        'CMD_ImportSourceFolder_Select
        '
        Me.CMD_ImportSourceFolder_Select.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_ImportSourceFolder_Select.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.CMD_ImportSourceFolder_Select.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_ImportSourceFolder_Select.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_ImportSourceFolder_Select.Image = My.Resources.Resources.DirSelect_16x16
        Me.CMD_ImportSourceFolder_Select.Location = New System.Drawing.Point(403, 21)
        Me.CMD_ImportSourceFolder_Select.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_ImportSourceFolder_Select.Name = "CMD_ImportSourceFolder_Select"
        Me.CMD_ImportSourceFolder_Select.Size = New System.Drawing.Size(31, 20)
        Me.CMD_ImportSourceFolder_Select.TabIndex = 4
        Me.TT_Main.SetToolTip(Me.CMD_ImportSourceFolder_Select, "Verzeichnisauswahl")
        Me.CMD_ImportSourceFolder_Select.UseVisualStyleBackColor = True
        '
        'TXT_ImportSourceFolder
        '
        Me.TXT_ImportSourceFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_ImportSourceFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_ImportSourceFolder.Location = New System.Drawing.Point(132, 21)
        Me.TXT_ImportSourceFolder.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_ImportSourceFolder.Name = "TXT_ImportSourceFolder"
        Me.TXT_ImportSourceFolder.Size = New System.Drawing.Size(270, 20)
        Me.TXT_ImportSourceFolder.TabIndex = 3
        Me.TT_Main.SetToolTip(Me.TXT_ImportSourceFolder, "Verzeichnis, in welchem die Leer-Shapes gespeichert " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sind, diese werden in das Zielverzeichnis kopi" &
        "ert und " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dort befüllt")
        '
        'L_Header
        '
        Me.L_Header.BackColor = System.Drawing.SystemColors.ControlDark
        Me.L_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.L_Header.ForeColor = System.Drawing.SystemColors.InactiveBorder
        Me.L_Header.Location = New System.Drawing.Point(0, 0)
        Me.L_Header.Name = "L_Header"
        Me.L_Header.Size = New System.Drawing.Size(435, 20)
        Me.L_Header.TabIndex = 1
        Me.L_Header.Text = "Quelle Shape-Dateien:"
        Me.L_Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_ImportSourceFolder
        '
        Me.L_ImportSourceFolder.Location = New System.Drawing.Point(-1, 25)
        Me.L_ImportSourceFolder.Name = "L_ImportSourceFolder"
        Me.L_ImportSourceFolder.Size = New System.Drawing.Size(142, 13)
        Me.L_ImportSourceFolder.TabIndex = 14
        Me.L_ImportSourceFolder.Text = "VorlageSHPs Verzeichnis:"
        '
        'PAN_DestFolder
        '
        Me.PAN_DestFolder.Controls.Add(Me.CMD_ExportDestFolder_Select)
        Me.PAN_DestFolder.Controls.Add(Me.TXT_ExportDestFolder)
        Me.PAN_DestFolder.Controls.Add(Me.Label1)
        Me.PAN_DestFolder.Controls.Add(Me.Label2)
        Me.PAN_DestFolder.Controls.Add(Me.CHK_ExportDestFolder_OverwriteExistingFiles)
        Me.PAN_DestFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.PAN_DestFolder.Location = New System.Drawing.Point(0, 0)
        Me.PAN_DestFolder.Name = "PAN_DestFolder"
        Me.PAN_DestFolder.Size = New System.Drawing.Size(435, 57)
        Me.PAN_DestFolder.TabIndex = 15
        '
        'CMD_ExportDestFolder_Select
        '
        Me.CMD_ExportDestFolder_Select.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_ExportDestFolder_Select.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.CMD_ExportDestFolder_Select.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_ExportDestFolder_Select.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_ExportDestFolder_Select.Image = My.Resources.Resources.DirSelect_16x16
        Me.CMD_ExportDestFolder_Select.Location = New System.Drawing.Point(403, 21)
        Me.CMD_ExportDestFolder_Select.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_ExportDestFolder_Select.Name = "CMD_ExportDestFolder_Select"
        Me.CMD_ExportDestFolder_Select.Size = New System.Drawing.Size(31, 20)
        Me.CMD_ExportDestFolder_Select.TabIndex = 4
        Me.CMD_ExportDestFolder_Select.UseVisualStyleBackColor = True
        '
        'TXT_ExportDestFolder
        '
        Me.TXT_ExportDestFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_ExportDestFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_ExportDestFolder.Location = New System.Drawing.Point(132, 21)
        Me.TXT_ExportDestFolder.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_ExportDestFolder.Name = "TXT_ExportDestFolder"
        Me.TXT_ExportDestFolder.Size = New System.Drawing.Size(270, 20)
        Me.TXT_ExportDestFolder.TabIndex = 3
        Me.TT_Main.SetToolTip(Me.TXT_ExportDestFolder, "Zielverzeichnis, in welches die Leershapes kopiert" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "werden, um hier befüllt zu werden.")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.ForeColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(435, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Ziel Shape-Dateien:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-1, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Export-Zielverzeichnis:"
        '
        'CHK_ExportDestFolder_OverwriteExistingFiles
        '
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.Location = New System.Drawing.Point(132, 41)
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.Name = "CHK_ExportDestFolder_OverwriteExistingFiles"
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.Size = New System.Drawing.Size(302, 16)
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.TabIndex = 15
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.Text = "bestehende Dateien überschreiben"
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.UseVisualStyleBackColor = True
        '
        'TT_Main
        '
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.CMD_UncheckAll)
        Me.Panel3.Controls.Add(Me.CMD_CheckAll)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.LST_FilesToHandle)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 107)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(435, 223)
        Me.Panel3.TabIndex = 18
        '
        'CMD_UncheckAll
        '
        Me.CMD_UncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_UncheckAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CMD_UncheckAll.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.CMD_UncheckAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_UncheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_UncheckAll.Image = My.Resources.Resources.ChkBox_ChkOFF_16x16
        Me.CMD_UncheckAll.Location = New System.Drawing.Point(410, 43)
        Me.CMD_UncheckAll.Name = "CMD_UncheckAll"
        Me.CMD_UncheckAll.Size = New System.Drawing.Size(24, 20)
        Me.CMD_UncheckAll.TabIndex = 30
        '
        'CMD_CheckAll
        '
        Me.CMD_CheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_CheckAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CMD_CheckAll.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.CMD_CheckAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_CheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_CheckAll.Image = My.Resources.Resources.ChkBox_ChkON_16x16
        Me.CMD_CheckAll.Location = New System.Drawing.Point(410, 21)
        Me.CMD_CheckAll.Name = "CMD_CheckAll"
        Me.CMD_CheckAll.Size = New System.Drawing.Size(24, 20)
        Me.CMD_CheckAll.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.ForeColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(435, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Shape-Datei Auswahl:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LST_FilesToHandle
        '
        Me.LST_FilesToHandle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LST_FilesToHandle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_FilesToHandle.CheckOnClick = True
        Me.LST_FilesToHandle.FormattingEnabled = True
        Me.LST_FilesToHandle.IntegralHeight = False
        Me.LST_FilesToHandle.Location = New System.Drawing.Point(1, 19)
        Me.LST_FilesToHandle.Name = "LST_FilesToHandle"
        Me.LST_FilesToHandle.Size = New System.Drawing.Size(408, 205)
        Me.LST_FilesToHandle.TabIndex = 2
        '
        'PAN_CancelOK
        '
        Me.PAN_CancelOK.Controls.Add(Me.Cmd_Cancel)
        Me.PAN_CancelOK.Controls.Add(Me.CMD_OK)
        Me.PAN_CancelOK.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PAN_CancelOK.Location = New System.Drawing.Point(0, 421)
        Me.PAN_CancelOK.Name = "PAN_CancelOK"
        Me.PAN_CancelOK.Size = New System.Drawing.Size(435, 23)
        Me.PAN_CancelOK.TabIndex = 19
        '
        'Cmd_Cancel
        '
        Me.Cmd_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cmd_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cmd_Cancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSteelBlue
        Me.Cmd_Cancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSteelBlue
        Me.Cmd_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cmd_Cancel.Location = New System.Drawing.Point(192, 1)
        Me.Cmd_Cancel.Name = "Cmd_Cancel"
        Me.Cmd_Cancel.Size = New System.Drawing.Size(96, 21)
        Me.Cmd_Cancel.TabIndex = 1
        Me.Cmd_Cancel.Text = "Abbruch"
        Me.Cmd_Cancel.UseVisualStyleBackColor = True
        '
        'CMD_OK
        '
        Me.CMD_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CMD_OK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightSteelBlue
        Me.CMD_OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSteelBlue
        Me.CMD_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_OK.Location = New System.Drawing.Point(289, 1)
        Me.CMD_OK.Name = "CMD_OK"
        Me.CMD_OK.Size = New System.Drawing.Size(145, 21)
        Me.CMD_OK.TabIndex = 0
        Me.CMD_OK.Text = "OK / Export Start"
        Me.CMD_OK.UseVisualStyleBackColor = True
        '
        'PAN_DispRepProperties
        '
        Me.PAN_DispRepProperties.Controls.Add(Me.CHK_DissolveIslandsBeforeExport)
        Me.PAN_DispRepProperties.Controls.Add(Me.TXT_ExportScaleFilter)
        Me.PAN_DispRepProperties.Controls.Add(Me.PAN_ImportConfig)
        Me.PAN_DispRepProperties.Controls.Add(Me.Label4)
        Me.PAN_DispRepProperties.Controls.Add(Me.Label7)
        Me.PAN_DispRepProperties.Controls.Add(Me.Label8)
        Me.PAN_DispRepProperties.Controls.Add(Me.CHK_DissolveBeforeExport)
        Me.PAN_DispRepProperties.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PAN_DispRepProperties.Location = New System.Drawing.Point(0, 334)
        Me.PAN_DispRepProperties.Name = "PAN_DispRepProperties"
        Me.PAN_DispRepProperties.Size = New System.Drawing.Size(435, 83)
        Me.PAN_DispRepProperties.TabIndex = 22
        '
        'CHK_DissolveIslandsBeforeExport
        '
        Me.CHK_DissolveIslandsBeforeExport.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CHK_DissolveIslandsBeforeExport.BackColor = System.Drawing.Color.Red
        Me.CHK_DissolveIslandsBeforeExport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_DissolveIslandsBeforeExport.Checked = True
        Me.CHK_DissolveIslandsBeforeExport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_DissolveIslandsBeforeExport.Enabled = False
        Me.CHK_DissolveIslandsBeforeExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_DissolveIslandsBeforeExport.Location = New System.Drawing.Point(17, 25)
        Me.CHK_DissolveIslandsBeforeExport.Name = "CHK_DissolveIslandsBeforeExport"
        Me.CHK_DissolveIslandsBeforeExport.Size = New System.Drawing.Size(119, 19)
        Me.CHK_DissolveIslandsBeforeExport.TabIndex = 15
        Me.CHK_DissolveIslandsBeforeExport.Text = "Dissolve Inseln"
        Me.CHK_DissolveIslandsBeforeExport.UseVisualStyleBackColor = False
        Me.CHK_DissolveIslandsBeforeExport.Visible = False
        '
        'TXT_ExportScaleFilter
        '
        Me.TXT_ExportScaleFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_ExportScaleFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_ExportScaleFilter.Location = New System.Drawing.Point(130, 43)
        Me.TXT_ExportScaleFilter.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_ExportScaleFilter.Name = "TXT_ExportScaleFilter"
        Me.TXT_ExportScaleFilter.Size = New System.Drawing.Size(304, 20)
        Me.TXT_ExportScaleFilter.TabIndex = 13
        '
        'PAN_ImportConfig
        '
        Me.PAN_ImportConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PAN_ImportConfig.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_ImportConfig.Controls.Add(Me.COMB_ImportConfig)
        Me.PAN_ImportConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PAN_ImportConfig.Location = New System.Drawing.Point(130, 21)
        Me.PAN_ImportConfig.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_ImportConfig.Name = "PAN_ImportConfig"
        Me.PAN_ImportConfig.Size = New System.Drawing.Size(304, 21)
        Me.PAN_ImportConfig.TabIndex = 10
        '
        'COMB_ImportConfig
        '
        Me.COMB_ImportConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_ImportConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_ImportConfig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_ImportConfig.FormattingEnabled = True
        Me.COMB_ImportConfig.IntegralHeight = False
        Me.COMB_ImportConfig.ItemHeight = 13
        Me.COMB_ImportConfig.Location = New System.Drawing.Point(0, 0)
        Me.COMB_ImportConfig.Margin = New System.Windows.Forms.Padding(0)
        Me.COMB_ImportConfig.MaxDropDownItems = 10
        Me.COMB_ImportConfig.Name = "COMB_ImportConfig"
        Me.COMB_ImportConfig.Size = New System.Drawing.Size(302, 21)
        Me.COMB_ImportConfig.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.ForeColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(435, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "OOC / AutoCAD:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(0, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Import-/ExportConfig:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(0, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Maßstabsfilter"
        '
        'CHK_DissolveBeforeExport
        '
        Me.CHK_DissolveBeforeExport.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_DissolveBeforeExport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_DissolveBeforeExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_DissolveBeforeExport.Location = New System.Drawing.Point(-2, 63)
        Me.CHK_DissolveBeforeExport.Name = "CHK_DissolveBeforeExport"
        Me.CHK_DissolveBeforeExport.Size = New System.Drawing.Size(143, 19)
        Me.CHK_DissolveBeforeExport.TabIndex = 12
        Me.CHK_DissolveBeforeExport.Text = "Dissolve vor Export"
        Me.CHK_DissolveBeforeExport.UseVisualStyleBackColor = False
        '
        'PAN_ALL
        '
        Me.PAN_ALL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_ALL.Controls.Add(Me.Panel3)
        Me.PAN_ALL.Controls.Add(Me.Splitter4)
        Me.PAN_ALL.Controls.Add(Me.PAN_DispRepProperties)
        Me.PAN_ALL.Controls.Add(Me.Splitter3)
        Me.PAN_ALL.Controls.Add(Me.PAN_CancelOK)
        Me.PAN_ALL.Controls.Add(Me.Splitter2)
        Me.PAN_ALL.Controls.Add(Me.PAN_SourceFolder)
        Me.PAN_ALL.Controls.Add(Me.Splitter1)
        Me.PAN_ALL.Controls.Add(Me.PAN_DestFolder)
        Me.PAN_ALL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PAN_ALL.Location = New System.Drawing.Point(0, 0)
        Me.PAN_ALL.Name = "PAN_ALL"
        Me.PAN_ALL.Size = New System.Drawing.Size(437, 446)
        Me.PAN_ALL.TabIndex = 23
        '
        'Splitter4
        '
        Me.Splitter4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter4.Enabled = False
        Me.Splitter4.Location = New System.Drawing.Point(0, 330)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(435, 4)
        Me.Splitter4.TabIndex = 23
        Me.Splitter4.TabStop = False
        '
        'Splitter3
        '
        Me.Splitter3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Enabled = False
        Me.Splitter3.Location = New System.Drawing.Point(0, 417)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(435, 4)
        Me.Splitter3.TabIndex = 21
        Me.Splitter3.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Enabled = False
        Me.Splitter2.Location = New System.Drawing.Point(0, 103)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(435, 4)
        Me.Splitter2.TabIndex = 18
        Me.Splitter2.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Enabled = False
        Me.Splitter1.Location = New System.Drawing.Point(0, 57)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(435, 4)
        Me.Splitter1.TabIndex = 17
        Me.Splitter1.TabStop = False
        '
        'F_Exchange_ShapeTORTERIO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 446)
        Me.Controls.Add(Me.PAN_ALL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "F_Exchange_ShapeTORTERIO"
        Me.Text = "F_Exchange_ShapeTORTERIO"
        Me.PAN_SourceFolder.ResumeLayout(False)
        Me.PAN_SourceFolder.PerformLayout()
        Me.PAN_DestFolder.ResumeLayout(False)
        Me.PAN_DestFolder.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.PAN_CancelOK.ResumeLayout(False)
        Me.PAN_DispRepProperties.ResumeLayout(False)
        Me.PAN_DispRepProperties.PerformLayout()
        Me.PAN_ImportConfig.ResumeLayout(False)
        Me.PAN_ALL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PAN_SourceFolder As System.Windows.Forms.Panel
    Friend WithEvents L_Header As System.Windows.Forms.Label
    Friend WithEvents CMD_ImportSourceFolder_Select As System.Windows.Forms.Button
    Friend WithEvents TXT_ImportSourceFolder As System.Windows.Forms.TextBox
    Friend WithEvents L_ImportSourceFolder As System.Windows.Forms.Label
    Friend WithEvents TT_Main As System.Windows.Forms.ToolTip
    Friend WithEvents PAN_DestFolder As System.Windows.Forms.Panel
    Friend WithEvents CMD_ExportDestFolder_Select As System.Windows.Forms.Button
    Friend WithEvents TXT_ExportDestFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CHK_ExportDestFolder_OverwriteExistingFiles As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents CMD_UncheckAll As System.Windows.Forms.Button
    Friend WithEvents CMD_CheckAll As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LST_FilesToHandle As System.Windows.Forms.CheckedListBox
    Friend WithEvents PAN_CancelOK As System.Windows.Forms.Panel
    Friend WithEvents Cmd_Cancel As System.Windows.Forms.Button
    Friend WithEvents CMD_OK As System.Windows.Forms.Button
    Friend WithEvents PAN_DispRepProperties As System.Windows.Forms.Panel
    Friend WithEvents CHK_DissolveIslandsBeforeExport As System.Windows.Forms.CheckBox
    Friend WithEvents TXT_ExportScaleFilter As System.Windows.Forms.TextBox
    Friend WithEvents PAN_ImportConfig As System.Windows.Forms.Panel
    Friend WithEvents COMB_ImportConfig As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CHK_DissolveBeforeExport As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PAN_ALL As System.Windows.Forms.Panel
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
End Class
