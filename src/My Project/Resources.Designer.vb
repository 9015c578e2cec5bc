Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("TORTERIO.OOC.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property DirSelect_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DirSelect_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChkBox_ChkON_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChkBox_ChkON_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChkBox_ChkOFF_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChkBox_ChkOFF_16x16"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
