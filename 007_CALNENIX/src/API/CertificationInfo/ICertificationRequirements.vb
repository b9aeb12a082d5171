' Declares the typed collection of ICertificationRequirement items, with indexed access and add,
' create and remove operations.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationRequirements classes implement.
  ''' </summary>
  Public Interface ICertificationRequirements
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Unlike the sibling collections in this namespace, this interface declares no Fill of its
    ''' own; its typed members are Item, Add, AddNew, CreateNew and Remove.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationRequirement
    Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationRequirement) As Integer
    Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationRequirement
    Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationRequirement
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationRequirement)
  End Interface
End Namespace
