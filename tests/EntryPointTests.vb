Imports System.ComponentModel
Imports Autodesk.AutoCAD.DatabaseServices
Imports TORTERIO.OOC
Imports TORTERIO.OOC.OOCConfig
Imports TORTERIO.TORTERIOTools.TORTERIOTypeDescriptor

''' <summary>One test for each entry point of the shape exchange, called as the OOC application calls it.</summary>
Public Class EntryPointTests
    Inherits ExchangeTest

    <Fact>
    Public Sub ShpImport_DrawsTheCheckedShapesAndKeepsTheChosenConfiguration()
        WriteShape("parcels")
        ' The timer is started before the call because ShpImport shows F_Exchange_Shape modally
        ' and would block here. The timer then ticks while that dialog runs its message loop.
        ClickOkWhenShown(Of F_Exchange_Shape)()
        Dim DS As DataSet = Nothing
        ExChangeMain.ShpImport(AcadDoc, New Collection From {DispRep("Planung", False), DispRep("Bestand")}, DS)

        ' There are three rows for two polygons: the hole of the garden square becomes an island
        ' row of its own next to its shell, and the parking square adds the third.
        Assert.Equal(3, DS.Tables("parcels").Rows.Count)
        ' Row 2 is the parking square. Its layer is the prefix "OOCImport_" followed by the table
        ' name as it was read, "parcels".
        Assert.Equal("OOCImport_parcels", EntityOf(DS.Tables("parcels").Rows(2)).Layer)
        ' The count of 3 counts rows, so the island is included. The shape name appears in upper
        ' case.
        Assert.Contains("Import PARCELS (3 Elemente)", CommandLine.ToString)
        Assert.Equal("Bestand", ExChangeMain.ImportConfigName)
        ' These are the values the import leaves in place when the settings are as they are after
        ' the Reload in the base constructor.
        Assert.Equal("_Err", ExChangeMain.LayerNameSuffix_Err)
        Assert.Equal({"OOCImport_", "OOCImport_"}, {ExChangeMain.LayerNamePrefix, ExChangeMain.ODTableNamePrefix})
    End Sub

    <Fact>
    Public Sub ShpExportgetOptions_ReturnsWhatTheDialogHolds()
        WriteShape("parcels")
        WriteShape("roads")
        TORTERIO.OOC.My.MySettings.Default.ImportDir = Dir
        Dim Bestand As OOCConfigData.OOCDispRep = DispRep("Bestand")
        ClickOkWhenShown(Of F_Exchange_Shape)(Sub(f)
                                                  f.LST_FilesToHandle.SetItemChecked(0, False)
                                                  f.CHK_OverWriteExistingFiles.Checked = True
                                                  f.TXT_ExportScaleFilter.Text = "250"
                                              End Sub)
        ' All of these are ByRef outputs of ShpExportgetOptions and are only meaningful when it
        ' returns True, that is when OK was clicked.
        Dim Rep As OOCConfigData.OOCDispRep = Nothing, DestDir As String = "", OverWrite, Dissolve, DissolveIslands As Boolean
        Dim ScaleFilter As Integer, Selected As Collection = Nothing

        Assert.True(ExChangeMain.ShpExportgetOptions(AcadDoc, New Collection From {Bestand}, True, Rep, DestDir, OverWrite, Dissolve, DissolveIslands, ScaleFilter, Selected))
        Assert.Same(Bestand, Rep)
        Assert.Equal(Dir, DestDir)
        ' Dissolve comes back True although Prepare never touches it, so that is the dialog's
        ' default. DissolveIslands stays False.
        Assert.Equal({True, True, False}, {OverWrite, Dissolve, DissolveIslands})
        Assert.Equal(250, ScaleFilter)
        ' Selected holds the file stems of the checked items only, in lower case as written.
        Assert.Equal({"roads"}, Selected.Cast(Of String))
    End Sub

    <Fact>
    Public Sub evalGeomToOOCObject_MarksMatchesAndMovesTheRestToTheErrorLayer()
        WriteShape("parcels")
        Dim DS As New DataSet
        DS.Tables.Add(ReadShape("parcels"))
        Dim Config As New OOCConfigData
        ' The formula refers to the shape's columns through placeholders. The garden has USE
        ' GARDEN and AREA 8400.5 > 8000, so it passes. The parking square has USE PARKING, so it
        ' fails.
        AddObject(Config, 20, DispRep("Bestand"), "PARCELS", "<<USE>> = 'GARDEN' And <<AREA>> > 8000")

        ' The arguments "_X" and 1 are the error layer suffix and the formula evaluation mode.
        Assert.True(ExChangeMain.evalGeomToOOCObject(New OOCKernel.Application, AcadDoc, DS, Config, "Bestand", "_X", 1))
        Dim Rows As DataRowCollection = DS.Tables("parcels").Rows
        ' Both garden rows match object 20 with draw function 200 (ID * 10). The shell gets the
        ' object's ID 20, while the island row gets 21, the theme's DefaultObjectVID that
        ' AddObject sets to ID + 1. The unmatched parking row keeps -1 in both columns.
        Assert.Equal({20, 200, 21, 200, -1, -1}, {Rows(0)("OOCObjectID"), Rows(0)("OOCDrawFuncID"), Rows(1)("OOCObjectID"),
                                                   Rows(1)("OOCDrawFuncID"), Rows(2)("OOCObjectID"), Rows(2)("OOCDrawFuncID")}.Cast(Of Integer))
        ' Only the unmatched row moves, and its layer is the import layer with the suffix "_X"
        ' appended.
        Assert.Equal({"OOCImport_parcels", "OOCImport_parcels", "OOCImport_parcels_X"}, Rows.Cast(Of DataRow).Select(Function(r) EntityOf(r).Layer))
    End Sub

    <Fact>
    Public Sub setEntToErrLayerAndShpImportLayer_MoveTheEntity()
        WriteShape("parcels")
        Dim Row As DataRow = ReadShape("parcels").Rows(0)
        Dim Ent As Entity = Nothing
        Using TrAct As Transaction = AcadDoc.TransactionManager.StartTransaction
            ' The entity is opened inside a transaction that ends at once. The two calls below get
            ' it as an already opened object.
            Ent = CType(TrAct.GetObject(TORTERIO.TORTERIOAcadConn.TORTERIOAcTools.getObjectIDByHandle(AcadDoc.Database, CStr(Row("EntHandle"))), OpenMode.ForRead), Entity)
        End Using

        ' No transaction is passed here, so setEntToErrLayer has to work with Nothing. It appends
        ' the suffix to the entity's import layer name.
        Assert.True(ExChangeMain.setEntToErrLayer(Nothing, AcadDoc, Ent, "_Fehler"))
        Assert.Equal("OOCImport_parcels_Fehler", EntityOf(Row).Layer)
        Using TrAct As Transaction = AcadDoc.TransactionManager.StartTransaction
            Assert.True(ExChangeMain.setEntToShpImportLayer(TrAct, AcadDoc, Ent, "GARTEN"))
        End Using
        Assert.Equal("OOCImport_GARTEN", EntityOf(Row).Layer)
    End Sub

    <Fact>
    Public Sub Formulas_SubstituteTheRowAndEvaluateInEachMode()
        WriteShape("parcels")
        ' The lower-case <<use>> still matches the USE column. Text becomes a quoted literal and
        ' numbers stay bare. SCALE has no brackets, so it is left for the next step.
        Dim Formula As String = ExChangeMain.FormulaReplaceVariables(ReadShape("parcels").Rows(0), "<<use>> = 'GARDEN' And <<AREA>> * SCALE > <<LOTS>>")
        ' The bare token "scale" is matched regardless of case and replaced by 0.5.
        Formula = ExChangeMain.FormulaReplace_Double(Formula, "scale", 0.5)

        Assert.Equal("'GARDEN' = 'GARDEN' And 8400.5 * 0.5 > 2", Formula)
        For Mode As Integer = 0 To 2
            ' Every mode from 0 to 2 has to give True for 'GARDEN' = 'GARDEN' And 4200.25 > 2,
            ' where 8400.5 * 0.5 = 4200.25.
            Assert.Equal(True, ExChangeMain.FormulaEval("(" & Formula & ")", Mode))
        Next
        ExChangeMain.FormulaEvalFinalize()
    End Sub

    <Fact>
    Public Sub prepareOutputDataTables_BuildsOneDefinitionTablePerShapefile()
        Dim Bestand As OOCConfigData.OOCDispRep = DispRep("Bestand")
        Dim Config As New OOCConfigData
        ' Field entries are separated by "|||", and each entry reads name, type, length, order.
        AddObject(Config, 10, Bestand, "ROADS", "ALL", "NAME,String,40,1|||WIDTH,Double")
        ' OWNER gives only a name. The ":<<OOCManualInput>>" tail marks REMARK as a value the user
        ' enters.
        AddObject(Config, 20, Bestand, "PARCELS", "ALL", "OWNER|||REMARK,String,80:<<OOCManualInput>>")
        Dim StructureDS As New DataSet, ManualInput As TORTERIOTypeDesc = Nothing

        ' The table prefix is "SHP_". The four strings name the columns of each definition table
        ' (name, type, length, order). True makes the method stop on the first bad entry.
        Assert.True(ExChangeMain.prepareOutputDataTables(StructureDS, Config.OOCObjectColl, Bestand, "SHP_", {"N", "T", "L", "O"}, True, ManualInput))
        Assert.Equal({"SHP_ROADS", "SHP_PARCELS"}, StructureDS.Tables.Cast(Of DataTable).Select(Function(t) t.TableName))
        ' The type is stored as its upper-cased full .NET name. Find by name only works because
        ' the N column is the table's primary key.
        Assert.Equal({"NAME", "SYSTEM.STRING", 40, 1}, StructureDS.Tables("SHP_ROADS").Rows.Find("NAME").ItemArray)
        ' A bare type gets the defaults: length 255 and order -1.
        Assert.Equal({"WIDTH", "SYSTEM.DOUBLE", 255, -1}, StructureDS.Tables("SHP_ROADS").Rows.Find("WIDTH").ItemArray)
        ' REMARK stays part of the file structure even though it is a manual field.
        Assert.Equal({"OWNER", "REMARK"}, StructureDS.Tables("SHP_PARCELS").Rows.Cast(Of DataRow).Select(Function(r) r("N")))
        ' Only the manually entered field ends up in the ManualInput descriptor.
        Assert.Equal("REMARK", TypeDescriptor.GetProperties(ManualInput).Cast(Of PropertyDescriptor).Single.Name)
    End Sub

    <Fact>
    Public Sub getManualInputAttributDefinitions_ListsTheManualFieldsOfTheDispRep()
        Dim Bestand As OOCConfigData.OOCDispRep = DispRep("Bestand")
        Dim Config As New OOCConfigData
        ' The manual-input marker is matched regardless of case, so LANES counts too. NAME has no
        ' marker and is left out.
        AddObject(Config, 10, Bestand, "ROADS", "ALL", "NAME|||SURFACE,String,20:<<OOCManualInput>>|||LANES,Integer:<<oocmanualinput>>")
        ' This field belongs to another display representation, so it is ignored.
        AddObject(Config, 20, DispRep("Planung"), "ROADS", "ALL", "PLAN,String,20:<<OOCManualInput>>")
        ' The object has no shape file name, so its manual field is skipped.
        AddObject(Config, 30, Bestand, "", "ALL", "NOSHAPE,String,20:<<OOCManualInput>>")
        AddObject(Config, 40, Bestand, "PARCELS", "ALL", "SURFACE,String,30:<<OOCManualInput>>")
        Dim ManualInput As TORTERIOTypeDesc = Nothing

        Assert.True(ExChangeMain.getManualInputAttributDefinitions(Config.OOCObjectColl, Bestand, ManualInput))
        Dim Props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(ManualInput)
        Assert.Equal({"SURFACE", "LANES"}, Props.Cast(Of PropertyDescriptor).Select(Function(p) p.Name))
        Assert.Equal({GetType(String), GetType(Integer)}, Props.Cast(Of PropertyDescriptor).Select(Function(p) p.PropertyType))
        Assert.Equal("Globale Werte", Props("LANES").Category)
        ' The descriptor's properties hold values, so the user's input can be stored and read
        ' back.
        Props("LANES").SetValue(ManualInput, 3)
        Assert.Equal(3, Props("LANES").GetValue(ManualInput))
    End Sub

    <Fact>
    Public Sub F_Exchange_ShapeTORTERIO_KeepsTheFoldersOfEachModeOnOk()
        WriteShape("parcels")
        Dim DestDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "out")).FullName
        Dim TemplateDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(Dir, "templates")).FullName
        Dim Reps As New Collection From {DispRep("Planung", False), DispRep("Bestand"), DispRep("Entwurf")}
        Dim Dialog As New F_Exchange_ShapeTORTERIO
        Dialog.setToOpenDialog()
        Dialog.setOOCConfig(Reps)
        ClickOkWhenShown(Of F_Exchange_ShapeTORTERIO)(Sub(f) f.TXT_ImportSourceFolder.Text = Dir)
        Dialog.ShowDialog()

        Assert.True(Dialog.checkSettings(True))
        ' OK stores the source folder in the settings. The chosen representation is Bestand
        ' because Planung is not for exchange.
        Assert.Equal({Dir, "Bestand"}, {TORTERIO.OOC.My.MySettings.Default.ImportSHPISH_SourceFolder, Dialog.DispRepName})
        ' Dir contains one shape file, parcels.
        Assert.Single(Dialog.ShpNames)

        Dialog = New F_Exchange_ShapeTORTERIO
        Dialog.setOOCConfig(Reps)
        ClickOkWhenShown(Of F_Exchange_ShapeTORTERIO)(Sub(f)
                                                          f.TXT_ImportSourceFolder.Text = TemplateDir
                                                          f.TXT_ExportDestFolder.Text = DestDir
                                                          ' Index 1 selects Entwurf, so the combo box lists
                                                          ' only the exchange representations, Bestand and
                                                          ' Entwurf.
                                                          f.COMB_ImportConfig.SelectedIndex = 1
                                                          f.TXT_ExportScaleFilter.Text = "500m"
                                                      End Sub)
        Dialog.ShowDialog()

        Assert.Equal({"Entwurf", DestDir}, {Dialog.DispRepName, Dialog.DestDir})
        Dialog = New F_Exchange_ShapeTORTERIO
        Dialog.setOOCConfig(Reps)
        ' The third dialog is shown non-modally and reads back what the second one kept on OK.
        Dialog.Show()
        Assert.Equal({TemplateDir, DestDir, "Entwurf", "500"}, {Dialog.SourceDir, Dialog.DestDir, Dialog.DispRepName, CStr(Dialog.ExportScaleFilter)})
        Dialog.Close()
    End Sub

End Class
