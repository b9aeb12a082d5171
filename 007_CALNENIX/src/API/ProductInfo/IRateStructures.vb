' Declares the typed collection contract for IRateStructure items over IBusinessObjectCollection,
' adding a three-key Fill beside the typed indexer and member operations.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the RateStructures classes implement.
  ''' </summary>
  Public Interface IRateStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IRateStructure
    ''' <summary>
    ''' Fill takes organization, organization unit and rate structure as three separate strings, and
    ''' Overloads leaves any inherited Fill callable.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal RateStructure As String)
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IRateStructure) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IRateStructure
    Function CreateNew() As CALNENIX.API.ProductInfo.IRateStructure
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IRateStructure)
  End Interface
End Namespace
