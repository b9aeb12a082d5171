' Sets out the typed collection of object defaults, typing Fill, Add, AddNew, CreateNew and
' Remove. No indexer is shadowed, so indexing yields the base collection's item type.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapObjectDefaults classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapObjectDefaults
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill is keyed by a Long ApplicationSfMapObjectDefaultId.
    ''' </summary>
    Overloads Sub Fill(ByVal ApplicationSfMapObjectDefaultId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefault)
  End Interface
End Namespace
