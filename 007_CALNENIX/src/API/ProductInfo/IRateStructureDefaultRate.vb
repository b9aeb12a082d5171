' Pairs a rate structure with a default rate code within an organization unit and subsystem, and
' exposes a read-only list of product rate codes tied to it.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the RateStructureDefaultRate classes implement.
  ''' </summary>
  Public Interface IRateStructureDefaultRate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
    Property DefaultRateCode() As CALNENIX.API.Core.ICode
    Property DefaultRateCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' DefaultRateStuctureRateFlag is a settable Boolean on this pairing.
    ''' </summary>
    Property DefaultRateStuctureRateFlag() As Boolean
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    ''' <summary>
    ''' IsProductExistsForRate is a read-only check that sits alongside Products, which exposes the
    ''' related IProductRateCodes list.
    ''' </summary>
    ReadOnly Property IsProductExistsForRate() As Boolean
    ReadOnly Property Products() As CALNENIX.API.ProductInfo.IProductRateCodes
  End Interface
End Namespace
