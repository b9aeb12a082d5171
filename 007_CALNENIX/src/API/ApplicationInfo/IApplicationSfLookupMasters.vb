' Sets out the typed collection of lookup masters. The indexer, Add, AddNew, CreateNew and Remove
' all use IApplicationSfLookupMaster, and Fill is keyed by a Long.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfLookupMasters classes implement.
  ''' </summary>
  Public Interface IApplicationSfLookupMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster
    ''' <summary>
    ''' Fill takes an ApplicationSfLookupMasterId, and Overloads keeps inherited Fill signatures
    ''' visible beside it.
    ''' </summary>
    Overloads Sub Fill(ApplicationSfLookupMasterId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster)
  End Interface
End Namespace
