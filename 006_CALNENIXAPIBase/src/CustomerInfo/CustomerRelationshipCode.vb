' Extends the generated customer relationship code object so that assigning either code also fills
' in its description. The description is derived by turning underscores into spaces and converting
' the result to proper case. The constructors only pass through to the base class.
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace CustomerInfo
<Serializable()> _
Public Class CustomerRelationshipCode
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerRelationshipCode

#Region "CTOR"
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

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Methods"
    Public Overrides Property RelationshipCode() As String
        Get
            Return MyBase.RelationshipCode
        End Get
        Set(ByVal Value As String)
            MyBase.RelationshipCode = Value
            ' The description is built from the value the base property holds after the
            ' assignment, so a code such as MANAGED_BY becomes Managed By.
            MyBase.RelationshipCodeDescription = StrConv(MyBase.RelationshipCode.Replace("_", " "), VbStrConv.ProperCase)
        End Set
    End Property
    Public Overrides Property ReciprocalCode() As String
        Get
            Return MyBase.ReciprocalCode
        End Get
        Set(ByVal Value As String)
            MyBase.ReciprocalCode = Value
            ' The reciprocal side follows the same derivation, so MANAGES_ACCOUNT yields Manages
            ' Account.
            MyBase.ReciprocalCodeDescription = StrConv(MyBase.ReciprocalCode.Replace("_", " "), VbStrConv.ProperCase)
        End Set
    End Property
#End Region

End Class
End Namespace
