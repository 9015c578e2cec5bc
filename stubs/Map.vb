' Stand-in for AutoCAD Map 3D, not the real host: the SHP files a user connected as FDO data
' sources, and the drawing's object data tables.
Namespace Autodesk.Gis.Map

    Public NotInheritable Class HostMapApplication
        Public Shared ReadOnly Property FdoShapeConnections As New List(Of String)
        Public Shared ReadOnly Property ODTables As New DataSet
    End Class

End Namespace
