' A serializable business object for one persona's application permission, built on a generated
' base class. Every constructor passes its arguments straight to the base. The three read-only
' properties override base members: two take display text from the related ApplicationInfo and
' GroupInfo objects, and one reports whether ObjectState is Added.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports System.Data

Namespace PersonaSecurityInfo
    <Serializable()> _
    Public Class PersonaSecurityApplicationPermission
        Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityApplicationPermission

        '	Constructor
        '*************************************************************
        '*************************************************************
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor, which a Serializable type needs to be rebuilt from a
            ' stream; info and context go to the base unchanged.
            MyBase.New(info, context)
        End Sub

        '*************************************************************
        '*
        '*   Constructors
        '*
        '*************************************************************
        '*************************************************************
        Public Sub New()
            MyBase.New()
        End Sub
        '*************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        '*************************************************************
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Both the owning collection and the data row are handed to the base constructor as
            ' they are.
            MyBase.New(Container, Row)
        End Sub
        '*************************************************************
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides ReadOnly Property ApplicationDescription As String
            Get
                ' When no ApplicationInfo is attached the property returns an empty string rather
                ' than Nothing, so callers can use the result without a null check.
                If ApplicationInfo IsNot Nothing Then
                    Return ApplicationInfo.ApplicationDescription
                Else
                    Return ""
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property GroupName As String
            Get
                ' Same empty-string fallback as ApplicationDescription, applied when GroupInfo is
                ' Nothing.
                If GroupInfo IsNot Nothing Then
                    Return GroupInfo.GroupName
                Else
                    Return ""
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property IsObjectStateAdded As Boolean
            Get
                ' True only for the Added state; any other ObjectState value gives False.
                Return ObjectState = BusinessObjectState.Added
            End Get
        End Property
    End Class
End Namespace
