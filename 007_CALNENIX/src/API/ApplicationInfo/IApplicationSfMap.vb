' Defines a named map with an id, a mapping source type and a source-of-truth code. Each code is
' offered as ICode and as String, alongside an active flag, a settable LastRunDate and read-only
' audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMap classes implement.
  ''' </summary>
  Public Interface IApplicationSfMap
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationSfMapId() As Long
    Property MapName() As String
    Property MappingSourceType() As CALNENIX.API.Core.ICode
    Property MappingSourceTypeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' ModelDetails returns IApplicationSfMapObjects. Each IApplicationSfMapObject carries
    ''' ApplicationSfMapId, the Long key of its map.
    ''' </summary>
    ReadOnly Property ModelDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjects
    Property LastRunDate() As Date
    Property SourceOfTruthCode() As CALNENIX.API.Core.ICode
    Property SourceOfTruthCodeString() As String
    Property ActiveFlag() As Boolean
  End Interface
End Namespace
