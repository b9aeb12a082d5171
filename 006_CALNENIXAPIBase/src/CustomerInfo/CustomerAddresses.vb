' Serializable customer address collection whose constructors all forward their arguments
' unchanged to the generated base class, adding no behaviour of its own.
Imports System.Runtime.Serialization

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerAddresses
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAddresses

#Region " Constructors and Dispose "

    ''' <summary>
    ''' Deserialization constructor needed by the Serializable type; info and context go straight to
    ''' the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub
#End Region

  End Class
End Namespace
