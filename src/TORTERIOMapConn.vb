Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.Gis.Map
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO.Esri
Imports TORTERIO.TORTERIOAcadConn.TORTERIOAcTools

Namespace Global.TORTERIOMapConn

    ''' <summary>
    ''' AutoCAD Map's side of the shape exchange: the SHP files connected through FDO, drawn into the
    ''' active document with their DBF attributes.
    ''' </summary>
    Public Module TORTERIOFdoConn

        ''' <summary>True when the host holds at least one FDO connection to a SHP file.</summary>
        Public ReadOnly Property FdoIsActive As Boolean
            Get
                Return HostMapApplication.FdoShapeConnections.Count > 0
            End Get
        End Property

        ''' <summary>The names of the connected shapes (file names without extension).</summary>
        Public Function getLoadedShapes() As Collection
            Dim Shapes As New Collection
            For Each ShpFile As String In HostMapApplication.FdoShapeConnections
                Shapes.Add(IO.Path.GetFileNameWithoutExtension(ShpFile))
            Next
            Return Shapes
        End Function

        ''' <summary>
        ''' Draws the connected shape ShapeName on the layer LayerPrefix &amp; ShapeName, see readShape;
        ''' Nothing when no such shape is connected.
        ''' </summary>
        Public Function getShapeGeoms(ByVal ShapeName As String, ByVal LayerPrefix As String, _
                                      ByVal WithAttributes As Boolean, ByVal CloseRings As Boolean, _
                                      ByVal Filter As String, ByVal WithIslands As Boolean, _
                                      ByVal EntityType As Type, ByVal Extents As Extents3d) As DataTable
            For Each ShpFile As String In HostMapApplication.FdoShapeConnections
                If String.Equals(IO.Path.GetFileNameWithoutExtension(ShpFile), ShapeName, StringComparison.OrdinalIgnoreCase) Then
                    Return readShape(ShpFile, ShapeName, LayerPrefix & ShapeName, WithAttributes, CloseRings, Filter, WithIslands, EntityType, Extents)
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Draws the shapefile ShpFile on the layer LayerName and keeps its attributes as the object
        ''' data table ODTableName; returns the number of entities drawn.
        ''' </summary>
        Public Function importShape(ByVal ShpFile As String, ByVal LayerName As String, ByVal ODTableName As String) As Integer
            Dim ShpTable As DataTable = readShape(ShpFile, IO.Path.GetFileNameWithoutExtension(ShpFile), LayerName, _
                                                  True, True, "", True, GetType(Polyline2d), New Extents3d)
            ShpTable.TableName = ODTableName
            HostMapApplication.ODTables.Merge(ShpTable)
            Return ShpTable.Rows.Count
        End Function

        ''' <summary>
        ''' Draws each polygon ring and line part of the shapefile's features as an entity of
        ''' EntityType on LayerName in the active document's model space, and returns one row per
        ''' entity: the DBF attributes (WithAttributes), ShapeName, EntHandle (hex), EntIsIsland
        ''' (inner rings, drawn only WithIslands), OOCObjectID and OOCDrawFuncID (-1).
        ''' CloseRings draws rings as closed polylines, else open with the end point repeated.
        ''' Filter, a DataColumn expression on these columns, and Extents, unless empty, pick the
        ''' features.
        ''' </summary>
        Private Function readShape(ByVal ShpFile As String, ByVal ShapeName As String, ByVal LayerName As String, _
                                   ByVal WithAttributes As Boolean, ByVal CloseRings As Boolean, _
                                   ByVal Filter As String, ByVal WithIslands As Boolean, _
                                   ByVal EntityType As Type, ByVal Extents As Extents3d) As DataTable
            Dim ShpTable As New DataTable(ShapeName)
            Dim Options As New Shapefiles.Readers.ShapefileReaderOptions
            If Not Extents.MinPoint.Equals(Extents.MaxPoint) Then
                Options.MbrFilter = New Envelope(Extents.MinPoint.X, Extents.MaxPoint.X, Extents.MinPoint.Y, Extents.MaxPoint.Y)
            End If
            Dim AcadDoc As Document = Application.DocumentManager.MdiActiveDocument
            Using Reader As Shapefiles.Readers.ShapefileReader = Shapefile.OpenRead(ShpFile, Options), _
                  TrAct As Transaction = AcadDoc.TransactionManager.StartTransaction
                If WithAttributes Then
                    For Each Field As Dbf.Fields.DbfField In Reader.Fields
                        ShpTable.Columns.Add(Field.Name, fieldType(Field))
                    Next
                End If
                ShpTable.Columns.Add("ShapeName", GetType(String))
                ShpTable.Columns.Add("EntHandle", GetType(String))
                ShpTable.Columns.Add("EntIsIsland", GetType(Boolean))
                ShpTable.Columns.Add("OOCObjectID", GetType(Integer))
                ShpTable.Columns.Add("OOCDrawFuncID", GetType(Integer))
                If Filter.Length > 0 Then ShpTable.Columns.Add("ShpFilter", GetType(Boolean), Filter)
                Dim LayerId As ObjectId = createLayer(TrAct, AcadDoc.Database, LayerName)
                While Reader.Read()
                    Dim Ring As Boolean = Reader.Geometry.Dimension = Dimension.Surface
                    Dim Parts As New List(Of Tuple(Of Coordinate(), Boolean))
                    For i As Integer = 0 To Reader.Geometry.NumGeometries - 1
                        Dim Part As Geometry = Reader.Geometry.GetGeometryN(i)
                        If TypeOf Part Is Polygon Then
                            Parts.Add(Tuple.Create(CType(Part, Polygon).Shell.Coordinates, False))
                            If WithIslands Then
                                For Each Hole As LinearRing In CType(Part, Polygon).Holes
                                    Parts.Add(Tuple.Create(Hole.Coordinates, True))
                                Next
                            End If
                        Else
                            Parts.Add(Tuple.Create(Part.Coordinates, False))
                        End If
                    Next
                    For Each Part As Tuple(Of Coordinate(), Boolean) In Parts
                        Dim Row As DataRow = ShpTable.NewRow
                        If WithAttributes Then
                            For Each Field As Dbf.Fields.DbfField In Reader.Fields
                                Row(Field.Name) = If(Field.Value, DBNull.Value)
                            Next
                        End If
                        Row("ShapeName") = ShapeName
                        Row("EntIsIsland") = Part.Item2
                        Row("OOCObjectID") = -1
                        Row("OOCDrawFuncID") = -1
                        ShpTable.Rows.Add(Row)
                        If Filter.Length > 0 AndAlso Not CBool(Row("ShpFilter")) Then
                            ShpTable.Rows.Remove(Row)
                            Continue For
                        End If
                        Dim Vertices As IEnumerable(Of Point3d) = Part.Item1.Select(Function(c) New Point3d(c.X, c.Y, 0))
                        If Ring AndAlso CloseRings Then Vertices = Vertices.Take(Part.Item1.Length - 1)
                        Dim Ent As Entity = CType(Activator.CreateInstance(EntityType, Vertices, Ring AndAlso CloseRings), Entity)
                        Ent.LayerId = LayerId
                        AcadDoc.Database.AppendEntity(Ent)
                        Row("EntHandle") = Ent.Handle.ToString
                    Next
                End While
                TrAct.Commit()
            End Using
            If Filter.Length > 0 Then ShpTable.Columns.Remove("ShpFilter")
            Return ShpTable
        End Function

        ''' <summary>The type of the values that the reader gives for Field.</summary>
        Private Function fieldType(ByVal Field As Dbf.Fields.DbfField) As Type
            Select Case Field.FieldType
                Case Dbf.DbfType.Character
                    Return GetType(String)
                Case Dbf.DbfType.Date
                    Return GetType(Date)
                Case Dbf.DbfType.Logical
                    Return GetType(Boolean)
                Case Else
                    Return Field.GetType.BaseType.GetGenericArguments(0)
            End Select
        End Function

    End Module

End Namespace
