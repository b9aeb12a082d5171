Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace RoleBasedSecurityInfo
    ''' <summary>
    ''' Security user whose password is kept in encrypted form in the base property.
    ''' </summary>
    <Serializable()> _
    Public Class RoleBasedSecurityUser
        Inherits Generated.RoleBasedSecurityInfo.RoleBasedSecurityUser

#Region " Public Sub New() "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Instantiates a new instance.
        ''' </summary>
        ''' <param name="Container">Containing collection.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Instantiates a new instance from a database row.
        ''' </summary>
        ''' <param name="Container">Containing collection.</param>
        ''' <param name="Row">Data row from which to initialize this instance.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Instantiates a new instance.
        ''' </summary>
        ''' <param name="Schema">Schema to use to initialize database structure.</param>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


#End Region

#Region " Public Overrides Property Password() As String "

        ''' <summary>
        ''' Callers assign and read plain text, because every set goes through Encryption.Encrypt
        ''' and every get through Encryption.Decrypt. Assigning a value that is already encrypted
        ''' encrypts it a second time.
        ''' </summary>
        Public Overrides Property Password() As String
            Get
                'Must override this property here because when ORM retrieves
                'an object the Setter is called, not the getter.
                Return Encryption.Decrypt(MyBase.Password)
            End Get
            Set(ByVal Value As String)
                MyBase.Password = Encryption.Encrypt(Value)
            End Set
        End Property

#End Region

    End Class
End Namespace
