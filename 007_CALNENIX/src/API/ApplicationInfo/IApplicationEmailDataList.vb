' Declares the typed list of stored email records with typed indexing, adding, creating and
' removing over IBusinessObjectCollection and no typed Fill.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEmailDataList classes implement.
  ''' </summary>
  Public Interface IApplicationEmailDataList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write list(i) to get an IApplicationEmailData.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationEmailData
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEmailData) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEmailData
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEmailData
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEmailData)
  End Interface
End Namespace
