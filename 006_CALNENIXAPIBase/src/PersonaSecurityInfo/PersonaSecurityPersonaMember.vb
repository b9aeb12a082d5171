Imports FW = CALNENIX.API.Core
Imports CALNENIX.API.Core.AttributeDecorators
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo
    <Serializable()>
    Public Class PersonaSecurityPersonaMember
        Inherits Generated.PersonaSecurityInfo.PersonaSecurityPersonaMember

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Initializes a new instance of the PersonaMember class when creating a new object.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the PersonaMember class when loading an existing object. 
        ''' </summary>
        Public Sub New(ByVal Container As FW.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the PersonaMember class when loading an existing object. 
        ''' </summary>
        Public Sub New(ByVal Container As FW.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Initializes the object when it is getting created using the New keyword.
        ''' Note: This New takes a schema object for use in creating new objects on the fly
        ''' </summary>
        Public Sub New(ByVal Schema As FW.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        ''' <summary>
        ''' Gives an empty string, not Nothing, when no user record is linked, so callers can show
        ''' or compare it without a null check.
        ''' </summary>
        Public Overrides ReadOnly Property UserName As String
            Get
                Return If(UserInfo IsNot Nothing, UserInfo.UserName, "")
            End Get
        End Property

        ''' <summary>
        ''' Gives an empty string when no persona record is linked, the same as UserName.
        ''' </summary>
        Public Overrides ReadOnly Property PersonaDescription As String
            Get
                Return If(PersonaInfo IsNot Nothing, PersonaInfo.PersonaDescription, "")
            End Get
        End Property

        ''' <summary>
        ''' True only while ObjectState is Added. Every other state gives False.
        ''' </summary>
        Public Overrides ReadOnly Property IsObjectStateAdded As Boolean
            Get
                Return ObjectState = BusinessObjectState.Added
            End Get
        End Property

    End Class

End Namespace
