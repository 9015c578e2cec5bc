Namespace OOCConfig

    ''' <summary>
    ''' The OOC configuration that the caller fills and hands in: the OOC objects, each with its theme
    ''' and its draw functions per display representation, and what the shape exchange reads of them.
    ''' </summary>
    Public Class OOCConfigData
        Public OOCObjectColl As New Collection

        Public Class OOCDispRep
            Public Name As String = ""
            Public IsForExchange As Boolean
        End Class

        Public Class OOCTheme
            Public DefaultObjectVID As Integer
        End Class

        Public Class OOCObject
            Public ID As Integer
            Public Name As String = ""
            Public OOCTheme As OOCTheme
            Public OOCDrawFuncColl As New Collection
        End Class

        Public Class OOCObjectDrawFunc
            Public ID As Integer
            Public OOCDispRep As OOCDispRep
            Public OOCObject As OOCObject
            Public OOCDrawFuncPropsA As New OOCObjectDrawFuncPropA
        End Class

        ''' <summary>
        ''' ShpIn_ObjectIdEval: the import formula with &lt;&lt;FIELD&gt;&gt; placeholders, or ALL;
        ''' ShpExchange_ShapeFileName: the shapefile name, wildcards allowed;
        ''' ShpOut_AttributesEval: the export fields "Name[,Type[,Length[,Order]]][:suffix]", separated by "|||".
        ''' </summary>
        Public Class OOCObjectDrawFuncPropA
            Public ShpIn_ObjectIdEval As String = ""
            Public ShpExchange_ShapeFileName As String = ""
            Public ShpOut_AttributesEval As String = ""
        End Class

    End Class

End Namespace
