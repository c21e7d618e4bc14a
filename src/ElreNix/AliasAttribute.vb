' Attaches a full and a short display name to enum members, and maps an enum value back to either
' name by reading this attribute from the matching member's field.
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace ElreNix
<AttributeUsage(AttributeTargets.Field, AllowMultiple:=False, Inherited:=False)>
Public Class AliasAttribute
    Inherits Attribute
    Dim aliasName As String
    Dim aliasSimple As String

    ''' <summary>
    ''' With only a full name given, the short name is set to an empty string.
    ''' </summary>
    Public Sub New(ByVal setname As String)
        aliasName = setname
        aliasSimple = ""
    End Sub

    Public Sub New(ByVal setname As String, ByVal setsimple As String)
        aliasName = setname
        aliasSimple = setsimple
    End Sub
    ''' <summary>
    ''' vtype must be an enum type; a value not defined in it yields an empty string, and every
    ''' defined member is expected to carry this attribute.
    ''' </summary>
    Public Shared Function ToAlias(ByVal vtype As [Type], ByVal value As Object) As String
        Dim fullname As String
        If [Enum].IsDefined(vtype, value) Then
            Dim enumName As String = [Enum].GetName(vtype, value)
            fullname = DirectCast(vtype.GetField(enumName).GetCustomAttributes(GetType(AliasAttribute), False)(0), AliasAttribute).aliasName
        Else
            fullname = ""
        End If
        Return fullname
    End Function
    ''' <summary>
    ''' Mirrors ToAlias but returns the short name.
    ''' </summary>
    Public Shared Function ToSimple(ByVal vtype As [Type], ByVal value As Object) As String
        Dim simple As String
        If [Enum].IsDefined(vtype, value) Then
            Dim enumName As String = [Enum].GetName(vtype, value)
            simple = DirectCast(vtype.GetField(enumName).GetCustomAttributes(GetType(AliasAttribute), False)(0), AliasAttribute).aliasSimple
        Else
            simple = ""
        End If
        Return simple
    End Function
End Class
End Namespace
