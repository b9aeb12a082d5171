' Collection contract for the Base records that declares only a typed Item, AddNew and CreateNew,
' with no typed Fill, Add or Remove of its own.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitAdvertisingProdDefaultsBases classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitAdvertisingProdDefaultsBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item for callers that hold this interface type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaultsBase
  End Interface
End Namespace
