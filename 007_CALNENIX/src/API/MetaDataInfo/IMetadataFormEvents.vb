' A typed collection of form-event records that can be filled by key values and then edited
' through typed add, create and remove members.
Namespace API.MetaDataInfo
  ''' <summary>
  ''' The members that the MetadataFormEvents classes implement.
  ''' </summary>
  Public Interface IMetadataFormEvents
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The four filter arguments share names with properties of IMetadataFormEvent. Unlike most
    ''' sibling collections, this interface declares no typed indexer of its own.
    ''' </summary>
    Overloads Sub Fill(FormName As String, ParentForm As String, FormeventCode As String, SubmittedFlag As Boolean)
    Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetadataFormEvent) As Integer
    Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataFormEvent
    Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataFormEvent
    Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetadataFormEvent)
  End Interface
End Namespace
