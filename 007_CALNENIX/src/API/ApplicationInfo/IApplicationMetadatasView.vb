' Typed collection contract whose items are IApplicationMetadataView records.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationMetadatasView classes implement.
  ''' </summary>
  Public Interface IApplicationMetadatasView
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows returns IApplicationMetadataView from collection(i). AddNew and
    ''' CreateNew each return a new typed view.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationMetadataView
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationMetadataView) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationMetadataView
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationMetadataView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationMetadataView)
  End Interface
End Namespace
