' Typed collection contract whose items are IApplicationLetterColumn records. It can be filled by
' view name and column key.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationLetterColumns classes implement.
  ''' </summary>
  Public Interface IApplicationLetterColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationLetterColumn
    ''' <summary>
    ''' Fill's two arguments match the ViewName and ColumnKey properties of the item contract.
    ''' </summary>
    Overloads Sub Fill(ByVal ViewName As String, ByVal ColumnKey As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationLetterColumn) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationLetterColumn
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationLetterColumn
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationLetterColumn)
  End Interface
End Namespace
