' Serializable customer address detail structure collection that adds only constructors, each
' passing its arguments unchanged to the generated base class.
#Region " Imports "

Imports System.Runtime.Serialization

#End Region

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerAddressDetailStructures
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAddressDetailStructures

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
