' Stand-in for AutoCAD's editor, not the real host: the command line is the console, and
' SelectAll filters the model space by entity type and layer names.
Namespace Autodesk.AutoCAD.EditorInput

    Public Class Editor
        Private ReadOnly pDatabase As DatabaseServices.Database

        Friend Sub New(ByVal Db As DatabaseServices.Database)
            pDatabase = Db
        End Sub

        Public Sub WriteMessage(ByVal Message As String)
            Console.Write(Message)
        End Sub

        ''' <summary>
        ''' All model space entities whose type name matches ObjectType and whose layer matches one of
        ''' the comma-separated LayerNames; both ignore case and take the wildcards * and ?.
        ''' </summary>
        Public Function SelectAll(ByVal ObjectType As String, ByVal LayerNames As String) As SelectionSet
            Dim Ids As New List(Of DatabaseServices.ObjectId)
            For Each Ent As DatabaseServices.Entity In pDatabase.ModelSpace
                If Ent.GetType.Name.ToUpper Like ObjectType.ToUpper Then
                    For Each LayerName As String In LayerNames.Split(","c)
                        If Ent.Layer.ToUpper Like LayerName.Trim.ToUpper Then
                            Ids.Add(Ent.ObjectId)
                            Exit For
                        End If
                    Next
                End If
            Next
            Return New SelectionSet(Ids.ToArray)
        End Function
    End Class

    Public Class SelectionSet
        Private ReadOnly pIds As DatabaseServices.ObjectId()

        Friend Sub New(ByVal Ids As DatabaseServices.ObjectId())
            pIds = Ids
        End Sub

        Public Function GetObjectIds() As DatabaseServices.ObjectId()
            Return pIds
        End Function
    End Class

End Namespace
