' Sets out the typed collection of postal-code records. Add, AddNew, CreateNew, Remove and the
' default indexer are narrowed to IApplicationPostalCode.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationPostalCodes classes implement.
  ''' </summary>
  Public Interface IApplicationPostalCodes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes a postal code and a city. Overloads is hide-by-signature, so inherited Fill
    ''' signatures stay callable beside this one.
    ''' </summary>
    Overloads Sub Fill(ByVal PostalCode As String, ByVal City As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationPostalCode) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationPostalCode
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationPostalCode
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationPostalCode)
    ''' <summary>
    ''' Although it is declared last, this is the default property, so coll(i) yields
    ''' IApplicationPostalCode directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.ApplicationInfo.IApplicationPostalCode
  End Interface
End Namespace
