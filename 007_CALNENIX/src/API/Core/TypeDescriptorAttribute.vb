' Defines an attribute carrying three strings: a contained type name and namespace given to the
' constructor, and an implementing collection name set through its property. Only the contained
' type is fixed once built, while namespace and collection can be reassigned.
Imports System

Namespace API.Core
<Serializable()> _
Public Class TypeDescriptorAttribute
    Inherits Attribute

    Private _implementingCollection As String
    Private _containedType As String
    Private _typeNamespace As String

    Public ReadOnly Property ContainedType() As String
        Get
            Return _containedType
        End Get
    End Property

    Public Property ImplementingCollection() As String
        Get
            Return Me._implementingCollection
        End Get
        Set(ByVal value As String)
            Me._implementingCollection = value
        End Set
    End Property
    Public Property TypeNamespace() As String
        Get
            Return Me._typeNamespace
        End Get
        Set(ByVal value As String)
            Me._typeNamespace = value
        End Set
    End Property

    ''' <summary>
    ''' ImplementingCollection is not assigned here, so it stays Nothing unless set through its
    ''' property.
    ''' </summary>
    Public Sub New(ByVal containedType As String, ByVal typeNamespace As String)
        Me._containedType = containedType
        Me._typeNamespace = typeNamespace
    End Sub

End Class
End Namespace
