' Typed collection contract for IApplicationNextNumber items, built on IBusinessObjectCollection.
' Its Fill selects by a table name and a column name rather than by organization keys.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationNextNumbers classes implement.
  ''' </summary>
  Public Interface IApplicationNextNumbers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so only callers that hold this interface type get the
    ''' typed element back.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationNextNumber
    Overloads Sub Fill(TableName As String, ColumnName As String)
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationNextNumber) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationNextNumber
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationNextNumber
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationNextNumber)
  End Interface
End Namespace
