' A customer directory entry that keeps the generated base object's construction unchanged and
' extends only validation, adding a check of the entry's own customer key pair after the base
' rules.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessObjects.Validations


Namespace CustomerInfo
<Serializable()> Public Class CustomerDirectory
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDirectory


#Region " Constructors "
    ''' <summary>
    ''' Every constructor only forwards to the generated base, including this one used for
    ''' deserialization.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region " Methods "
    Public Overrides Sub Validate()
        ' The base checks run before the customer key assertion.
        MyBase.Validate()

        ' Checks the entry's own customer key pair (MasterCustomerId, SubCustomerId) with the
        ' shared customer validator, using the same arguments as CustomerDisclosure.
        CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
    End Sub

#End Region
End Class

End Namespace
