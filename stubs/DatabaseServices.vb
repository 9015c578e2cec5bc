' Stand-in for AutoCAD's drawing database, not the real host: objects with handles, the layer
' table, the model space and plain transactions, all in memory.
Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum OpenMode
        ForRead
        ForWrite
    End Enum

    Public Structure Handle
        Public ReadOnly Value As Long

        Public Sub New(ByVal Value As Long)
            Me.Value = Value
        End Sub

        Public Overrides Function ToString() As String
            Return Value.ToString("X")
        End Function
    End Structure

    Public Structure ObjectId
        Public Shared ReadOnly Null As ObjectId
        Friend ReadOnly Obj As DBObject

        Friend Sub New(ByVal Obj As DBObject)
            Me.Obj = Obj
        End Sub
    End Structure

    Public Structure Extents3d
        Public ReadOnly MinPoint, MaxPoint As Geometry.Point3d

        Public Sub New(ByVal MinPoint As Geometry.Point3d, ByVal MaxPoint As Geometry.Point3d)
            Me.MinPoint = MinPoint
            Me.MaxPoint = MaxPoint
        End Sub
    End Structure

    Public Class DBObject
        Friend pHandle As Handle
        Friend pWriteEnabled As Boolean

        Public ReadOnly Property Handle As Handle
            Get
                Return pHandle
            End Get
        End Property

        Public ReadOnly Property ObjectId As ObjectId
            Get
                Return New ObjectId(Me)
            End Get
        End Property

        Public ReadOnly Property IsWriteEnabled As Boolean
            Get
                Return pWriteEnabled
            End Get
        End Property

        Public Sub UpgradeOpen()
            pWriteEnabled = True
        End Sub
    End Class

    Public Class Entity
        Inherits DBObject
        Private pLayerId As ObjectId

        ''' <summary>As in the host, an entity of the drawing must be open for write to change.</summary>
        Public Property LayerId As ObjectId
            Get
                Return pLayerId
            End Get
            Set(ByVal Value As ObjectId)
                If pHandle.Value <> 0 AndAlso Not pWriteEnabled Then Throw New InvalidOperationException("eNotOpenForWrite")
                pLayerId = Value
            End Set
        End Property

        Public ReadOnly Property Layer As String
            Get
                Return CType(LayerId.Obj, LayerTableRecord).Name
            End Get
        End Property
    End Class

    Public Class Polyline2d
        Inherits Entity
        Public ReadOnly Property Vertices As List(Of Geometry.Point3d)
        Public ReadOnly Property Closed As Boolean

        Public Sub New(ByVal Vertices As IEnumerable(Of Geometry.Point3d), ByVal Closed As Boolean)
            Me.Vertices = New List(Of Geometry.Point3d)(Vertices)
            Me.Closed = Closed
        End Sub
    End Class

    Public Class LayerTableRecord
        Inherits DBObject
        Public Property Name As String
    End Class

    Public Class LayerTable
        Inherits DBObject
        Private ReadOnly pDatabase As Database
        Private ReadOnly pLayers As New Dictionary(Of String, ObjectId)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal Db As Database)
            pDatabase = Db
        End Sub

        Public Function Has(ByVal Name As String) As Boolean
            Return pLayers.ContainsKey(Name)
        End Function

        Default Public ReadOnly Property Item(ByVal Name As String) As ObjectId
            Get
                Return pLayers(Name)
            End Get
        End Property

        ''' <summary>
        ''' Unlike AutoCAD, whose layer table throws eNotOpenForWrite when a record is added while
        ''' it is open only for read, this stub adds the record whatever the table's open state.
        ''' </summary>
        Public Function Add(ByVal Layer As LayerTableRecord) As ObjectId
            pLayers.Add(Layer.Name, pDatabase.AddObject(Layer))
            Return pLayers(Layer.Name)
        End Function
    End Class

    Public Class Database
        Private ReadOnly pObjects As New Dictionary(Of Long, DBObject)
        Friend ReadOnly ModelSpace As New List(Of Entity)
        Public ReadOnly Property TransactionManager As New TransactionManager
        Public ReadOnly Property LayerTableId As ObjectId

        Public Sub New()
            Dim Layers As New LayerTable(Me)
            LayerTableId = AddObject(Layers)
            Layers.Add(New LayerTableRecord With {.Name = "0"})
        End Sub

        Friend Function AddObject(ByVal Obj As DBObject) As ObjectId
            Obj.pHandle = New Handle(pObjects.Count + 1)
            pObjects.Add(Obj.pHandle.Value, Obj)
            Return Obj.ObjectId
        End Function

        ''' <summary>Adds the entity to the model space and gives it a handle.</summary>
        Public Function AppendEntity(ByVal Ent As Entity) As ObjectId
            ' AutoCAD's Database has no AppendEntity: there an entity is appended to a block table
            ' record such as model space, opened for write, and then handed to the transaction
            ' with AddNewlyCreatedDBObject; this stub adds it with no transaction or open state.
            ModelSpace.Add(Ent)
            Return AddObject(Ent)
        End Function

        ''' <summary>Throws KeyNotFoundException for a handle that the drawing does not hold.</summary>
        Public Function GetObjectId(ByVal ObjHandle As Handle) As ObjectId
            Return pObjects(ObjHandle.Value).ObjectId
        End Function
    End Class

    Public Class TransactionManager
        Public Function StartTransaction() As Transaction
            Return New Transaction
        End Function
    End Class

    ''' <summary>Opens objects; Commit and Dispose close them again. Changes are not undone.</summary>
    Public Class Transaction
        Implements IDisposable
        Private ReadOnly pOpened As New List(Of DBObject)

        Public Function GetObject(ByVal Id As ObjectId, ByVal Mode As OpenMode) As DBObject
            Id.Obj.pWriteEnabled = (Mode = OpenMode.ForWrite)
            pOpened.Add(Id.Obj)
            Return Id.Obj
        End Function

        Public Sub Commit()
            Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each Obj As DBObject In pOpened
                Obj.pWriteEnabled = False
            Next
            pOpened.Clear()
        End Sub
    End Class

End Namespace
