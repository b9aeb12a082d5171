' Subclass of the generated PersonaSecurityAccesspointPermissions. It forwards its four
' constructors unchanged to the generated base and changes only Fill.
Namespace PersonaSecurityInfo

    <Serializable()>
    Public Class PersonaSecurityAccesspointPermissions
        Inherits Generated.PersonaSecurityInfo.PersonaSecurityAccesspointPermissions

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

        ''' <summary>
        ''' Redirects parameterless Fill to the base overload, with its argument fixed to True.
        ''' </summary>
        Public Overrides Sub Fill()
            MyBase.Fill(True)
        End Sub
    End Class
End Namespace
