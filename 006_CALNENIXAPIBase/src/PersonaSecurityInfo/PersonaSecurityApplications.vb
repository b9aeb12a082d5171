' Subclass of the generated PersonaSecurityApplications that forwards its four constructors
' unchanged to the generated base. Unlike its sibling classes here, it does not override Fill.
Namespace PersonaSecurityInfo
    <Serializable()>
    Public Class PersonaSecurityApplications
        Inherits Generated.PersonaSecurityInfo.PersonaSecurityApplications

        ''' <summary>
        ''' Deserialization constructor with the SerializationInfo and StreamingContext signature
        ''' that ISerializable types use.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
    End Class
End Namespace
