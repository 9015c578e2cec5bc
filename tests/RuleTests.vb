Imports System.ComponentModel
Imports System.Globalization
Imports Autodesk.AutoCAD.DatabaseServices
Imports TORTERIO.OOC
Imports TORTERIO.OOC.OOCConfig
Imports TORTERIO.TORTERIOAcadConn
Imports TORTERIO.TORTERIOTools
Imports TORTERIO.TORTERIOTools.TORTERIOTypeDescriptor

''' <summary>The rules, branches and error paths that the entry points of the shape exchange rest on.</summary>
Public Class RuleTests
    Inherits ExchangeTest

    <Fact>
    Public Sub FormulaReplaceVariables_WritesNumbersRawAndTextAsEscapedLiterals()
        Dim Tab As New DataTable
        Tab.Columns.Add("AREA", GetType(Double))
        Tab.Columns.Add("LOTS", GetType(Integer))
        Tab.Columns.Add("OWNER", GetType(String))
        Tab.Columns.Add("NOTE", GetType(String))
        ' The row holds a double, an integer, text with an apostrophe, and text with double quotes
        ' and a line feed, one for each escaping rule tested below.
        Dim Row As DataRow = Tab.Rows.Add(3.5, 2, "O'Neil", "say ""hi""" & vbLf & "now")
        Dim Culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Assert.Equal("3.5 > 2", ExChangeMain.FormulaReplaceVariables(Row, "<<AREA>> > <<LOTS>>"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
        ' A placeholder outside quotes gets the whole literal, 'O''Neil'. Inside an existing
        ' literal it gets only the escaped text. In both cases the apostrophe is doubled.
        Assert.Equal("'O''Neil' = 'x O''Neil'", ExChangeMain.FormulaReplaceVariables(Row, "<<OWNER>> = 'x <<owner>>'"))
        ' Each double quote is doubled and the line feed becomes a space. A placeholder with no
        ' matching column stays as it is.
        Assert.Equal("'say """"hi"""" now' & <<MISSING>>", ExChangeMain.FormulaReplaceVariables(Row, "<<NOTE>> & <<MISSING>>"))
        ' A text value placed inside quotes can be used with Like. Mode 1 evaluates the
        ' substituted formula.
        Assert.Equal(True, ExChangeMain.FormulaEval(ExChangeMain.FormulaReplaceVariables(Row, "<<OWNER>> = 'O''Neil' And '<<NOTE>>' Like 'say*'"), 1))
    End Sub

    <Fact>
    Public Sub FormulaEval_ReportsFormulasThatDoNotCompileAndInvalidModes()
        ' Formulas that fail to compile return a message string rather than throwing. Modes 0, 1
        ' and 2 number their message (1), (2) and (3).
        Assert.StartsWith("Error evaluating formula (1) '(1 +)'", CStr(ExChangeMain.FormulaEval("(1 +)", 0)))
        Assert.StartsWith("Error evaluating formula (2)", CStr(ExChangeMain.FormulaEval("(1 +)", 1)))
        Assert.StartsWith("Error evaluating formula (3)", CStr(ExChangeMain.FormulaEval("(1 +)", 2)))
        ' Mode 3 returns this exact message instead of evaluating.
        Assert.Equal("Error evaluating formula, invalid Mode (has to be 1 or 2)", ExChangeMain.FormulaEval("(True)", 3))
    End Sub

    <Fact>
    Public Sub VBXEvaluate_EvaluatesVisualBasicBeforeAndAfterMyFinalize()
        Assert.Equal(True, ISHVBXEvaluator.VBXEvaluate("(""ROAD"" = ""ROAD"") And 3.5 > 2"))
        ' The input is Visual Basic source, so doubled quotes inside a literal give single ones in
        ' the result.
        Assert.Equal("O""Neil 7", ISHVBXEvaluator.VBXEvaluate("""O""""Neil "" & 7"))
        ' Evaluation keeps working after myFinalize, as the next lines show.
        ISHVBXEvaluator.myFinalize()
        Assert.Equal(False, ISHVBXEvaluator.VBXEvaluate("""PATH"" Like ""RO*"""))
        Assert.ThrowsAny(Of Exception)(Function() ISHVBXEvaluator.VBXEvaluate("UnknownName + 1"))
        ' Unlike FormulaEval, VBXEvaluate lets the evaluation's exception through to the caller.
        Assert.Throws(Of InvalidCastException)(Function() ISHVBXEvaluator.VBXEvaluate("CInt(""x"")"))
    End Sub

    <Theory>
    <InlineData("PARCELS", True)>
    <InlineData("parcels.shp", True)>
    <InlineData("PARC*", True)>
    <InlineData("PARCEL?", True)>
    <InlineData("PARCEL", False)>
    <InlineData("ROAD*", False)>
    <InlineData("", True)>
    Public Sub evalGeomToOOCObject_MatchesTheConfiguredShapeName(ByVal ShapeFileName As String, ByVal Matches As Boolean)
        WriteShape("parcels")
        Dim DS As New DataSet
        DS.Tables.Add(ReadShape("parcels"))
        Dim Config As New OOCConfigData
        AddObject(Config, 20, DispRep("Bestand"), ShapeFileName, "ALL")

        ' No application object is passed, the suffix is empty, and mode 0 is used.
        Assert.True(ExChangeMain.evalGeomToOOCObject(Nothing, AcadDoc, DS, Config, "Bestand", "", 0))
        Assert.Equal(If(Matches, 20, -1), DS.Tables(0).Rows(0)("OOCObjectID"))
    End Sub

    <Fact>
    Public Sub evalGeomToOOCObject_MovesUnmatchedRowsToErrWithoutSuffixAndNeedsTables()
        WriteShape("parcels")
        Dim DS As New DataSet
        DS.Tables.Add(ReadShape("parcels"))
        Dim Config As New OOCConfigData
        ' Object 20 belongs to Planung, so it is never tried against Bestand.
        AddObject(Config, 20, DispRep("Planung"), "", "ALL")
        ' Only the parking row passes object 30. The garden rows go on to object 40.
        AddObject(Config, 30, DispRep("Bestand"), "", "<<USE>> = 'PARKING'")
        ' This formula does not compile. The substituted text is reported, evaluation goes on, and
        ' the call still returns True.
        AddObject(Config, 40, DispRep("Bestand"), "", "<<USE>> +")

        Assert.True(ExChangeMain.evalGeomToOOCObject(Nothing, AcadDoc, DS, Config, "Bestand", Nothing, 2))
        Assert.Equal({-1, -1, 30}, DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("OOCObjectID"))))
        Assert.Equal({"OOCImport_parcels_Err", "OOCImport_parcels_Err", "OOCImport_parcels"}, DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) EntityOf(r).Layer))
        Assert.Contains("Fehler in Formelauswertung: ''GARDEN' +'", CommandLine.ToString)
        ' A DataSet without tables returns False and writes a message.
        Assert.False(ExChangeMain.evalGeomToOOCObject(Nothing, AcadDoc, New DataSet, Config, "Bestand", "", 0))
        Assert.Contains("Keine Elemente für Auswertung übergeben", CommandLine.ToString)
    End Sub

    <Fact>
    Public Sub FieldDef_createRef_ParsesEntriesAndRejectsInvalidOnes()
        Dim Parsed = Function(s As String)
                         Dim f As ExChangeMain.FieldDef = ExChangeMain.FieldDef.createRef(s)
                         Return If(f Is Nothing, "-", f.FieldName & "|" & f.FieldType & "|" & f.FieldLen & "|" & f.FieldOrder)
                     End Function
        Assert.Equal("STREET|System.String|40|2", Parsed("STREET,String,40,2"))
        ' Surrounding blanks are trimmed, and a missing type, length and order default to String,
        ' 255 and -1.
        Assert.Equal("STREET|System.String|255|-1", Parsed(" STREET "))
        Assert.Equal("LANES|System.Int32|255|-1", Parsed("LANES,integer"))
        ' The manual-input tail is cut off before parsing, so it does not count as an order.
        Assert.Equal("REMARK|System.String|80|-1", Parsed("REMARK,String,80:<<OOCManualInput>>"))
        ' An unknown type, length 0, an empty name or an empty entry all make createRef return
        ' Nothing.
        Assert.Equal({"-", "-", "-", "-"}, {Parsed("X,NoSuchType"), Parsed("X,String,0"), Parsed(",String"), Parsed("")})
    End Sub

    <Fact>
    Public Sub TORTERIOString_PicksThePartAndRemovesTheGivenText()
        ' Negative indexes count from the end, so -1 is the last part. Non-negative indexes count
        ' from 0, so 1 is "D". An index past the end gives "".
        Assert.Equal({"C:", "D", "ROADS.SHP", "D", ""}, {-3, -2, -1, 1, 3}.Select(Function(i) TORTERIOString.TORTERIO_StringPart("C:\D\ROADS.SHP", i, "\")))
        Assert.Equal("ROADS", TORTERIOString.TORTERIO_StringPart2("C:\D\ROADS.SHP", -1, "\", ".SHP", False))
        ' With False the removal is case-sensitive, so ".SHP" is not removed from "roads.shp".
        ' Index 0 of a string without a separator is the whole string.
        Assert.Equal("roads.shp", TORTERIOString.TORTERIO_StringPart2("roads.shp", 0, "\", ".SHP", False))
        Assert.Equal("roads", TORTERIOString.TORTERIO_StringPart2("roads.shp", 0, "\", ".SHP", True))
    End Sub

    <Fact>
    Public Sub prepareOutputDataTables_KeepsTheFirstDefinitionAndStopsOnErrorsWhenAsked()
        Dim Bestand As OOCConfigData.OOCDispRep = DispRep("Bestand")
        Dim Config As New OOCConfigData
        AddObject(Config, 10, Bestand, "ROADS", "ALL", "NAME,String,40")
        ' "roads" is the same shape as ROADS, regardless of case. Its NAME repeats an existing
        ' field and WIDTH has an unknown type.
        AddObject(Config, 20, Bestand, "roads", "ALL", "NAME,String,20|||WIDTH,NoSuchType|||LANES,Integer")
        AddObject(Config, 30, Bestand, "PARCELS", "ALL", "OWNER")
        Dim Names = {"N", "T", "L", "O"}
        Dim DS As New DataSet, ManualInput As TORTERIOTypeDesc = Nothing

        ' With False the method skips the bad WIDTH, goes on, and only reports failure in its
        ' result. The first NAME, with length 40, is kept.
        Assert.False(ExChangeMain.prepareOutputDataTables(DS, Config.OOCObjectColl, Bestand, "", Names, False, ManualInput))
        Assert.Equal({"ROADS", "PARCELS"}, DS.Tables.Cast(Of DataTable).Select(Function(t) t.TableName))
        Assert.Equal({"NAME", "LANES"}, DS.Tables("ROADS").Rows.Cast(Of DataRow).Select(Function(r) r("N")))
        Assert.Equal(40, DS.Tables("ROADS").Rows.Find("NAME")("L"))

        DS = New DataSet
        ' With True it stops at WIDTH. LANES and the PARCELS table are never built.
        Assert.False(ExChangeMain.prepareOutputDataTables(DS, Config.OOCObjectColl, Bestand, "", Names, True, ManualInput))
        Assert.Equal({"ROADS"}, DS.Tables.Cast(Of DataTable).Select(Function(t) t.TableName))
        Assert.Equal({"NAME"}, DS.Tables("ROADS").Rows.Cast(Of DataRow).Select(Function(r) r("N")))

        Assert.False(ExChangeMain.prepareOutputDataTables(New DataSet, Config.OOCObjectColl, DispRep("Planung"), "", Names, True, ManualInput))
        Assert.Contains("keine Definitionen für Export in Konfig", CommandLine.ToString)
        ' Having no definitions leaves ManualInput as Nothing.
        Assert.Null(ManualInput)
    End Sub

    <Fact>
    Public Sub getManualInputAttributDefinitions_ReportsFieldsThatDoNotParse()
        Dim Bestand As OOCConfigData.OOCDispRep = DispRep("Bestand")
        Dim Config As New OOCConfigData
        AddObject(Config, 10, Bestand, "ROADS", "ALL", "X,NoSuchType|||SURFACE,String,20:<<OOCManualInput>>")
        Dim ManualInput As TORTERIOTypeDesc = Nothing

        ' The bad entry makes the call return False, but the valid SURFACE field is still defined.
        ' The message names the object through its Name, "Object" & ID.
        Assert.False(ExChangeMain.getManualInputAttributDefinitions(Config.OOCObjectColl, Bestand, ManualInput))
        Assert.Equal("SURFACE", TypeDescriptor.GetProperties(ManualInput)(0).Name)
        Assert.Contains("Definitionsfehler(2) für ShapeExport bei: 'Object10'", CommandLine.ToString)
    End Sub

    <Fact>
    Public Sub setOOCConfig_FailsWithoutAnExchangeConfiguration()
        Dim Reps As New Collection From {DispRep("Planung", False)}
        Dim DS As DataSet = Nothing

        ' Without an exchange representation, ShpImport returns an empty collection.
        Assert.Empty(ExChangeMain.ShpImport(AcadDoc, Reps, DS))
        Assert.Contains("Keine Konfiguration für Import definiert", CommandLine.ToString)
        Assert.False(New F_Exchange_ShapeTORTERIO().setOOCConfig(Reps))
    End Sub

    <Fact>
    Public Sub F_Exchange_Shape_ListsTheImportDirectoryWithoutAnFdoConnection()
        WriteShape("parcels")
        ' With no connected shapes, the dialog falls back to listing the ImportDir folder and lets
        ' the user edit it.
        Autodesk.Gis.Map.HostMapApplication.FdoShapeConnections.Clear()
        TORTERIO.OOC.My.MySettings.Default.ImportDir = Dir
        Dim Dialog As New F_Exchange_Shape
        Dialog.Show()

        Assert.False(Dialog.ImportViaFdo)
        Assert.EndsWith("PARCELS", CStr(Assert.Single(Dialog.LST_FilesToHandle.CheckedItems)))
        Assert.True(Dialog.TXT_DirName.Enabled)
        Dialog.Close()
    End Sub

    <Fact>
    Public Sub checkSettings_NeedsAnExistingFolderACheckedShapeAndAConfiguration()
        WriteShape("parcels")
        Dim Dialog As New F_Exchange_ShapeTORTERIO
        Dialog.TXT_ImportSourceFolder.Text = IO.Path.Combine(Dir, "missing")
        Dialog.setOOCConfig(New Collection From {DispRep("Bestand")})
        ' The folder does not exist, so the settings fail whatever the argument.
        Assert.False(Dialog.checkSettings(False))
        Assert.Contains("Keine Quellverzeichnis für SHP-Vorlagen angegeben", CommandLine.ToString)

        Dialog.TXT_ImportSourceFolder.Text = Dir
        Dialog.LST_FilesToHandle.SetItemChecked(0, False)
        ' The argument decides whether an empty selection fails: True rejects it and False accepts
        ' it.
        Assert.False(Dialog.checkSettings(True))
        Assert.True(Dialog.checkSettings(False))
        Assert.Contains("Keine Dateien/SHP's markiert", CommandLine.ToString)

        Dialog = New F_Exchange_ShapeTORTERIO
        Dialog.TXT_ImportSourceFolder.Text = Dir
        ' A dialog that never got setOOCConfig fails for lack of a configuration.
        Assert.False(Dialog.checkSettings(True))
        Assert.Contains("Keine OoC Config gewählt", CommandLine.ToString)
    End Sub

    <Fact>
    Public Sub getShapeGeoms_ReturnsTheAttributesAndOneRowPerRingWithIslands()
        WriteShape("parcels")
        ' The name is matched regardless of case, and the table takes the name as asked.
        Dim Tab As DataTable = ReadShape("PARCELS")

        Assert.Equal("PARCELS", Tab.TableName)
        Assert.Equal({"USE", "AREA", "OWNER", "LOTS", "ShapeName", "EntHandle", "EntIsIsland", "OOCObjectID", "OOCDrawFuncID"},
                     Tab.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal({GetType(String), GetType(Double), GetType(String), GetType(Integer)}, Tab.Columns.Cast(Of DataColumn).Take(4).Select(Function(c) c.DataType))
        ' The garden gives a shell row and an island row. The parking square gives one more shell
        ' row.
        Assert.Equal({False, True, False}, Tab.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("EntIsIsland"))))
        Assert.Equal({"GARDEN", "GARDEN", "PARKING"}, Tab.Rows.Cast(Of DataRow).Select(Function(r) r("USE")))
        Assert.Equal(3, Tab.Rows.Cast(Of DataRow).Select(Function(r) r("EntHandle")).Distinct.Count)
        Assert.Equal({"OOCImport_PARCELS"}, Tab.Rows.Cast(Of DataRow).Select(Function(r) EntityOf(r).Layer).Distinct)
        Dim Shell As Polyline2d = CType(EntityOf(Tab.Rows(0)), Polyline2d)
        ' The ring's five coordinates give four vertices, because the repeated closing point
        ' becomes the Closed flag. The order (0,0), (0,100) follows the ring as written.
        Assert.Equal({4.0, 0, 0, 0, 100}, {Shell.Vertices.Count, Shell.Vertices(0).X, Shell.Vertices(0).Y, Shell.Vertices(1).X, Shell.Vertices(1).Y})
        Assert.True(Shell.Closed)

        ' With the third argument False, only the bookkeeping columns remain. The filter drops the
        ' island, and the extents leave out the square at 500, so one row remains.
        Dim Filtered As DataTable = TORTERIOMapConn.TORTERIOFdoConn.getShapeGeoms("parcels", "F_", False, True, "EntIsIsland = False", True,
                                                                                 GetType(Polyline2d), New Extents3d(New Autodesk.AutoCAD.Geometry.Point3d(-1, -1, 0), New Autodesk.AutoCAD.Geometry.Point3d(200, 200, 0)))
        Assert.Equal({"ShapeName", "EntHandle", "EntIsIsland", "OOCObjectID", "OOCDrawFuncID"}, Filtered.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal(1, Filtered.Rows.Count)
        ' roads was never written or connected, so the result is Nothing.
        Assert.Null(TORTERIOMapConn.TORTERIOFdoConn.getShapeGeoms("roads", "", True, True, "", True, GetType(Polyline2d), New Extents3d))
    End Sub

    <Fact>
    Public Sub createLayer_AddsANewLayerAndReturnsAnExistingOne()
        WriteShape("parcels")
        Dim Row As DataRow = ReadShape("parcels").Rows(0)
        Using TrAct As Transaction = AcadDoc.TransactionManager.StartTransaction
            Dim Ent As Entity = CType(TrAct.GetObject(TORTERIOAcTools.getObjectIDByHandle(AcadDoc.Database, CStr(Row("EntHandle"))), OpenMode.ForWrite), Entity)
            Ent.LayerId = TORTERIOAcTools.createLayer(TrAct, AcadDoc.Database, "NEU")
            Assert.Equal("NEU", Ent.Layer)
            ' Layer names in the selection are matched regardless of case, so "neu" finds NEU.
            Assert.Single(TORTERIOAcTools.getSelectionSet_ByObjectType(AcadDoc.Editor, "*", "OTHER,neu", True).GetObjectIds)
            Ent.LayerId = TORTERIOAcTools.createLayer(TrAct, AcadDoc.Database, "oocimport_PARCELS")
            ' An existing layer is found regardless of case and keeps its stored spelling.
            Assert.Equal("OOCImport_parcels", Ent.Layer)
        End Using
        Assert.Null(TORTERIOAcTools.getSelectionSet_ByObjectType(AcadDoc.Editor, "Polyline2d", "NEU", False))
    End Sub

End Class
