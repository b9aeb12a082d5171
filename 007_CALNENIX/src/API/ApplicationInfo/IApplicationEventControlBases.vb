' Declares the typed collection of event control bases, filled by subsystem and event code
' strings, with typed add, create and remove members and no typed indexer.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventControlBases classes implement.
  ''' </summary>
  Public Interface IApplicationEventControlBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Unlike the event controls collection, this Fill takes no organization arguments.
    ''' </summary>
    Overloads Sub Fill(ByVal Subsystem As String, ByVal EventCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventControlBase) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventControlBase
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventControlBase
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventControlBase)
  End Interface
End Namespace
