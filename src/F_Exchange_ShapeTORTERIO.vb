''' <summary>
''' A dialog that collects folder, file-selection and option settings for exchanging SHP files, in
''' either a full layout with a destination-folder panel or a reduced open/import layout set by
''' setToOpenDialog. Load fills the boxes and checkboxes from My.Settings, and OK validates through
''' checkSettings before writing them back. Which folder setting is read and written depends on
''' whether PAN_DestFolder is visible, so the layout must be chosen before Load runs. Setting the
''' source folder text lists that folder's top-level .shp files, all checked. Callers fill the
''' configuration combo with setOOCConfig and read the results through the read-only properties.
''' </summary>
Public Class F_Exchange_ShapeTORTERIO
    Private Sub F_Exchange_ShapeTORTERIO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim myFolder As String
        ' A visible destination panel means the full layout, where the source box holds the
        ' template folder; otherwise it holds the SHP source folder. A stored folder is used only
        ' if it still exists, so a deleted folder leaves the box empty.
        If PAN_DestFolder.Visible = True Then
            myFolder = My.Settings.ImportSHPISH_TemplateFolder
            If (Not String.IsNullOrEmpty(myFolder)) AndAlso (My.Computer.FileSystem.DirectoryExists(myFolder) = True) Then
                ' Setting the text raises TextChanged, which fills LST_FilesToHandle from this
                ' folder.
                Me.TXT_ImportSourceFolder.Text = myFolder
            Else
                ' Empty text makes the TextChanged handler skip the listing, so the file list is
                ' not refilled.
                Me.TXT_ImportSourceFolder.Text = ""
            End If
        Else
            myFolder = My.Settings.ImportSHPISH_SourceFolder
            If (Not String.IsNullOrEmpty(myFolder)) AndAlso (My.Computer.FileSystem.DirectoryExists(myFolder) = True) Then
                Me.TXT_ImportSourceFolder.Text = myFolder
            Else
                Me.TXT_ImportSourceFolder.Text = ""
            End If
        End If
        myFolder = My.Settings.ImportSHPISH_DestFolder
        If (Not String.IsNullOrEmpty(myFolder)) AndAlso (My.Computer.FileSystem.DirectoryExists(myFolder) = True) Then
            Me.TXT_ExportDestFolder.Text = myFolder
        Else
            Me.TXT_ExportDestFolder.Text = ""
        End If

        Me.CHK_DissolveBeforeExport.Checked = My.Settings.DissolveBeforeExport
        Me.CHK_DissolveIslandsBeforeExport.Checked = My.Settings.DissolveIslandsBeforeExport
        Me.CHK_ExportDestFolder_OverwriteExistingFiles.Checked = My.Settings.ImportSHPISH_DestFolder_FilesOverwrite
        ' The setting is an Integer shown as text; on OK it is read back through the
        ' ExportScaleFilter property.
        Me.TXT_ExportScaleFilter.Text = My.Settings.ExportScaleFilter.ToString
    End Sub

    Private Sub CMD_OK_Click(sender As Object, e As EventArgs) Handles CMD_OK.Click
        'is done implicit durch dialogresult
        If Me.checkSettings(False) = True Then
            ' In the full layout the source box is saved as the template folder along with the
            ' destination folder; in the open layout only the source folder is saved and the
            ' destination setting is left as it was.
            If PAN_DestFolder.Visible = True Then
                My.Settings.ImportSHPISH_TemplateFolder = Me.TXT_ImportSourceFolder.Text
                My.Settings.ImportSHPISH_DestFolder = Me.TXT_ExportDestFolder.Text
            Else
                My.Settings.ImportSHPISH_SourceFolder = Me.TXT_ImportSourceFolder.Text
            End If

            My.Settings.ImportSHPISH_DestFolder_FilesOverwrite = Me.CHK_ExportDestFolder_OverwriteExistingFiles.Checked
            My.Settings.DissolveBeforeExport = Me.CHK_DissolveBeforeExport.Checked
            My.Settings.DissolveIslandsBeforeExport = Me.CHK_DissolveIslandsBeforeExport.Checked
            ' setOOCConfig restores this index next time, but only if it is still within the
            ' combo's item range.
            My.Settings.ImportSHPISH_ExportDispRep_CombSelIndex = Me.COMB_ImportConfig.SelectedIndex
            ' Val reads the leading number and CInt rounds it: "500m" gives 500, "abc" gives 0,
            ' "2.5" gives 2. A value outside the Integer range gives its nearest limit.
            My.Settings.ExportScaleFilter = Me.ExportScaleFilter
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' Switches to the open/import layout. It must run before Load, because Load and OK both branch
    ''' on PAN_DestFolder.Visible.
    ''' </summary>
    Public Sub setToOpenDialog()
        Me.PAN_DestFolder.Visible = False
        Me.Splitter1.Visible = False

        ' Shrinks the properties panel to end one pixel below the config panel, for example Top 40
        ' and Height 25 give a height of 66.
        Me.PAN_DispRepProperties.Height = Me.PAN_ImportConfig.Top + Me.PAN_ImportConfig.Height + 1

        Me.L_ImportSourceFolder.Text = "SHP-Verzeichnis"

        Me.CMD_OK.Text = "OK / Import Start"

    End Sub
    ReadOnly Property SourceDir As String
        Get
            Return Me.TXT_ImportSourceFolder.Text
        End Get
    End Property
    ReadOnly Property DestDir As String
        Get
            Return Me.TXT_ExportDestFolder.Text
        End Get
    End Property

    ReadOnly Property OverwriteExistingFiles As Boolean
        Get
            Return Me.CHK_ExportDestFolder_OverwriteExistingFiles.Checked
        End Get
    End Property
    ReadOnly Property DissolveBeforeExport As Boolean
        Get
            Return Me.CHK_DissolveBeforeExport.Checked
        End Get
    End Property
    ReadOnly Property DissolveIslandsBeforeExport As Boolean
        Get
            Return Me.CHK_DissolveIslandsBeforeExport.Checked
        End Get
    End Property
    ReadOnly Property ShpNames As List(Of String)
        Get
            ' Stays Nothing when no item is checked, so callers get Nothing rather than an empty
            ' list and must test for it, as checkSettings does.
            Dim mylist As List(Of String) = Nothing
            Dim chkItems As CheckedListBox.CheckedItemCollection = Me.LST_FilesToHandle.CheckedItems
            If Not chkItems Is Nothing Then
                If chkItems.Count > 0 Then
                    mylist = New List(Of String)
                    For Each chkItem As String In chkItems
                        ' The names are the uppercased entries added by ShpFilesToListBox.
                        mylist.Add(chkItem)
                    Next
                End If
            End If
            Return mylist
        End Get
    End Property
    ReadOnly Property DispRepName As String
        Get
            Return Me.COMB_ImportConfig.Text
        End Get
    End Property
    ReadOnly Property ExportScaleFilter As Integer
        Get
            Return CInt(Math.Min(Math.Max(Val(Me.TXT_ExportScaleFilter.Text), Integer.MinValue), Integer.MaxValue))
        End Get
    End Property

    ''' <summary>
    ''' The checks run in order: source folder, then marked files (only when CheckForSelectedSHP is
    ''' True), then configuration. The first failure posts its message and skips the later checks,
    ''' so each call posts at most one message.
    ''' </summary>
    Public Function checkSettings(ByVal CheckForSelectedSHP As Boolean) As Boolean
        '**********************************************************************
        'checks if all importsettings are valid 
        '   quit and return false if a setting is invalid
        '**********************************************************************

        Dim mySuccess As Boolean = True

        '* quellverzeichnis vorhanden und exisitert 
        If mySuccess = True Then
            ' The trimmed text is tested here, while SourceDir returns the text untrimmed.
            If String.IsNullOrEmpty(Me.TXT_ImportSourceFolder.Text.Trim) = True OrElse
                       My.Computer.FileSystem.DirectoryExists(Me.TXT_ImportSourceFolder.Text.Trim) = False Then
                TORTERIO.TORTERIOTools.TORTERIOMessaging.MessageAdd2("Keine Quellverzeichnis für SHP-Vorlagen angegeben", Nothing, TORTERIO.TORTERIOTools.TORTERIOMessaging.MsgTypes.Undefined, False, Nothing)
                mySuccess = False
            End If
        End If

        If mySuccess = True Then
            If CheckForSelectedSHP = True Then
                Dim myshpnames As List(Of String) = Me.ShpNames
                If myshpnames Is Nothing OrElse myshpnames.Count <= 0 Then
                    TORTERIO.TORTERIOTools.TORTERIOMessaging.MessageAdd2("Keine Dateien/SHP's markiert", Nothing, TORTERIO.TORTERIOTools.TORTERIOMessaging.MsgTypes.Undefined, False, Nothing)
                    mySuccess = False
                End If
            End If
        End If

        If mySuccess = True Then
            If String.IsNullOrEmpty(Me.COMB_ImportConfig.Text.Trim) = True Then
                TORTERIO.TORTERIOTools.TORTERIOMessaging.MessageAdd2("Keine OoC Config gewählt", Nothing, TORTERIO.TORTERIOTools.TORTERIOMessaging.MsgTypes.Undefined, False, Nothing)
                mySuccess = False
            End If
        End If

        checkSettings = mySuccess

    End Function

    Private Sub CMD_CheckAll_Click(sender As Object, e As EventArgs) Handles CMD_CheckAll.Click
        CheckAll(True)
    End Sub

    Private Sub CMD_UncheckAll_Click(sender As Object, e As EventArgs) Handles CMD_UncheckAll.Click
        CheckAll(False)
    End Sub
    Private Sub CheckAll(ByVal Check As Boolean)
        If Me.LST_FilesToHandle.Items.Count > 0 Then
            For i As Integer = 0 To Me.LST_FilesToHandle.Items.Count - 1
                Me.LST_FilesToHandle.SetItemChecked(i, Check)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Appends the exchange-enabled entries to the combo without clearing it, so a second call adds
    ''' the names again. The result is True whenever the combo holds any items afterwards.
    ''' </summary>
    Public Function setOOCConfig(ByRef OOCDispReps As Microsoft.VisualBasic.Collection) As Boolean
        '**********************************************************************
        '* trage OOC Configs in Combobox ein: 
        '* Retourwert: FAlse--> keine
        '*             TRUE --> vorhanden
        '**********************************************************************
        setOOCConfig = False
        Dim myLastImportExportDispRepIdx As Integer = My.Settings.ImportSHPISH_ExportDispRep_CombSelIndex
        ' The typed loop variable casts each element, so an element of another type throws an
        ' InvalidCastException.
        For Each myOOCDispRep As TORTERIO.OOC.OOCConfig.OOCConfigData.OOCDispRep In OOCDispReps
            If myOOCDispRep.IsForExchange = True Then
                Me.COMB_ImportConfig.Items.Add(myOOCDispRep.Name)
            End If
        Next

        If Me.COMB_ImportConfig.Items.Count > 0 Then
            setOOCConfig = True
            ' The saved index is kept only if it is valid, for example saved 3 with two items, or
            ' -1, both select index 0.
            If myLastImportExportDispRepIdx >= 0 AndAlso myLastImportExportDispRepIdx <= Me.COMB_ImportConfig.Items.Count - 1 Then
                Me.COMB_ImportConfig.SelectedIndex = myLastImportExportDispRepIdx
            Else
                Me.COMB_ImportConfig.SelectedIndex = 0
            End If
        End If

    End Function
    ''' <summary>
    ''' Both folder buttons share this handler and choose the target box by comparing the sender's
    ''' Name. Choosing a source folder rewrites the text and so refreshes the file list.
    ''' </summary>
    Private Sub CMD_ExportDestFolder_Select_Click(sender As Object, e As EventArgs) Handles CMD_ExportDestFolder_Select.Click, CMD_ImportSourceFolder_Select.Click
        Try
            Dim myFolderTextBox As System.Windows.Forms.TextBox = Nothing


            If CType(sender, System.Windows.Forms.Control).Name = Me.CMD_ImportSourceFolder_Select.Name Then
                myFolderTextBox = Me.TXT_ImportSourceFolder
            Else
                myFolderTextBox = Me.TXT_ExportDestFolder
            End If

            Dim dirDial As System.Windows.Forms.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
            ' The browser opens at the folder currently in the box.
            dirDial.SelectedPath = myFolderTextBox.Text
            dirDial.ShowNewFolderButton = False

            Dim dr As Windows.Forms.DialogResult = dirDial.ShowDialog()
            If dr = Windows.Forms.DialogResult.OK Then
                myFolderTextBox.Text = dirDial.SelectedPath
            End If
            dirDial.Dispose()
        Catch ex As Exception
            ' Any exception only shows a generic message, and the box keeps its previous text.
            MsgBox("Fehler bei Verzeichnisauswahl")
        End Try


    End Sub

    Private Sub TXT_ImportSourceFolder_TextChanged(sender As Object, e As EventArgs) Handles TXT_ImportSourceFolder.TextChanged
        Dim Directory As String
        Directory = Me.TXT_ImportSourceFolder.Text.Trim
        ' Blank text leaves the previous list untouched, while every other edit rescans, so typing
        ' a partial path that does not exist empties the list.
        If Directory.Length > 0 Then ShpFilesToListBox(Directory)

    End Sub
    Private Sub ShpFilesToListBox(ByVal DirName As String)
        '**********************************************************************
        'gibt alle Leer-SHP-Dateien im Verzeichnis in der Listbox anzeigen und alle selektieren
        '**********************************************************************

        Me.LST_FilesToHandle.SuspendLayout()
        ' The list is cleared before the existence check, so a missing folder leaves it empty.
        Me.LST_FilesToHandle.Items.Clear()

        Dim Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

        If My.Computer.FileSystem.DirectoryExists(DirName) Then
            Files = My.Computer.FileSystem.GetFiles(DirName, FileIO.SearchOption.SearchTopLevelOnly, "*.shp")

            If Not Files Is Nothing Then
                If Files.Count > 0 Then
                    For Each filename As String In Files
                        ' The full path is uppercased before TORTERIO_StringPart2 is applied, so
                        ' the entries and ShpNames come out uppercase. The True argument adds each
                        ' entry already checked.
                        Me.LST_FilesToHandle.Items.Add(TORTERIO.TORTERIOTools.TORTERIOString.TORTERIO_StringPart2(filename.ToUpper, -1, "\", ".SHP", False), True)
                    Next
                End If
            End If
        End If

        Me.LST_FilesToHandle.ResumeLayout()

    End Sub

End Class
