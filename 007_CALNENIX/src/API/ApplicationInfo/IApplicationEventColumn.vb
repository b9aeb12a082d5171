' Defines the contract for one event column record. It holds a column key, table name, column name
' and test data under ICode event and subsystem codes, with add audit fields only.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventColumn classes implement.
  ''' </summary>
  Public Interface IApplicationEventColumn
    Inherits CALNENIX.API.Core.IBusinessObject
    Property EventCode() As CALNENIX.API.Core.ICode
    Property ColumnKey() As String
    Property TableName() As String
    Property ColumnName() As String
    Property TestData() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    Property Subsystem() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
