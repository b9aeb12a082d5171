' Declares the typed collection of application codes, with typed indexing, adding, creating and
' removing over IBusinessObjectCollection and no typed Fill.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCodes classes implement.
  ''' </summary>
  Public Interface IApplicationCodes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any base Item, so collection(i) returns IApplicationCode.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationCode
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCode) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationCode
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationCode
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCode)
  End Interface
End Namespace
