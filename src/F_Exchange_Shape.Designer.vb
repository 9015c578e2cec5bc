<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Exchange_Shape
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Exchange_Shape))
        Me.L_Header = New System.Windows.Forms.Label()
        Me.PAN_DirSelect = New System.Windows.Forms.Panel()
        Me.PAN_ImportSourceType = New System.Windows.Forms.Panel()
        Me.COMB_ImportSourceType = New System.Windows.Forms.ComboBox()
        Me.L_ImportSourceType = New System.Windows.Forms.Label()
        Me.CHK_OverWriteExistingFiles = New System.Windows.Forms.CheckBox()
        Me.CMD_DirName_Select = New System.Windows.Forms.Button()
        Me.TXT_DirName = New System.Windows.Forms.TextBox()
        Me.TTMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.TXT_AcadLayerNamePrefix = New System.Windows.Forms.TextBox()
        Me.TXT_ODTableNamePrefix = New System.Windows.Forms.TextBox()
        Me.CMD_UncheckAll = New System.Windows.Forms.Button()
        Me.CMD_CheckAll = New System.Windows.Forms.Button()
        Me.TXT_ExportScaleFilter = New System.Windows.Forms.TextBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LST_FilesToHandle = New System.Windows.Forms.CheckedListBox()
        Me.PAN_YesNoHelp = New System.Windows.Forms.Panel()
        Me.CMD_Help = New System.Windows.Forms.Button()
        Me.CMD_Cancel = New System.Windows.Forms.Button()
        Me.CMD_OK = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.PANAcadProperties = New System.Windows.Forms.Panel()
        Me.CHK_DissolveIslandsBeforeExport = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.COMB_ImportConfig = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CHK_DissolveBeforeExport = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PAN_DirSelect.SuspendLayout()
        Me.PAN_ImportSourceType.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PAN_YesNoHelp.SuspendLayout()
        Me.PANAcadProperties.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'L_Header
        '
        Me.L_Header.BackColor = System.Drawing.SystemColors.ControlDark
        Me.L_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.L_Header.ForeColor = System.Drawing.SystemColors.InactiveBorder
        Me.L_Header.Location = New System.Drawing.Point(0, 0)
        Me.L_Header.Name = "L_Header"
        Me.L_Header.Size = New System.Drawing.Size(464, 20)
        Me.L_Header.TabIndex = 0
        Me.L_Header.Text = "Quelle Shape-Dateien:"
        Me.L_Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAN_DirSelect
        '
        Me.PAN_DirSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_DirSelect.Controls.Add(Me.PAN_ImportSourceType)
        Me.PAN_DirSelect.Controls.Add(Me.L_ImportSourceType)
        Me.PAN_DirSelect.Controls.Add(Me.CHK_OverWriteExistingFiles)
        Me.PAN_DirSelect.Controls.Add(Me.CMD_DirName_Select)
        Me.PAN_DirSelect.Controls.Add(Me.TXT_DirName)
        Me.PAN_DirSelect.Controls.Add(Me.L_Header)
        Me.PAN_DirSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.PAN_DirSelect.Location = New System.Drawing.Point(0, 0)
        Me.PAN_DirSelect.Name = "PAN_DirSelect"
        Me.PAN_DirSelect.Size = New System.Drawing.Size(466, 84)
        Me.PAN_DirSelect.TabIndex = 1
        Me.PAN_DirSelect.Visible = False
        '
        'PAN_ImportSourceType
        '
        Me.PAN_ImportSourceType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PAN_ImportSourceType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PAN_ImportSourceType.Controls.Add(Me.COMB_ImportSourceType)
        Me.PAN_ImportSourceType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PAN_ImportSourceType.Location = New System.Drawing.Point(62, 21)
        Me.PAN_ImportSourceType.Margin = New System.Windows.Forms.Padding(1)
        Me.PAN_ImportSourceType.Name = "PAN_ImportSourceType"
        Me.PAN_ImportSourceType.Size = New System.Drawing.Size(401, 21)
        Me.PAN_ImportSourceType.TabIndex = 12
        '
        'COMB_ImportSourceType
        '
        Me.COMB_ImportSourceType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COMB_ImportSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMB_ImportSourceType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.COMB_ImportSourceType.FormattingEnabled = True
        Me.COMB_ImportSourceType.IntegralHeight = False
        Me.COMB_ImportSourceType.ItemHeight = 13
        Me.COMB_ImportSourceType.Items.AddRange(New Object() {"Verzeichnis (Dateien)", "FDO-Verbindung (bereits referenzierte Shape-Dateien)"})
        Me.COMB_ImportSourceType.Location = New System.Drawing.Point(0, 0)
        Me.COMB_ImportSourceType.Margin = New System.Windows.Forms.Padding(0)
        Me.COMB_ImportSourceType.MaxDropDownItems = 10
        Me.COMB_ImportSourceType.Name = "COMB_ImportSourceType"
        Me.COMB_ImportSourceType.Size = New System.Drawing.Size(399, 21)
        Me.COMB_ImportSourceType.TabIndex = 0
        Me.TTMain.SetToolTip(Me.COMB_ImportSourceType, "Auswahl, ob OoC-Daten aus Shape-Dateien direkt oder via FDO-referenzierten Shapes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "abgeleitet w" &
        "erden sollen.")
        '
        'L_ImportSourceType
        '
        Me.L_ImportSourceType.Location = New System.Drawing.Point(0, 25)
        Me.L_ImportSourceType.Name = "L_ImportSourceType"
        Me.L_ImportSourceType.Size = New System.Drawing.Size(72, 13)
        Me.L_ImportSourceType.TabIndex = 13
        Me.L_ImportSourceType.Text = "Quelltyp:"
        '
        'CHK_OverWriteExistingFiles
        '
        Me.CHK_OverWriteExistingFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHK_OverWriteExistingFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_OverWriteExistingFiles.Location = New System.Drawing.Point(1, 65)
        Me.CHK_OverWriteExistingFiles.Name = "CHK_OverWriteExistingFiles"
        Me.CHK_OverWriteExistingFiles.Size = New System.Drawing.Size(462, 16)
        Me.CHK_OverWriteExistingFiles.TabIndex = 3
        Me.CHK_OverWriteExistingFiles.Text = "bestehende Dateien überschreiben"
        Me.CHK_OverWriteExistingFiles.UseVisualStyleBackColor = True
        '
        'CMD_DirName_Select
        '
        Me.CMD_DirName_Select.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_DirName_Select.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.CMD_DirName_Select.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_DirName_Select.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_DirName_Select.Image = My.Resources.Resources.DirSelect_16x16
        Me.CMD_DirName_Select.Location = New System.Drawing.Point(432, 44)
        Me.CMD_DirName_Select.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_DirName_Select.Name = "CMD_DirName_Select"
        Me.CMD_DirName_Select.Size = New System.Drawing.Size(31, 20)
        Me.CMD_DirName_Select.TabIndex = 2
        Me.TTMain.SetToolTip(Me.CMD_DirName_Select, "Verzeichnis auswählen, in welchem Shape-Dateien enthalten" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sind.")
        Me.CMD_DirName_Select.UseVisualStyleBackColor = True
        '
        'TXT_DirName
        '
        Me.TXT_DirName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_DirName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DirName.Location = New System.Drawing.Point(1, 44)
        Me.TXT_DirName.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_DirName.Name = "TXT_DirName"
        Me.TXT_DirName.Size = New System.Drawing.Size(430, 20)
        Me.TXT_DirName.TabIndex = 1
        Me.TTMain.SetToolTip(Me.TXT_DirName, "Verzeichnisname des Verzeichnisses, in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "welchem die Shape-Dateien" &
        " enthalten sind.")
        '
        'TXT_AcadLayerNamePrefix
        '
        Me.TXT_AcadLayerNamePrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_AcadLayerNamePrefix.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_AcadLayerNamePrefix.Enabled = False
        Me.TXT_AcadLayerNamePrefix.Location = New System.Drawing.Point(130, 44)
        Me.TXT_AcadLayerNamePrefix.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_AcadLayerNamePrefix.Name = "TXT_AcadLayerNamePrefix"
        Me.TXT_AcadLayerNamePrefix.Size = New System.Drawing.Size(209, 20)
        Me.TXT_AcadLayerNamePrefix.TabIndex = 3
        Me.TXT_AcadLayerNamePrefix.Text = "OOCImport_"
        Me.TTMain.SetToolTip(Me.TXT_AcadLayerNamePrefix, "Layername-Prefix, auf dem ShapeDateien importiert werden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Der vollstän" &
        "dige Layername besteht dann aus:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<Prefix><ShpName>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "VORSICHT: der L" &
        "ayer sollte leer sein")
        '
        'TXT_ODTableNamePrefix
        '
        Me.TXT_ODTableNamePrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_ODTableNamePrefix.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_ODTableNamePrefix.Enabled = False
        Me.TXT_ODTableNamePrefix.Location = New System.Drawing.Point(130, 66)
        Me.TXT_ODTableNamePrefix.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_ODTableNamePrefix.Name = "TXT_ODTableNamePrefix"
        Me.TXT_ODTableNamePrefix.Size = New System.Drawing.Size(209, 20)
        Me.TXT_ODTableNamePrefix.TabIndex = 5
        Me.TXT_ODTableNamePrefix.Text = "OOCImport_"
        Me.TTMain.SetToolTip(Me.TXT_ODTableNamePrefix, resources.GetString("TXT_ODTableNamePrefix.ToolTip"))
        '
        'CMD_UncheckAll
        '
        Me.CMD_UncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_UncheckAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CMD_UncheckAll.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.CMD_UncheckAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_UncheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_UncheckAll.Image = My.Resources.Resources.ChkBox_ChkOFF_16x16
        Me.CMD_UncheckAll.Location = New System.Drawing.Point(439, 43)
        Me.CMD_UncheckAll.Name = "CMD_UncheckAll"
        Me.CMD_UncheckAll.Size = New System.Drawing.Size(24, 20)
        Me.CMD_UncheckAll.TabIndex = 30
        Me.TTMain.SetToolTip(Me.CMD_UncheckAll, "Alle Themenmarkierungen entfernen")
        '
        'CMD_CheckAll
        '
        Me.CMD_CheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_CheckAll.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CMD_CheckAll.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.CMD_CheckAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_CheckAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_CheckAll.Image = My.Resources.Resources.ChkBox_ChkON_16x16
        Me.CMD_CheckAll.Location = New System.Drawing.Point(439, 21)
        Me.CMD_CheckAll.Name = "CMD_CheckAll"
        Me.CMD_CheckAll.Size = New System.Drawing.Size(24, 20)
        Me.CMD_CheckAll.TabIndex = 29
        Me.TTMain.SetToolTip(Me.CMD_CheckAll, "Alle Themen markieren")
        '
        'TXT_ExportScaleFilter
        '
        Me.TXT_ExportScaleFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXT_ExportScaleFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_ExportScaleFilter.Enabled = False
        Me.TXT_ExportScaleFilter.Location = New System.Drawing.Point(130, 88)
        Me.TXT_ExportScaleFilter.Margin = New System.Windows.Forms.Padding(1)
        Me.TXT_ExportScaleFilter.Name = "TXT_ExportScaleFilter"
        Me.TXT_ExportScaleFilter.Size = New System.Drawing.Size(209, 20)
        Me.TXT_ExportScaleFilter.TabIndex = 13
        Me.TTMain.SetToolTip(Me.TXT_ExportScaleFilter, resources.GetString("TXT_ExportScaleFilter.ToolTip"))
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Enabled = False
        Me.Splitter1.Location = New System.Drawing.Point(0, 84)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(466, 3)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CMD_UncheckAll)
        Me.Panel1.Controls.Add(Me.CMD_CheckAll)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.LST_FilesToHandle)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 87)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(466, 147)
        Me.Panel1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.ForeColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(464, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Shape-Datei Auswahl:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.LST_FilesToHandle.Location = New System.Drawing.Point(-1, 19)
        Me.LST_FilesToHandle.Name = "LST_FilesToHandle"
        Me.LST_FilesToHandle.Size = New System.Drawing.Size(439, 127)
        Me.LST_FilesToHandle.TabIndex = 2
        '
        'PAN_YesNoHelp
        '
        Me.PAN_YesNoHelp.Controls.Add(Me.CMD_Help)
        Me.PAN_YesNoHelp.Controls.Add(Me.CMD_Cancel)
        Me.PAN_YesNoHelp.Controls.Add(Me.CMD_OK)
        Me.PAN_YesNoHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PAN_YesNoHelp.Location = New System.Drawing.Point(0, 349)
        Me.PAN_YesNoHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.PAN_YesNoHelp.Name = "PAN_YesNoHelp"
        Me.PAN_YesNoHelp.Size = New System.Drawing.Size(466, 24)
        Me.PAN_YesNoHelp.TabIndex = 4
        '
        'CMD_Help
        '
        Me.CMD_Help.Enabled = False
        Me.CMD_Help.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_Help.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_Help.Location = New System.Drawing.Point(1, 2)
        Me.CMD_Help.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_Help.Name = "CMD_Help"
        Me.CMD_Help.Size = New System.Drawing.Size(60, 22)
        Me.CMD_Help.TabIndex = 2
        Me.CMD_Help.Text = "Hilfe"
        Me.CMD_Help.UseVisualStyleBackColor = True
        '
        'CMD_Cancel
        '
        Me.CMD_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CMD_Cancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_Cancel.Location = New System.Drawing.Point(63, 2)
        Me.CMD_Cancel.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_Cancel.Name = "CMD_Cancel"
        Me.CMD_Cancel.Size = New System.Drawing.Size(60, 22)
        Me.CMD_Cancel.TabIndex = 1
        Me.CMD_Cancel.Text = "Abbruch"
        Me.CMD_Cancel.UseVisualStyleBackColor = True
        '
        'CMD_OK
        '
        Me.CMD_OK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMD_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CMD_OK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
        Me.CMD_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CMD_OK.Location = New System.Drawing.Point(125, 2)
        Me.CMD_OK.Margin = New System.Windows.Forms.Padding(1)
        Me.CMD_OK.Name = "CMD_OK"
        Me.CMD_OK.Size = New System.Drawing.Size(340, 22)
        Me.CMD_OK.TabIndex = 0
        Me.CMD_OK.Text = "OK"
        Me.CMD_OK.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.RestoreDirectory = True
        Me.OpenFileDialog.SupportMultiDottedExtensions = True
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Enabled = False
        Me.Splitter2.Location = New System.Drawing.Point(0, 234)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(466, 3)
        Me.Splitter2.TabIndex = 5
        Me.Splitter2.TabStop = False
        '
        'PANAcadProperties
        '
        Me.PANAcadProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PANAcadProperties.Controls.Add(Me.CHK_DissolveIslandsBeforeExport)
        Me.PANAcadProperties.Controls.Add(Me.TXT_ExportScaleFilter)
        Me.PANAcadProperties.Controls.Add(Me.Panel2)
        Me.PANAcadProperties.Controls.Add(Me.TXT_ODTableNamePrefix)
        Me.PANAcadProperties.Controls.Add(Me.TXT_AcadLayerNamePrefix)
        Me.PANAcadProperties.Controls.Add(Me.Label3)
        Me.PANAcadProperties.Controls.Add(Me.Label5)
        Me.PANAcadProperties.Controls.Add(Me.Label4)
        Me.PANAcadProperties.Controls.Add(Me.Label6)
        Me.PANAcadProperties.Controls.Add(Me.CHK_DissolveBeforeExport)
        Me.PANAcadProperties.Controls.Add(Me.Label1)
        Me.PANAcadProperties.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PANAcadProperties.Location = New System.Drawing.Point(0, 237)
        Me.PANAcadProperties.Name = "PANAcadProperties"
        Me.PANAcadProperties.Size = New System.Drawing.Size(466, 112)
        Me.PANAcadProperties.TabIndex = 6
        '
        'CHK_DissolveIslandsBeforeExport
        '
        Me.CHK_DissolveIslandsBeforeExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHK_DissolveIslandsBeforeExport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_DissolveIslandsBeforeExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_DissolveIslandsBeforeExport.Location = New System.Drawing.Point(343, 45)
        Me.CHK_DissolveIslandsBeforeExport.Name = "CHK_DissolveIslandsBeforeExport"
        Me.CHK_DissolveIslandsBeforeExport.Size = New System.Drawing.Size(119, 19)
        Me.CHK_DissolveIslandsBeforeExport.TabIndex = 15
        Me.CHK_DissolveIslandsBeforeExport.Text = "Dissolve Inseln"
        Me.CHK_DissolveIslandsBeforeExport.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.COMB_ImportConfig)
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Location = New System.Drawing.Point(130, 21)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(209, 21)
        Me.Panel2.TabIndex = 10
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
        Me.COMB_ImportConfig.Size = New System.Drawing.Size(207, 21)
        Me.COMB_ImportConfig.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.ForeColor = System.Drawing.SystemColors.InactiveBorder
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(464, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "OOC / AutoCAD:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(1, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "OD-Tabellenname-Prefix:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Layer-Prefix:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(0, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Import-/ExportConfig:"
        '
        'CHK_DissolveBeforeExport
        '
        Me.CHK_DissolveBeforeExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CHK_DissolveBeforeExport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_DissolveBeforeExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CHK_DissolveBeforeExport.Location = New System.Drawing.Point(343, 22)
        Me.CHK_DissolveBeforeExport.Name = "CHK_DissolveBeforeExport"
        Me.CHK_DissolveBeforeExport.Size = New System.Drawing.Size(119, 19)
        Me.CHK_DissolveBeforeExport.TabIndex = 12
        Me.CHK_DissolveBeforeExport.Text = "Dissolve vor Export"
        Me.CHK_DissolveBeforeExport.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Maßstabsfilter"
        '
        'F_Exchange_Shape
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 373)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.PANAcadProperties)
        Me.Controls.Add(Me.PAN_YesNoHelp)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PAN_DirSelect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "F_Exchange_Shape"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "OOC-Exchange"
        Me.PAN_DirSelect.ResumeLayout(False)
        Me.PAN_DirSelect.PerformLayout()
        Me.PAN_ImportSourceType.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PAN_YesNoHelp.ResumeLayout(False)
        Me.PANAcadProperties.ResumeLayout(False)
        Me.PANAcadProperties.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_Header As System.Windows.Forms.Label
    Friend WithEvents PAN_DirSelect As System.Windows.Forms.Panel
    Friend WithEvents CMD_DirName_Select As System.Windows.Forms.Button
    Friend WithEvents TTMain As System.Windows.Forms.ToolTip
    Friend WithEvents TXT_DirName As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LST_FilesToHandle As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PAN_YesNoHelp As System.Windows.Forms.Panel
    Friend WithEvents CMD_Help As System.Windows.Forms.Button
    Friend WithEvents CMD_Cancel As System.Windows.Forms.Button
    Friend WithEvents CMD_OK As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents PANAcadProperties As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TXT_ODTableNamePrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TXT_AcadLayerNamePrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents COMB_ImportConfig As System.Windows.Forms.ComboBox
    Friend WithEvents CMD_UncheckAll As System.Windows.Forms.Button
    Friend WithEvents CMD_CheckAll As System.Windows.Forms.Button
    Friend WithEvents CHK_OverWriteExistingFiles As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_DissolveBeforeExport As System.Windows.Forms.CheckBox
    Friend WithEvents PAN_ImportSourceType As System.Windows.Forms.Panel
    Friend WithEvents COMB_ImportSourceType As System.Windows.Forms.ComboBox
    Friend WithEvents L_ImportSourceType As System.Windows.Forms.Label
    Friend WithEvents TXT_ExportScaleFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CHK_DissolveIslandsBeforeExport As System.Windows.Forms.CheckBox

End Class
