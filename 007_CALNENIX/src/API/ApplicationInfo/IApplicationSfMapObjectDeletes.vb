' Sets out the typed collection of delete rules. The indexer, a Long-keyed Fill, Add, AddNew,
' CreateNew and Remove are narrowed to IApplicationSfMapObjectDelete.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapObjectDeletes classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapObjectDeletes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer name, so an index returns IApplicationSfMapObjectDelete.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete
    Overloads Sub Fill(ByVal ApplicationSfMapObjectDeleteId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete)
  End Interface
End Namespace
