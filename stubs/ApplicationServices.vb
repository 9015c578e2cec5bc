' Stand-in for AutoCAD's application services, not the real host: the document manager with the
' active document, and a document's database, editor and transaction manager, all in memory.
Namespace Autodesk.AutoCAD.ApplicationServices

    Public NotInheritable Class Application
        Public Shared ReadOnly Property DocumentManager As New DocumentCollection
    End Class

    Public Class DocumentCollection
        Public Property MdiActiveDocument As Document
    End Class

    Public Class Document
        Public ReadOnly Property Database As New DatabaseServices.Database
        Public ReadOnly Property Editor As EditorInput.Editor

        Public Sub New()
            Editor = New EditorInput.Editor(Database)
        End Sub

        Public ReadOnly Property TransactionManager As DatabaseServices.TransactionManager
            Get
                Return Database.TransactionManager
            End Get
        End Property
    End Class

End Namespace
