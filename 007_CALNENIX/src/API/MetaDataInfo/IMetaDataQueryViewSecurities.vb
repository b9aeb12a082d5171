' Declares the typed collection of query-view security rows. Fill loads it by four keys, and the
' list members use IMetaDataQueryViewSecurity.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetaDataQueryViewSecurities classes implement.
  ''' </summary>
  Public Interface IMetaDataQueryViewSecurities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity
    ''' <summary>
    ''' The four Fill arguments match the row's settable OrganizationId, OrganizationUnitId,
    ''' UserGroup and ViewName properties.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, UserGroup As String, ViewName As String)
    Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity
    Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity)
  End Interface
End Namespace
