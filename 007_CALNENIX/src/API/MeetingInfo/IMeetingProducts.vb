' Declares the typed collection contract for IMeetingProduct items, loaded by product id, plus a
' registrant query that returns raw data.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingProducts classes implement.
  ''' </summary>
  Public Interface IMeetingProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingProduct
    Overloads Sub Fill(ByVal ProductId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingProduct
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingProduct)
    ''' <summary>
    ''' Returns an untyped System.Data.DataSet rather than IMeetingProduct items, and takes the
    ''' product id as Int64, the same type as Long.
    ''' </summary>
    Function GetRegistrants(ByVal ProductId As Int64, ByVal LineStatus As String, ByVal ShowBadges As Boolean) As DataSet
  End Interface
End Namespace
