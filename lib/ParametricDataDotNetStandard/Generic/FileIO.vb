' The program's own parametric-data library: JSON saving and loading of the parametric manager,
' study results and the design notebook.
Imports System.IO
Imports System.Text
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Text.Json.Serialization.Metadata

Namespace ParametricDataDotNetStandard.Generic

    ''' <summary>
    ''' Writes objects as JSON and reads them back. Public properties are written; NaN and infinite
    ''' numbers are written as named literals (a run that failed records NaN); read-only collection
    ''' properties (such as a manager's list of studies) are filled on reading; a System.Type is
    ''' written as its assembly-qualified name.
    ''' </summary>
    Public NotInheritable Class FileIO

        Private Sub New()
        End Sub

        Public Shared Function WriteObjectAsJsonToString(ByVal obj As Object, ByVal indented As Boolean) As String
            If obj Is Nothing Then Return "null"
            Return JsonSerializer.Serialize(obj, obj.GetType(), MakeOptions(indented))
        End Function

        Public Shared Sub WriteObjectAsJsonToFilePath(ByVal obj As Object, ByVal filePath As String, ByVal indented As Boolean)
            File.WriteAllText(filePath, WriteObjectAsJsonToString(obj, indented), New UTF8Encoding(False))
        End Sub

        Public Shared Function ReadObjectFromJsonString(Of T)(ByVal json As String) As T
            Return JsonSerializer.Deserialize(Of T)(json, MakeOptions(False))
        End Function

        Private Shared Function MakeOptions(ByVal indented As Boolean) As JsonSerializerOptions
            Dim resolver As New DefaultJsonTypeInfoResolver()
            resolver.Modifiers.Add(AddressOf FillReadOnlyCollections)
            resolver.Modifiers.Add(AddressOf WriteTypesAsNames)
            Dim options As New JsonSerializerOptions With {
                .WriteIndented = indented,
                .NumberHandling = JsonNumberHandling.AllowNamedFloatingPointLiterals,
                .TypeInfoResolver = resolver}
            Return options
        End Function

        ''' <summary>
        ''' A collection property with no setter is filled in place, when its class is made with a
        ''' parameterless constructor.
        ''' </summary>
        Private Shared Sub FillReadOnlyCollections(ByVal typeInfo As JsonTypeInfo)
            If typeInfo.Kind <> JsonTypeInfoKind.Object OrElse typeInfo.CreateObject Is Nothing Then Return
            For Each prop As JsonPropertyInfo In typeInfo.Properties
                If prop.Set Is Nothing AndAlso prop.Get IsNot Nothing AndAlso
                   Not prop.PropertyType.IsValueType AndAlso
                   GetType(System.Collections.IEnumerable).IsAssignableFrom(prop.PropertyType) AndAlso
                   prop.PropertyType IsNot GetType(String) Then
                    prop.ObjectCreationHandling = JsonObjectCreationHandling.Populate
                End If
            Next
        End Sub

        ''' <summary>
        ''' A System.Type property is written as the type's assembly-qualified name and read back
        ''' from it.
        ''' </summary>
        Private Shared Sub WriteTypesAsNames(ByVal typeInfo As JsonTypeInfo)
            If typeInfo.Kind <> JsonTypeInfoKind.Object Then Return
            For i As Integer = 0 To typeInfo.Properties.Count - 1
                Dim prop As JsonPropertyInfo = typeInfo.Properties(i)
                If prop.PropertyType IsNot GetType(Type) Then Continue For
                Dim getter As Func(Of Object, Object) = prop.Get
                Dim setter As Action(Of Object, Object) = prop.Set
                Dim named As JsonPropertyInfo = typeInfo.CreateJsonPropertyInfo(GetType(String), prop.Name)
                If getter IsNot Nothing Then
                    named.Get = Function(o As Object) As Object
                                    Dim t As Type = CType(getter(o), Type)
                                    Return If(t Is Nothing, Nothing, t.AssemblyQualifiedName)
                                End Function
                End If
                If setter IsNot Nothing Then
                    named.Set = Sub(o As Object, v As Object)
                                    Dim name As String = CStr(v)
                                    setter(o, If(String.IsNullOrEmpty(name), Nothing, Type.GetType(name, False)))
                                End Sub
                End If
                typeInfo.Properties(i) = named
            Next
        End Sub

    End Class

End Namespace
