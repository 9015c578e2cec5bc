Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.VisualBasic

Namespace Global.TORTERIO.TORTERIOTools

    Public Class TORTERIOString

        ''' <summary>
        ''' The part of Str split on Separator: index 0 is the first part, -1 the last; "" when there
        ''' is no such part.
        ''' </summary>
        Public Shared Function TORTERIO_StringPart(ByVal Str As String, ByVal Index As Integer, ByVal Separator As String) As String
            Dim Parts As String() = Split(Str, Separator)
            ' A negative index counts from the end: for "a\b\c", -1 becomes 2 and gives "c", while
            ' -4 becomes -1 and falls out of range.
            If Index < 0 Then Index += Parts.Length
            ' Out-of-range indexes in either direction give "" rather than throwing.
            If Index < 0 OrElse Index >= Parts.Length Then Return ""
            Return Parts(Index)
        End Function

        ''' <summary>
        ''' TORTERIO_StringPart with every RemoveStr taken out of the part:
        ''' ("C:\D\ROADS.SHP", -1, "\", ".SHP", False) gives "ROADS".
        ''' </summary>
        Public Shared Function TORTERIO_StringPart2(ByVal Str As String, ByVal Index As Integer, ByVal Separator As String, _
                                                    ByVal RemoveStr As String, ByVal IgnoreCase As Boolean) As String
            Dim Part As String = TORTERIO_StringPart(Str, Index, Separator)
            ' An empty part, or nothing to remove, returns the part unchanged.
            If Part.Length = 0 OrElse String.IsNullOrEmpty(RemoveStr) Then Return Part
            ' Replace removes RemoveStr wherever it occurs in the part, not only at its end;
            ' IgnoreCase compares as text, so ".shp" is also taken out of "ROADS.SHP".
            Return Replace(Part, RemoveStr, "", Compare:=If(IgnoreCase, CompareMethod.Text, CompareMethod.Binary))
        End Function

    End Class

    Public Class TORTERIOMessaging

        ''' <summary>
        ''' The enum holds only Undefined, which MessageAdd2 uses as the message box caption.
        ''' </summary>
        Public Enum MsgTypes
            Undefined
        End Enum

        ''' <summary>
        ''' Reports Msg, with the message of ex, on the command line of the active document, or in a
        ''' message box over Owner when ShowMsgBox is set.
        ''' </summary>
        Public Shared Sub MessageAdd2(ByVal Msg As String, Optional ByVal ex As Exception = Nothing, _
                                      Optional ByVal MsgType As MsgTypes = MsgTypes.Undefined, _
                                      Optional ByVal ShowMsgBox As Boolean = False, _
                                      Optional ByVal Owner As IWin32Window = Nothing)
            ' The exception's message is joined after a colon, e.g. "Import failed: file not
            ' found".
            If Not ex Is Nothing Then Msg &= ": " & ex.Message
            If ShowMsgBox Then
                MessageBox.Show(Owner, Msg, MsgType.ToString)
            Else
                ' The leading line feed starts the text on a fresh command line; AcSendMessage
                ' writes nothing when there is no active document, and it shows no box here.
                TORTERIOAcadConn.TORTERIOAcConn.AcSendMessage(vbLf & Msg, True, False, True)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Evaluates a Visual Basic expression (Option Strict Off) by compiling it; each compiled formula
    ''' is kept until myFinalize.
    ''' </summary>
    Public Class ISHVBXEvaluator

        ''' <summary>
        ''' Keyed by the exact expression text, so "1+1" and "1 + 1" are compiled and kept as two
        ''' formulas.
        ''' </summary>
        Private Shared ReadOnly pFormulas As New Dictionary(Of String, MethodInfo)
        ''' <summary>
        ''' Built on the first compile and reused until myFinalize sets it back to Nothing.
        ''' </summary>
        Private Shared pReferences As MetadataReference()

        ''' <summary>The value of Expression; throws when it does not compile.</summary>
        Public Shared Function VBXEvaluate(ByVal Expression As String) As Object
            Dim Formula As MethodInfo = Nothing
            If Not pFormulas.TryGetValue(Expression, Formula) Then
                If pReferences Is Nothing Then
                    ' Formulas compile against only the core library and the Visual Basic runtime,
                    ' so an expression can use only types from these two.
                    pReferences = New MetadataReference() {MetadataReference.CreateFromFile(GetType(Object).Assembly.Location), _
                                                           MetadataReference.CreateFromFile(GetType(Microsoft.VisualBasic.Constants).Assembly.Location)}
                End If
                ' The expression becomes the single Return of a module function; "2 * 3" yields a
                ' function returning 6 as Object.
                Dim Source As String = "Public Module VBXFormula" & vbLf & "Public Function Eval() As Object" & vbLf & _
                                       "Return " & Expression & vbLf & "End Function" & vbLf & "End Module"
                ' The assembly name counts up with the cache: the first formula is compiled as
                ' VBXFormula0, the next as VBXFormula1.
                Dim Compilation As VisualBasicCompilation = VisualBasicCompilation.Create("VBXFormula" & pFormulas.Count, _
                    {VisualBasicSyntaxTree.ParseText(Source)}, pReferences, _
                    New VisualBasicCompilationOptions(OutputKind.DynamicallyLinkedLibrary, optionStrict:=OptionStrict.Off))
                Using Image As New IO.MemoryStream
                    Dim Result As Emit.EmitResult = Compilation.Emit(Image)
                    ' Only error diagnostics go into the message, joined with "; "; warnings do
                    ' not stop the compile.
                    If Not Result.Success Then
                        Throw New InvalidOperationException(String.Join("; ", Result.Diagnostics.Where(Function(d) d.Severity = DiagnosticSeverity.Error).Select(Function(d) d.GetMessage())))
                    End If
                    Formula = Assembly.Load(Image.ToArray).GetType("VBXFormula").GetMethod("Eval")
                End Using
                ' Cached only after a successful compile, so an expression that fails to compile
                ' is compiled again, and throws again, on each call.
                pFormulas.Add(Expression, Formula)
            End If
            Try
                ' Eval is Shared and takes no arguments, so it is invoked with no target and no
                ' parameters.
                Return Formula.Invoke(Nothing, Nothing)
            Catch ex As TargetInvocationException
                ' Unwraps the exception so callers see the formula's own error, such as an
                ' overflow, rather than a TargetInvocationException.
                Throw ex.InnerException
            End Try
        End Function

        ''' <summary>Releases the compiled formulas and the references they were compiled against.</summary>
        Public Shared Sub myFinalize()
            ' Clearing the cache does not unload assemblies already loaded; a later call compiles
            ' each expression anew.
            pFormulas.Clear()
            pReferences = Nothing
        End Sub

    End Class

End Namespace

Namespace Global.TORTERIO.TORTERIOTools.TORTERIOTypeDescriptor

    ''' <summary>
    ''' Named, typed values that TypeDescriptor.GetProperties and a PropertyGrid list and edit as
    ''' the properties of this object.
    ''' </summary>
    Public Class TORTERIOTypeDesc
        Inherits CustomTypeDescriptor

        ''' <summary>
        ''' Kept in the order of AddProperty, which is the order GetProperties returns them in;
        ''' Values holds the current value under the same names.
        ''' </summary>
        Private ReadOnly pProperties As New List(Of PropertyDescriptor)
        Friend ReadOnly Values As New Dictionary(Of String, Object)

        ''' <summary>A name that is already present keeps its first definition.</summary>
        Public Sub AddProperty(ByVal Name As String, ByVal DisplayName As String, ByVal PropType As Type, _
                               ByVal Description As String, ByVal DefaultValue As Object, ByVal Category As String)
            ' A repeated name is ignored, so its first type, texts and value stay.
            If Values.ContainsKey(Name) Then Return
            Values.Add(Name, DefaultValue)
            pProperties.Add(New TORTERIOPropertyDesc(Name, PropType, New Attribute() {New DisplayNameAttribute(DisplayName), _
                                                                                      New DescriptionAttribute(Description), _
                                                                                      New CategoryAttribute(Category)}))
        End Sub

        ''' <summary>
        ''' Builds a new collection on each call from the list as it stands.
        ''' </summary>
        Public Overrides Function GetProperties() As PropertyDescriptorCollection
            Return New PropertyDescriptorCollection(pProperties.ToArray)
        End Function

        Public Overrides Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection
            ' The attribute filter is ignored; every property is returned.
            Return GetProperties()
        End Function

        Public Overrides Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object
            ' Returns itself, so a grid hands this object to GetValue and SetValue.
            Return Me
        End Function

    End Class

    ''' <summary>
    ''' Reads and writes its value in the Values of the TORTERIOTypeDesc it is given, under its own
    ''' name.
    ''' </summary>
    Friend Class TORTERIOPropertyDesc
        Inherits PropertyDescriptor

        Private ReadOnly pType As Type

        Public Sub New(ByVal Name As String, ByVal PropType As Type, ByVal Attributes() As Attribute)
            MyBase.New(Name, Attributes)
            pType = PropType
        End Sub

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return GetType(TORTERIOTypeDesc)
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return pType
            End Get
        End Property

        Public Overrides Function GetValue(ByVal component As Object) As Object
            ' Throws InvalidCastException for any component that is not a TORTERIOTypeDesc.
            Return CType(component, TORTERIOTypeDesc).Values(Name)
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            ' The value is stored as given, with no check against PropertyType.
            CType(component, TORTERIOTypeDesc).Values(Name) = value
            ' Raises the handlers registered with AddValueChanged for this component.
            OnValueChanged(component, EventArgs.Empty)
        End Sub

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            ' No reset: CanResetValue is False and ResetValue does nothing.
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            ' With False, a grid does not show the value in bold as changed from a default.
            Return False
        End Function

    End Class

End Namespace
