' Typed collection contract whose items are IApplicationGdprDataColumns objects.
' IApplicationGdprDataTable.Columnes returns this collection type.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataColumnes classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataColumnes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The item type declares no members of its own. Each item therefore offers only what
    ''' IBusinessObject provides.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumns
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumns) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumns
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumns
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumns)
  End Interface
End Namespace
