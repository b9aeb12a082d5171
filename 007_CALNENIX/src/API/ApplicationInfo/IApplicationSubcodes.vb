' Collection contract for IApplicationSubcode items that inherits IBusinessObjectCollection. It
' redeclares the default indexer, Add, AddNew, CreateNew and Remove with the subcode type, and
' declares no Fill overload of its own.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSubcodes classes implement.
  ''' </summary>
  Public Interface IApplicationSubcodes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSubcode
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSubcode) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSubcode
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSubcode
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSubcode)
  End Interface
End Namespace
