Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
  ''' <summary>
  ''' Collection of sub-categories under a product category.
  ''' </summary>
  <Serializable()> _
  Public Class ProductSubCategories
    Inherits CALNENIX.API.Generated.ProductInfo.ProductSubCategories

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

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

    ''' <summary>
    ''' Copies the parent category's subsystem into the Subsystem parameter of the SubCategory
    ''' property. Nothing changes when the parent is not a product category.
    ''' </summary>
    Private Sub SetSubSystem()
      'set the subsystem value for the parent product category
      If TypeOf ParentObject Is IProductCategory Then
        'If the schema collection check is not done, it will set the same to all instances.
        CType(Schema.Item("SubCategory"), CodePropertyInfo).Parameters.Item("Subsystem").Value = CType(ParentObject, IProductCategory).Subsystem
      End If
    End Sub

  End Class
End Namespace
