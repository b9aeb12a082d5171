' Describes one table entry in the data table set. It records the table name, an action code, a
' report flag, the names of its two customer id columns, audit fields, and its column collection.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataTable classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataTable
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationGdprDataTableId() As String
    Property TableName() As String
    Property ActionCode() As String
    ''' <summary>
    ''' IncludeInReportFlag is a String, not a Boolean, so callers compare text values.
    ''' </summary>
    Property IncludeInReportFlag() As String
    ''' <summary>
    ''' McidColumnName and ScidColumnName hold column names as text, not the id values themselves.
    ''' </summary>
    Property McidColumnName() As String
    Property ScidColumnName() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As String
    ''' <summary>
    ''' Columnes returns IApplicationGdprDataColumnes. Its items declare no members beyond
    ''' IBusinessObject.
    ''' </summary>
    ReadOnly Property Columnes() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumnes
  End Interface
End Namespace
