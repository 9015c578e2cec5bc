Imports System.Windows.Forms
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.Gis.Map
Imports NetTopologySuite.Features
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO.Esri
Imports TORTERIO.OOC.OOCConfig
Imports TORTERIO.TORTERIOAcadConn

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a new active drawing, no connected shapes, the settings as at a first start, its
''' own folder and the command line's output.
''' </summary>
Public MustInherit Class ExchangeTest
    Implements IDisposable

    Protected ReadOnly AcadDoc As New Document
    Protected ReadOnly Dir As String = IO.Path.Combine(IO.Path.GetTempPath, "ooctest_" & Guid.NewGuid.ToString("N"))
    Protected ReadOnly CommandLine As New IO.StringWriter
    Private ReadOnly pConsole As IO.TextWriter = Console.Out

    Protected Sub New()
        Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument = AcadDoc
        HostMapApplication.FdoShapeConnections.Clear()
        IO.Directory.CreateDirectory(Dir)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Dir)
        TORTERIO.OOC.My.MySettings.Default.Reload()
        Console.SetOut(CommandLine)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(pConsole)
        IO.Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Writes and connects Dir/Name.shp: a 100 x 100 square with a hole (USE GARDEN, AREA 8400.5,
    ''' OWNER O'Neil, LOTS 2) and a square far off (USE PARKING, AREA 600, OWNER Gemeinde, LOTS 0).
    ''' </summary>
    Protected Function WriteShape(ByVal Name As String) As String
        Dim Factory As New GeometryFactory
        Dim Ring = Function(x As Double, y As Double, s As Double) Factory.CreateLinearRing(
            {New Coordinate(x, y), New Coordinate(x, y + s), New Coordinate(x + s, y + s), New Coordinate(x + s, y), New Coordinate(x, y)})
        Dim Garden As New AttributesTable(New Dictionary(Of String, Object) From {{"USE", "GARDEN"}, {"AREA", 8400.5}, {"OWNER", "O'Neil"}, {"LOTS", 2}})
        Dim Parking As New AttributesTable(New Dictionary(Of String, Object) From {{"USE", "PARKING"}, {"AREA", 600.0}, {"OWNER", "Gemeinde"}, {"LOTS", 0}})
        Dim ShpFile As String = IO.Path.Combine(Dir, Name & ".shp")
        Shapefile.WriteAllFeatures(New IFeature() {New Feature(Factory.CreatePolygon(Ring(0, 0, 100), {Ring(30, 30, 40)}), Garden),
                                                   New Feature(Factory.CreatePolygon(Ring(500, 500, 20)), Parking)}, ShpFile)
        HostMapApplication.FdoShapeConnections.Add(ShpFile)
        Return ShpFile
    End Function

    ''' <summary>The connected shape Name read into the drawing as the import reads it.</summary>
    Protected Shared Function ReadShape(ByVal Name As String) As DataTable
        Return TORTERIOMapConn.TORTERIOFdoConn.getShapeGeoms(Name, "OOCImport_", True, True, "", True, GetType(Polyline2d), New Extents3d)
    End Function

    ''' <summary>The entity of Row as the drawing holds it.</summary>
    Protected Function EntityOf(ByVal Row As DataRow) As Entity
        Dim Id As ObjectId = TORTERIOAcTools.getObjectIDByHandle(AcadDoc.Database, CStr(Row("EntHandle")))
        Using TrAct As Transaction = AcadDoc.TransactionManager.StartTransaction
            Return CType(TrAct.GetObject(Id, OpenMode.ForRead), Entity)
        End Using
    End Function

    Protected Shared Function DispRep(ByVal Name As String, Optional ByVal IsForExchange As Boolean = True) As OOCConfigData.OOCDispRep
        Return New OOCConfigData.OOCDispRep With {.Name = Name, .IsForExchange = IsForExchange}
    End Function

    ''' <summary>Adds an OOC object with one draw function (ID * 10) for Rep to Config.</summary>
    Protected Shared Sub AddObject(ByVal Config As OOCConfigData, ByVal ID As Integer, ByVal Rep As OOCConfigData.OOCDispRep,
                                   ByVal ShapeFileName As String, ByVal ObjectIdEval As String, Optional ByVal AttributesEval As String = "")
        Dim OObj As New OOCConfigData.OOCObject With {.ID = ID, .Name = "Object" & ID, .OOCTheme = New OOCConfigData.OOCTheme With {.DefaultObjectVID = ID + 1}}
        Dim DrawFunc As New OOCConfigData.OOCObjectDrawFunc With {.ID = ID * 10, .OOCDispRep = Rep, .OOCObject = OObj}
        DrawFunc.OOCDrawFuncPropsA.ShpExchange_ShapeFileName = ShapeFileName
        DrawFunc.OOCDrawFuncPropsA.ShpIn_ObjectIdEval = ObjectIdEval
        DrawFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval = AttributesEval
        OObj.OOCDrawFuncColl.Add(DrawFunc)
        Config.OOCObjectColl.Add(OObj)
    End Sub

    ''' <summary>
    ''' Once a form of type T shows, runs Prepare on it and clicks its OK button, as a person would.
    ''' </summary>
    Protected Shared Sub ClickOkWhenShown(Of T As Form)(Optional ByVal Prepare As Action(Of T) = Nothing)
        Dim Clock As New Timer With {.Interval = 100}
        AddHandler Clock.Tick, Sub()
                                   Dim Dialog As T = System.Windows.Forms.Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                                   If Dialog Is Nothing Then Return
                                   Clock.Stop()
                                   If Not Prepare Is Nothing Then Prepare(Dialog)
                                   CType(Dialog.Controls.Find("CMD_OK", True)(0), Button).PerformClick()
                               End Sub
        Clock.Start()
    End Sub

End Class
