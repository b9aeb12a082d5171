' Describes one product search result row as read-only product, naming, availability and
' description fields. Category and keyword values are exposed singly and also as list strings that
' callers can set.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the CalmedorWebSearchproductView classes implement.
  ''' </summary>
  Public Interface ICalmedorWebSearchproductView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as the Long used for ProductId in the membership and subscription
    ''' views.
    ''' </summary>
    ReadOnly Property ProductId() As Int64
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ShortName() As String
    ReadOnly Property LongName() As String
    ReadOnly Property AvailableDate() As Date
    ReadOnly Property WebShortDescription() As String
    ReadOnly Property LanguageShort() As String
    ReadOnly Property Category() As CALNENIX.API.Core.ICode
    ReadOnly Property Keyword() As String
    ''' <summary>
    ''' CategoryList and KeywordList are the only members here with setters; every other property is
    ''' read-only.
    ''' </summary>
    Property CategoryList() As String
    Property KeywordList() As String
  End Interface
End Namespace
