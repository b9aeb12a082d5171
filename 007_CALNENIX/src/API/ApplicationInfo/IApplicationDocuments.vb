' Declares the typed collection of documents with typed add, create and remove members, and it
' declares no typed Item or Fill, so this interface gives no typed indexer.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationDocuments classes implement.
  ''' </summary>
  Public Interface IApplicationDocuments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationDocument) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationDocument
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationDocument
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationDocument)
  End Interface
End Namespace
