' Collection of default rates for rate structures that adds nothing to its generated base. Its
' constructors only forward their arguments, whether that is serialized state, an organization
' context, or a name with a parent business object.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interface
Imports CALNENIX.Enumerations
Imports CALNENIX.CommunicationLayer.BusinessMessaging
Imports CALNENIX.API.Interfaces.Lookup
Imports CALNENIX.API.Interfaces.Session

Namespace ProductInfo
  <Serializable()> _
  Public Class RateStructureDefaultRates
    Inherits CALNENIX.API.Generated.ProductInfo.RateStructureDefaultRates

#Region " Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor initializes the organization context of the collection
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      ' Unlike RateStructures, this constructor does not fill the collection; only the base
      ' receives the two ids.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

  End Class
End Namespace
