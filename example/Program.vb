Imports System.ComponentModel
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.Gis.Map
Imports TORTERIO.OOC
Imports TORTERIO.OOC.OOCConfig
Imports TORTERIO.TORTERIOAcadConn
Imports TORTERIO.TORTERIOTools.TORTERIOTypeDescriptor

''' <summary>
''' Does the host's and the caller's part for the shape exchange: connects the shapefiles given on
''' the command line (or the sample in data/) in the AutoCAD Map stand-in, opens a drawing, builds
''' an OOC configuration and runs the import, the export options and both dialogs on them.
''' </summary>
Module Program

    <STAThread>
    Sub Main(ByVal args As String())
        Dim ShpFiles As String() = args
        ' With no arguments, every .shp file in the data folder beside the executable is taken;
        ' Directory.GetFiles throws when that folder does not exist, and an empty folder leaves no
        ' connections at all.
        If ShpFiles.Length = 0 Then ShpFiles = IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), "*.shp")
        ' Full paths keep the connections openable whatever the working directory is later; a
        ' shape is looked up by its file name without extension, so the folder part does not
        ' matter for matching.
        HostMapApplication.FdoShapeConnections.AddRange(ShpFiles.Select(Function(f) IO.Path.GetFullPath(f)))
        Dim AcadDoc As New Document
        ' Must come before any import or message: the shape reader and the command-line messages
        ' take the drawing from MdiActiveDocument, not from AcadDoc.
        Application.DocumentManager.MdiActiveDocument = AcadDoc
        Dim Config As OOCConfigData = Nothing
        ' buildConfig sets Config through its ByRef parameter and returns the display
        ' representations, Bestand then Planung; both are used by the calls below.
        Dim DispReps As Collection = buildConfig(Config)

        Console.WriteLine("== ShpImport")
        Dim RetDS As DataSet = Nothing
        ' RetDS goes in as Nothing; the loop below reads RetDS.Tables, so it relies on ShpImport
        ' handing a DataSet back through it.
        Console.WriteLine(vbLf & "imported entities returned: " & ExChangeMain.ShpImport(AcadDoc, DispReps, RetDS).Length)
        Console.WriteLine("== evalGeomToOOCObject with '" & ExChangeMain.ImportConfigName & "', error suffix '" & ExChangeMain.LayerNameSuffix_Err & "'")
        Console.WriteLine(vbLf & "result: " & ExChangeMain.evalGeomToOOCObject(New OOCKernel.Application, AcadDoc, RetDS, Config, _
                                                                                 ExChangeMain.ImportConfigName, ExChangeMain.LayerNameSuffix_Err, 1))
        ' The transaction only reads entities; it is disposed without Commit, which closes what it
        ' opened.
        Using TrAct As Transaction = AcadDoc.TransactionManager.StartTransaction
            For Each Tab As DataTable In RetDS.Tables
                Console.WriteLine("table " & Tab.TableName & ": " & Tab.Rows.Count & " rows")
                For Each Row As DataRow In Tab.Rows
                    ' EntHandle holds the handle as hex, so "1F" is parsed back to handle 31 and
                    ' looked up in the drawing.
                    Dim Ent As Entity = CType(TrAct.GetObject(TORTERIOAcTools.getObjectIDByHandle(AcadDoc.Database, CStr(Row("EntHandle"))), OpenMode.ForRead), Entity)
                    ' Prints every column of the row, then the layer the entity was drawn on.
                    Console.WriteLine("  " & String.Join(", ", Tab.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName & "=" & Row(c).ToString)) & ", layer=" & Ent.Layer)
                Next
            Next
        End Using

        Console.WriteLine("== ShpExportgetOptions")
        Dim DispRep As OOCConfigData.OOCDispRep = Nothing
        ' Starting at empty, False and 0 gives each output a defined value to print even if
        ' ShpExportgetOptions leaves it unset.
        Dim DestDir As String = "", OverWrite, Dissolve, DissolveIslands As Boolean, ScaleFilter As Integer, Selected As Collection = Nothing
        Dim res As Boolean = ExChangeMain.ShpExportgetOptions(AcadDoc, DispReps, True, DispRep, DestDir, OverWrite, Dissolve, DissolveIslands, ScaleFilter, Selected)
        Console.WriteLine("result: " & res & ", disp rep: " & If(DispRep Is Nothing, "-", DispRep.Name) & ", directory: " & DestDir & ", overwrite: " & OverWrite & _
                          ", dissolve: " & Dissolve & ", dissolve islands: " & DissolveIslands & ", scale filter: " & ScaleFilter & _
                          ", shapes: " & If(Selected Is Nothing, "-", String.Join(", ", Selected.Cast(Of String))))
        ' The structure and manual-input steps need the DispRep chosen above, so they run only
        ' when the options were accepted.
        If res Then
            Dim StructureDS As New DataSet, ManualInput As TORTERIOTypeDesc = Nothing
            Console.WriteLine(vbLf & "prepareOutputDataTables: " & ExChangeMain.prepareOutputDataTables(StructureDS, Config.OOCObjectColl, DispRep, "SHP_", _
                              {"FIELDNAME", "FIELDTYPE", "FIELDLEN", "FIELDORDER"}, False, ManualInput))
            For Each Tab As DataTable In StructureDS.Tables
                Console.WriteLine("table " & Tab.TableName)
                For Each Row As DataRow In Tab.Rows
                    Console.WriteLine("  " & String.Join(", ", Row.ItemArray))
                Next
            Next
            ' Cleared so the lines below show only what getManualInputAttributDefinitions gives,
            ' not a value left by prepareOutputDataTables, which takes the same variable.
            ManualInput = Nothing
            Console.WriteLine("getManualInputAttributDefinitions: " & ExChangeMain.getManualInputAttributDefinitions(Config.OOCObjectColl, DispRep, ManualInput))
            If Not ManualInput Is Nothing Then
                ' TORTERIOTypeDesc is a custom type descriptor, so this lists the properties added
                ' with AddProperty, each with the category it was given.
                For Each Prop As PropertyDescriptor In TypeDescriptor.GetProperties(ManualInput)
                    Console.WriteLine("  " & Prop.Name & " As " & Prop.PropertyType.Name & " (" & Prop.Category & ")")
                Next
            End If
        End If

        ' Shows the dialog twice, first set up for import and then left as it is for export; each
        ' pass uses a new form.
        For Each ForImport As Boolean In {True, False}
            Console.WriteLine("== F_Exchange_ShapeTORTERIO, " & If(ForImport, "import", "export"))
            Dim Dia As New F_Exchange_ShapeTORTERIO
            If ForImport Then Dia.setToOpenDialog()
            Console.WriteLine("setOOCConfig: " & Dia.setOOCConfig(DispReps))
            Console.WriteLine("dialog: " & Dia.ShowDialog().ToString)
            ' checkSettings runs after the dialog has closed and is printed together with the
            ' values the dialog kept.
            Console.WriteLine(vbLf & "checkSettings(True): " & Dia.checkSettings(True) & ", source: " & Dia.SourceDir & ", destination: " & Dia.DestDir & _
                              ", overwrite: " & Dia.OverwriteExistingFiles & ", dissolve: " & Dia.DissolveBeforeExport & _
                              ", dissolve islands: " & Dia.DissolveIslandsBeforeExport & ", disp rep: " & Dia.DispRepName & _
                              ", scale filter: " & Dia.ExportScaleFilter & ", shapes: " & If(Dia.ShpNames Is Nothing, "-", String.Join(", ", Dia.ShpNames)))
        Next
        ExChangeMain.FormulaEvalFinalize()
    End Sub

    ''' <summary>
    ''' The caller's configuration: "Bestand" for exchange, "Planung" not; roads, paths and parcels.
    ''' </summary>
    Private Function buildConfig(ByRef Config As OOCConfigData) As Collection
        ' Only Bestand is marked for exchange; Planung keeps IsForExchange False.
        Dim Bestand As New OOCConfigData.OOCDispRep With {.Name = "Bestand", .IsForExchange = True}
        Dim Planung As New OOCConfigData.OOCDispRep With {.Name = "Planung"}
        Config = New OOCConfigData
        ' The fields follow "Name[,Type[,Length[,Order]]]": NAME is a String of length 40 in place
        ' 1, WIDTH a Double with no length in place 2, and LANES gives only name and type.
        addObject(Config, 101, "Strasse", 190, Bestand, "ROADS", "<<KIND>> = 'ROAD' And <<WIDTH>> > 5", "NAME,String,40,1|||WIDTH,Double,,2|||LANES,Integer")
        ' Names the same shapefile as the object above, in lower case; SURFACE carries the
        ' ":<<OOCManualInput>>" suffix, as REMARK does below.
        addObject(Config, 102, "Weg", 190, Bestand, "roads", "<<KIND>> Like 'PA*'", "NAME,String,40,1|||SURFACE,String,20:<<OOCManualInput>>")
        addObject(Config, 201, "Flurstueck", 299, Bestand, "PARCELS", "ALL", "OWNER,String,60|||AREA,Double|||REMARK,String,80:<<OOCManualInput>>")
        ' An object of Planung with no shapefile, the import formula ALL and no export fields.
        addObject(Config, 301, "Planflaeche", 399, Planung, "", "ALL", "")
        Return New Collection From {Bestand, Planung}
    End Function

    Private Sub addObject(ByVal Config As OOCConfigData, ByVal ID As Integer, ByVal Name As String, ByVal IslandID As Integer, ByVal DispRep As OOCConfigData.OOCDispRep, _
                          ByVal ShapeFileName As String, ByVal ObjectIdEval As String, ByVal AttributesEval As String)
        ' The island number is kept as the theme's DefaultObjectVID: 190 for both road objects,
        ' 299 for parcels.
        Dim OObj As New OOCConfigData.OOCObject With {.ID = ID, .Name = Name, .OOCTheme = New OOCConfigData.OOCTheme With {.DefaultObjectVID = IslandID}}
        ' The draw function's ID is the object ID times ten, so 101 gives 1010; it stays unique
        ' while object IDs are unique, and it points back to both its display representation and
        ' its object.
        Dim DrawFunc As New OOCConfigData.OOCObjectDrawFunc With {.ID = ID * 10, .OOCDispRep = DispRep, .OOCObject = OObj}
        DrawFunc.OOCDrawFuncPropsA.ShpExchange_ShapeFileName = ShapeFileName
        DrawFunc.OOCDrawFuncPropsA.ShpIn_ObjectIdEval = ObjectIdEval
        DrawFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval = AttributesEval
        OObj.OOCDrawFuncColl.Add(DrawFunc)
        Config.OOCObjectColl.Add(OObj)
    End Sub

End Module
