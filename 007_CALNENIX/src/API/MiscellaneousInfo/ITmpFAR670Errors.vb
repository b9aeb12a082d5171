' Declares a typed collection of ITmpFAR670Error items on top of the base business-object
' collection.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the TmpFAR670Errors classes implement.
  ''' </summary>
  Public Interface ITmpFAR670Errors
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.ITmpFAR670Error
    ''' <summary>
    ''' Add takes the typed error and returns an Integer; Remove takes the same typed item.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.ITmpFAR670Error) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.ITmpFAR670Error
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.ITmpFAR670Error
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.ITmpFAR670Error)
  End Interface
End Namespace
