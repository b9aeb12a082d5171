' Subclasses the generated membership directory setup list and adds only constructors, each
' passing its arguments straight to the base constructor with the same signature.
Namespace MembershipInfo
<System.Serializable()> _
Public Class MembershipDirSetupList
    Inherits CALNENIX.API.Generated.MembershipInfo.MembershipDirSetupList

#Region " Constructors "

    ''' <summary>
    ''' With no explicit base call here, Visual Basic runs the base class's parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The organization and unit ids go unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' The base receives the name and the owning business object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor that rebuilds the list on deserialization. The type is marked
    ''' Serializable.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
     ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

End Class
End Namespace
