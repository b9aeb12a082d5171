' Typed collection of merge column pairs, narrowing the base collection's members to
' ICustomerDuplicateMergeColumn.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateMergeColumns classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateMergeColumns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn
    ''' <summary>
    ''' Fill takes the table name and both column names as Strings. These match what a merge column
    ''' exposes as TableName, MasterCustomerColumnString and SubCustomerColumnString.
    ''' </summary>
    Overloads Sub Fill(ByVal TableName As String, ByVal MasterCustomerColumn As String, ByVal SubCustomerColumn As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMergeColumn)
  End Interface
End Namespace
