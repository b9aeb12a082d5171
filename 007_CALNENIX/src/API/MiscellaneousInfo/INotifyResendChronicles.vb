' Declares a typed collection of INotifyResendChronicle items on top of the base business-object
' collection. It adds a Fill that takes a single Long resend key.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the NotifyResendChronicles classes implement.
  ''' </summary>
  Public Interface INotifyResendChronicles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write chronicles(i). Shadows hides every base Item by name, so indexing
    ''' through this interface returns INotifyResendChronicle without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.INotifyResendChronicle
    Overloads Sub Fill(ByVal ResendId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.INotifyResendChronicle) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.INotifyResendChronicle
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.INotifyResendChronicle
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.INotifyResendChronicle)
  End Interface
End Namespace
