Namespace OOCKernel

    ''' <summary>The caller's OOC kernel; the shape exchange only hands it on.</summary>
    Public Class Application
    End Class

End Namespace
