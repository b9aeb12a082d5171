' Collection contract for IApplicationOrganizationUnitAdvertisingProdDefault records, with typed
' Add, AddNew, CreateNew and Remove. Unlike the Broadcasts and Organizations collections, it
' declares no typed default Item.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitAdvertisingProdDefaults classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitAdvertisingProdDefaults
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes three Strings, so the product type is passed as text here even though the element
    ''' exposes it as an ICode.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, ProductTypeCode As String)
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault)
  End Interface
End Namespace
