' Declares business objects for security access points and their group permissions as thin
' subclasses of generated base types. Every constructor only forwards its arguments to the
' matching base constructor, so building from a container, a data row, a schema or a serialization
' stream behaves as the base defines. The permission class adds read-only display properties that
' read from its related group and access point objects. When the related object is absent, those
' properties fall back to an empty string.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports System.Data
Namespace PersonaSecurityInfo
    ''' <summary>
    ''' Access point object whose behaviour comes entirely from the generated base; this subclass
    ''' only exposes its constructors.
    ''' </summary>
    <Serializable()> _
    Public Class PersonaSecurityAccesspoint
        Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityAccesspoint
        Dim _NonMemberGroups As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups

        '	Constructor
        '*************************************************************
        '*************************************************************
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The runtime uses this form when rebuilding a serialized instance, and the base reads
            ' the stored state from info.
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
            ' Forwards both the owning collection and a data row; how the row backs the object is
            ' defined by the base class.
            MyBase.New(Container, Row)
        End Sub
        '*************************************************************
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
    End Class
    ''' <summary>
    ''' Permission linking a group to an access point, with convenience properties over its related
    ''' objects.
    ''' </summary>
    <Serializable()> _
    Public Class PersonaSecurityAccesspointPermission
        Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityAccesspointPermission
        '	Constructor
        '*************************************************************
        '*************************************************************
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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
            MyBase.New(Container, Row)
        End Sub
        '*************************************************************
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides ReadOnly Property GroupName As String
            Get
                ' GroupInfo may be Nothing, and returning an empty string then lets callers
                ' display or bind the name without their own null check.
                If GroupInfo IsNot Nothing Then
                    Return GroupInfo.GroupName
                Else
                    Return ""
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property AccesspointDescription As String
            Get
                ' Same fallback as GroupName: an absent access point yields an empty description
                ' instead of an exception.
                If AccesspointInfo IsNot Nothing Then
                    Return AccesspointInfo.AccesspointDescription
                Else
                    Return ""
                End If
            End Get
        End Property
        Public Overrides ReadOnly Property IsObjectStateAdded As Boolean
            Get
                ' True only while ObjectState is Added; any other state gives False.
                Return ObjectState = BusinessObjectState.Added
            End Get
        End Property
    End Class
End Namespace
