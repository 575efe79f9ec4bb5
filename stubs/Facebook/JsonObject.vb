' Part of the stand-in for the Facebook SDK: an object that the service answers (a query row or
' a post's result). Late binding reads its fields by position, obj(0), or by name, obj.pid;
' ToString gives its JSON text.
Imports System.Dynamic
Imports System.Web.Script.Serialization

Public Class JsonObject
    Inherits DynamicObject

    Private ReadOnly _names As New List(Of String)
    Private ReadOnly _values As New List(Of Object)

    Friend Sub Add(ByVal name As String, ByVal value As Object)
        _names.Add(name)
        _values.Add(value)
    End Sub

    Friend ReadOnly Property Item(ByVal index As Integer) As Object
        Get
            Return _values(index)
        End Get
    End Property

    Public Overrides Function TryGetMember(ByVal binder As GetMemberBinder, ByRef result As Object) As Boolean
        Dim index As Integer = _names.IndexOf(binder.Name)
        result = If(index < 0, Nothing, _values(index))
        Return index >= 0
    End Function

    Public Overrides Function TryGetIndex(ByVal binder As GetIndexBinder, ByVal indexes() As Object, ByRef result As Object) As Boolean
        result = _values(CInt(indexes(0)))
        Return True
    End Function

    Public Overrides Function ToString() As String
        Return New JavaScriptSerializer().Serialize(Plain(Me))
    End Function

    Private Shared Function Plain(ByVal value As Object) As Object
        If TypeOf value Is JsonObject Then
            Dim obj As JsonObject = DirectCast(value, JsonObject)
            Dim fields As New Dictionary(Of String, Object)
            For i As Integer = 0 To obj._names.Count - 1
                fields(obj._names(i)) = Plain(obj._values(i))
            Next
            Return fields
        ElseIf TypeOf value Is List(Of Object) Then
            Return DirectCast(value, List(Of Object)).Select(AddressOf Plain).ToList()
        End If
        Return value
    End Function

End Class
