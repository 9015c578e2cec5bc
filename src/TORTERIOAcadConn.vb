Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Namespace Global.TORTERIO.TORTERIOAcadConn

    Public Class TORTERIOAcConn

        ''' <summary>
        ''' Writes Msg, followed by a line break when NewLine is set, to the command line of the active
        ''' document when ToCommandLine is set, and shows it in a message box when ShowMsgBox is set.
        ''' </summary>
        Public Shared Sub AcSendMessage(ByVal Msg As String, ByVal NewLine As Boolean, ByVal ShowMsgBox As Boolean, ByVal ToCommandLine As Boolean)
            Dim AcadDoc As Document = Application.DocumentManager.MdiActiveDocument
            If ToCommandLine AndAlso Not AcadDoc Is Nothing Then AcadDoc.Editor.WriteMessage(Msg & If(NewLine, vbLf, ""))
            If ShowMsgBox Then MsgBox(Msg.Trim)
        End Sub

    End Class

    Public Class TORTERIOAcTools

        ''' <summary>The layer LayerName, added to the layer table when the drawing does not hold it yet.</summary>
        Public Shared Function createLayer(ByVal TrAct As Transaction, ByVal Db As Database, ByVal LayerName As String) As ObjectId
            Dim Layers As LayerTable = CType(TrAct.GetObject(Db.LayerTableId, OpenMode.ForRead), LayerTable)
            If Layers.Has(LayerName) Then Return Layers(LayerName)
            Layers.UpgradeOpen()
            Return Layers.Add(New LayerTableRecord With {.Name = LayerName})
        End Function

        ''' <summary>The object whose handle is HandleStr, written in hex as EntHandle holds it.</summary>
        Public Shared Function getObjectIDByHandle(ByVal Db As Database, ByVal HandleStr As String) As ObjectId
            Return Db.GetObjectId(New Handle(Convert.ToInt64(HandleStr, 16)))
        End Function

        ''' <summary>
        ''' All entities of ObjectType ("*" for any) on the comma-separated LayerNames; Nothing when
        ''' none is found, unless AllowEmpty is set.
        ''' </summary>
        Public Shared Function getSelectionSet_ByObjectType(ByVal AcadEditor As Editor, ByVal ObjectType As String, _
                                                            ByVal LayerNames As String, ByVal AllowEmpty As Boolean) As SelectionSet
            Dim SSet As SelectionSet = AcadEditor.SelectAll(ObjectType, LayerNames)
            If SSet.GetObjectIds.Length = 0 AndAlso Not AllowEmpty Then Return Nothing
            Return SSet
        End Function

    End Class

End Namespace
