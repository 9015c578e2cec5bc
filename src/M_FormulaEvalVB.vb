''' <summary>
''' Formula evaluation mode 2: the formula is a Visual Basic expression.
''' </summary>
Public Module M_FormulaEvalVB

    Public Function OOCFormulaEval(ByVal Formula As String) As Object
        Return TORTERIO.TORTERIOTools.ISHVBXEvaluator.VBXEvaluate(Formula)
    End Function

End Module
