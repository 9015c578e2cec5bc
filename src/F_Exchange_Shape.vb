' Dialog for picking shape files to import or export. Its list comes either from a directory's
' .shp files or from the shapes the FDO connection reports as loaded. On load it restores the
' prefixes, directory, dissolve options and scale filter from My.Settings. The chosen source type
' then sets ImportViaFdo, which enables or disables the directory controls and refills the checked
' list. ShowForImport switches the header and layout between import and export, and export forces
' the FDO source. After the dialog closes, ButtonPressed_OK tells whether OK was pressed; if so,
' FilesSelected, Directory and the option properties hold the choices, and OK has already written
' them back to My.Settings.
Option Explicit On
Option Strict On

Imports TORTERIO.OOC.OOCConfig.OOCConfigData
Imports TORTERIO.TORTERIOTools.TORTERIOString

Public Class F_Exchange_Shape

    ' ================================================================
    ' private Declarations
    ' ----------------------------------------------------------------
    Private Const L_Header_AsImport As String = "Quelle Shape-Dateien:"
    Private Const L_Header_AsExport As String = "Ziel Shape-Dateien:"
    ''' <summary>
    ''' Set to True only by the OK click; Cancel resets it, so a dialog closed any other way keeps
    ''' the last value.
    ''' </summary>
    Private pButtonPressedOK As Boolean = False
    Private pShowForImport As Boolean = True
    ''' <summary>
    ''' Starts True so the load handler's FDO selection counts as no change and triggers no second
    ''' list reload.
    ''' </summary>
    Private pImportViaFdo As Boolean = True
    ' ================================================================

#Region "Form-Load"

    Private Sub F_Exchange_Shape_Load(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles MyBase.Load

        Me.TXT_AcadLayerNamePrefix.Text = My.Settings.LayerNamePrefix
        Me.TXT_ODTableNamePrefix.Text = My.Settings.ODTableNamePrefix
        ' If the stored directory is not blank, this fires TextChanged, which fills the list.
        ' ImportViaFdo is still True here, so loaded FDO shapes are listed rather than the
        ' directory's files; without an FDO connection the source type below lists them again.
        Me.TXT_DirName.Text = My.Settings.ImportDir
        Me.CHK_DissolveBeforeExport.Checked = My.Settings.DissolveBeforeExport
        Me.CHK_DissolveIslandsBeforeExport.Checked = My.Settings.DissolveIslandsBeforeExport
        ' Index 1 is the FDO entry. pImportViaFdo already starts True, so the change handler sees
        ' no change and does not reload the list. Without an FDO connection, index 0 lists the
        ' directory's files.
        Me.COMB_ImportSourceType.SelectedIndex = If(TORTERIOFdoConn.FdoIsActive, 1, 0)
        Me.TXT_ExportScaleFilter.Text = My.Settings.ExportScaleFilter.ToString

        ' Without an FDO connection the source combo is locked, so the directory source cannot be
        ' swapped for FDO.
        If Not TORTERIOFdoConn.FdoIsActive Then Me.COMB_ImportSourceType.Enabled = False
        Me.PAN_ImportSourceType.Enabled = Not TORTERIOFdoConn.FdoIsActive

        ' Runs the setter again so the header, panel sizes and export locks match the mode the
        ' caller chose before showing the form.
        Me.ShowForImport = Me.pShowForImport

    End Sub

#End Region 'Form-Load

#Region "Procedures"

    ''' <summary>
    ''' Only configurations flagged for exchange are added, appended after any items already in the
    ''' combo. Returns False when none qualify, and in that case the selection is left alone.
    ''' </summary>
    Public Function setOOCConfig(ByRef OOCDispReps As Collection) As Boolean
        Dim retValue As Boolean = False
        ' The index is read before items are added, so a selection made earlier can be restored
        ' afterwards.
        Dim OOCConfig_SelIdx As Integer = Me.COMB_ImportConfig.SelectedIndex

        ' --- Alle Import-Konfigurationen holen
        For Each ThisOOCDispRep As OOCConfig.OOCConfigData.OOCDispRep In OOCDispReps
            If ThisOOCDispRep.IsForExchange Then Me.COMB_ImportConfig.Items.Add(ThisOOCDispRep.Name)
        Next

        ' --- eine Config gefunden?
        If Me.COMB_ImportConfig.Items.Count > 0 Then
            retValue = True
            ' --- die vorher ausgewählte suchen, falls vorhanden
            If OOCConfig_SelIdx >= 0 AndAlso OOCConfig_SelIdx <= Me.COMB_ImportConfig.Items.Count - 1 Then
                Me.COMB_ImportConfig.SelectedIndex = OOCConfig_SelIdx
            Else
                Me.COMB_ImportConfig.SelectedIndex = 0
            End If
        End If

        Return retValue
    End Function

#End Region 'Procedures

#Region "Properties"

    Public Property ShowForImport() As Boolean
        Get
            Return Me.pShowForImport
        End Get
        Set(ByVal value As Boolean)
            Me.pShowForImport = value
            If value Then
                Me.L_Header.Text = L_Header_AsImport
                ' In import mode the panel ends 3 pixels below the browse button; in export mode
                ' it ends at the button's top edge.
                Me.PAN_DirSelect.Height = Me.CMD_DirName_Select.Top + Me.CMD_DirName_Select.Height + 3
                ' The form grows by 189 only when Panel1 has no height.
                If Me.Panel1.Height <= 0 Then Me.Height += 189
                Me.CHK_DissolveBeforeExport.Visible = False
                Me.CHK_DissolveIslandsBeforeExport.Visible = False
                Me.Panel2.Width = Me.TXT_AcadLayerNamePrefix.Width
                Me.PAN_ImportSourceType.Enabled = True
            Else
                Me.L_Header.Text = L_Header_AsExport
                Me.PAN_DirSelect.Height = Me.CMD_DirName_Select.Top
                Me.PAN_ImportSourceType.Enabled = True
                ' Index 1 is the FDO entry, so the change handler sets ImportViaFdo to True.
                ' Disabling the combo afterwards keeps export on the FDO source.
                Me.COMB_ImportSourceType.SelectedIndex = 1
                Me.COMB_ImportSourceType.Enabled = False
            End If

            ' The scale filter can only be edited in export mode.
            Me.TXT_ExportScaleFilter.Enabled = Not value

        End Set
    End Property

    Public Property ButtonPressed_OK() As Boolean
        Get
            Return Me.pButtonPressedOK
        End Get
        Set(ByVal value As Boolean)
            Me.pButtonPressedOK = value
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty collection when nothing is checked. In FDO mode the checked names are
    ''' returned as listed. Otherwise each name becomes a path: directory "D:\Shapes" and entry
    ''' "ROADS" give "D:\Shapes\ROADS.shp".
    ''' </summary>
    Public ReadOnly Property FilesSelected() As Collection
        Get
            Dim retValue As Collection
            Dim ThisShapeFullFileName As String

            retValue = New Collection

            If Me.LST_FilesToHandle.CheckedItems IsNot Nothing AndAlso Me.LST_FilesToHandle.CheckedItems.Count > 0 Then
                If Me.ImportViaFdo Then
                    For Each ThisShape As Object In Me.LST_FilesToHandle.CheckedItems
                        retValue.Add(CStr(ThisShape))
                    Next
                Else
                    ThisShapeFullFileName = Me.TXT_DirName.Text
                    ' A trailing backslash is added only if missing, so "D:\Shapes\" does not
                    ' become "D:\Shapes\\".
                    If Not ThisShapeFullFileName.EndsWith("\") Then ThisShapeFullFileName &= "\"
                    For Each ThisShape As Object In Me.LST_FilesToHandle.CheckedItems
                        retValue.Add(ThisShapeFullFileName & CStr(ThisShape) & ".shp")
                    Next

                End If
            End If
            Return retValue

        End Get
    End Property

    Public ReadOnly Property Directory() As String
        Get
            Return Me.TXT_DirName.Text
        End Get
    End Property

    Public ReadOnly Property OverWriteExistingFiles() As Boolean
        Get
            Return Me.CHK_OverWriteExistingFiles.Checked
        End Get
    End Property

    Public ReadOnly Property DissolveBeforeExport() As Boolean
        Get
            Return Me.CHK_DissolveBeforeExport.Checked
        End Get
    End Property

    Public ReadOnly Property DissolveIslandsBeforeExport() As Boolean
        Get
            Return Me.CHK_DissolveIslandsBeforeExport.Checked
        End Get
    End Property

    Public ReadOnly Property ExportScaleFilter() As Integer
        Get
            ' Val reads only the leading digits: "25000" gives 25000, "12ab" gives 12, and empty
            ' text gives 0. Values beyond the Integer range give its nearest limit.
            Return CInt(Math.Min(Math.Max(Val(Me.TXT_ExportScaleFilter.Text), Integer.MinValue), Integer.MaxValue))
        End Get
    End Property


    Public Property ImportViaFdo() As Boolean
        Get
            Return pImportViaFdo
        End Get
        Set(ByVal Value As Boolean)
            ' The change is worked out before the field is overwritten, because the list is
            ' reloaded only when the value really changes.
            Dim ShowAgain As Boolean = (Value <> Me.pImportViaFdo)
            Me.pImportViaFdo = Value
            ' The directory box and browse button are disabled only when importing via FDO, since
            ' the list then ignores the directory. Export keeps them enabled.
            If Me.pShowForImport AndAlso Me.pImportViaFdo Then
                Me.TXT_DirName.Enabled = False
                Me.CMD_DirName_Select.Enabled = False
            Else
                Me.TXT_DirName.Enabled = True
                Me.CMD_DirName_Select.Enabled = True
            End If

            ' Passes the untrimmed text, unlike the TextChanged handler; in FDO mode the name is
            ' not used at all.
            If ShowAgain Then ShpFilesToListBox(Me.TXT_DirName.Text)
        End Set
    End Property

#End Region 'Properties

#Region "Coding"

#Region "Directory-Selection"

    Private Sub TXT_DirName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_DirName.TextChanged
        Dim DirName As String = Me.TXT_DirName.Text.Trim

        ' Blank or whitespace-only text leaves the current list as it is instead of clearing it.
        If DirName.Length > 0 Then ShpFilesToListBox(DirName)

    End Sub

    ''' <summary>
    ''' Clears the list and refills it with every entry checked. In FDO mode it lists
    ''' getLoadedShapes and ignores DirName. Otherwise it lists the top-level *.shp files, each
    ''' upper-cased and passed through TORTERIO_StringPart2. A directory that does not exist leaves
    ''' the list empty.
    ''' </summary>
    Private Sub ShpFilesToListBox(ByVal DirName As String)
        Dim FileCol As ObjectModel.ReadOnlyCollection(Of String)
        Dim ThisFileName As String

        ' Layout is suspended so the many Add calls do not relayout the list one by one;
        ' ResumeLayout at the end must stay paired with this.
        Me.LST_FilesToHandle.SuspendLayout()
        Me.LST_FilesToHandle.Items.Clear()

        If Me.ImportViaFdo Then
            ' --- all shapes for FDO-referencing
            Dim ShpCol As Collection

            ShpCol = TORTERIOFdoConn.getLoadedShapes()
            If ShpCol IsNot Nothing AndAlso ShpCol.Count > 0 Then
                For Each ThisFileName In ShpCol
                    Me.LST_FilesToHandle.Items.Add(ThisFileName, True)
                Next
            End If
        Else
            If My.Computer.FileSystem.DirectoryExists(DirName) Then

                FileCol = My.Computer.FileSystem.GetFiles(DirName, FileIO.SearchOption.SearchTopLevelOnly, "*.shp")
                If FileCol IsNot Nothing AndAlso FileCol.Count > 0 Then
                    For Each ThisFileName In FileCol
                        Me.LST_FilesToHandle.Items.Add(TORTERIO_StringPart2(ThisFileName.ToUpper, -1, "\", ".SHP", False), True)
                    Next
                End If

            End If
        End If
        Me.LST_FilesToHandle.ResumeLayout()
    End Sub

#End Region 'Directory-Selection

#Region "Buttons"

    Private Sub CMD_Cancel_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles CMD_Cancel.Click

        Me.pButtonPressedOK = False
    End Sub


    Private Sub CMD_OK_Click(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                             Handles CMD_OK.Click

        ' The directory is stored untrimmed, while the two prefixes are trimmed.
        My.Settings.ImportDir = Me.TXT_DirName.Text
        My.Settings.LayerNamePrefix = Me.TXT_AcadLayerNamePrefix.Text.Trim
        My.Settings.ODTableNamePrefix = Me.TXT_ODTableNamePrefix.Text.Trim
        My.Settings.ImportConfigName = Me.COMB_ImportConfig.Text
        My.Settings.DissolveBeforeExport = Me.CHK_DissolveBeforeExport.Checked
        My.Settings.DissolveIslandsBeforeExport = Me.CHK_DissolveIslandsBeforeExport.Checked
        ' Stores the clamped number from ExportScaleFilter, not the raw text.
        My.Settings.ExportScaleFilter = Me.ExportScaleFilter
        Me.pButtonPressedOK = True

    End Sub


    Private Sub CMD_DirName_Select_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles CMD_DirName_Select.Click
        Dim FolderDialog As FolderBrowserDialog
        Dim Result As DialogResult

        Try
            FolderDialog = New FolderBrowserDialog
            ' The dialog opens on the current directory text. Choosing a folder rewrites that
            ' text, which fires TextChanged and refills the list.
            FolderDialog.SelectedPath = Me.TXT_DirName.Text
            FolderDialog.ShowNewFolderButton = False
            Result = FolderDialog.ShowDialog
            If Result = Windows.Forms.DialogResult.OK Then
                Me.TXT_DirName.Text = FolderDialog.SelectedPath
            End If
            FolderDialog.Dispose()

        Catch ex As Exception
            ' Any error while showing the dialog ends in this message box, and the directory text
            ' stays unchanged.
            MsgBox("Fehler bei Verzeichnisauswahl")
        End Try

    End Sub

#Region "CheckAll, UncheckAll"

    Private Sub CMD_CheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_CheckAll.Click
        CheckAll(True)
    End Sub

    Private Sub CMD_UncheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMD_UncheckAll.Click
        CheckAll(False)
    End Sub

    ''' <summary>
    ''' Sets every entry to the same check state; an empty list is skipped.
    ''' </summary>
    Private Sub CheckAll(ByVal Check As Boolean)
        Dim ListLen As Integer

        If Me.LST_FilesToHandle.Items.Count > 0 Then
            ListLen = Me.LST_FilesToHandle.Items.Count - 1
            For i As Integer = 0 To ListLen
                Me.LST_FilesToHandle.SetItemChecked(i, Check)
            Next
        End If

    End Sub

#End Region 'CheckAll, UncheckAll


    Private Sub COMB_ImportSourceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMB_ImportSourceType.SelectedIndexChanged
        ' The entry text is upper-cased before the Like test, so any entry containing "fdo" in any
        ' case selects FDO mode.
        Me.ImportViaFdo = (Me.COMB_ImportSourceType.Text.ToUpper Like "*FDO*")
    End Sub


#End Region 'Buttons

#Region "Textboxes"

    Private Sub TXT_ExportScaleFilter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_ExportScaleFilter.KeyPress

        ' Only digits and backspace get through; every other key is marked handled and dropped.
        ' Text pasted into the box does not pass through this handler, and ExportScaleFilter reads
        ' whatever text is there with Val.
        If InStr("0123456789" & ChrW(Keys.Back), e.KeyChar) > 0 Then
            'Zahlen erlauben, Backspace ebenfalls
        Else
            e.Handled = True
        End If
    End Sub

#End Region 'Textboxes

#End Region 'Coding

End Class
