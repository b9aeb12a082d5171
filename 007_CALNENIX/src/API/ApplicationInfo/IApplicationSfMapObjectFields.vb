' Sets out the typed collection of field mappings. The indexer, a Long-keyed Fill, Add, AddNew,
' CreateNew and Remove are narrowed to IApplicationSfMapObjectField.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapObjectFields classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapObjectFields
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectField
    ''' <summary>
    ''' Overloads keeps any inherited Fill signatures visible beside this Long-keyed one.
    ''' </summary>
    Overloads Sub Fill(ByVal ApplicationSfMapObjectFieldId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectField) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectField
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectField
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectField)
  End Interface
End Namespace
