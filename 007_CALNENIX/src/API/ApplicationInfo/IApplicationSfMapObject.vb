' Defines one object mapping within a map, tied to it by ApplicationSfMapId. Paired members such
' as PersonifyObjectName and SalesforceObjectName, their filters, match fields, constants and
' delete rules describe the two sides. Child collections hold field mappings, default values and
' delete rules. MoveSortOrderUp and MoveSortOrderDown sit beside a settable DisplayOrder.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapObject classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapObject
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationSfMapObjectId() As Long
    Property ApplicationSfMapId() As Long
    Property ObjectSyncTypeCode() As CALNENIX.API.Core.ICode
    Property PersonifyObjectName() As String
    Property SalesforceObjectName() As String
    Property PersonifyObjectFilter() As String
    Property SalesforceObjectFilter() As String
    Property ActiveFlag() As Boolean
    Property DisplayOrder() As Integer
    Property Comment() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FieldDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectFields
    ReadOnly Property PersonifyDefaultDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults
    ''' <summary>
    ''' ConstantPersonify and ConstantSalesforce are read-only strings and cannot be assigned
    ''' through this interface.
    ''' </summary>
    ReadOnly Property ConstantPersonify() As String
    ReadOnly Property ConstantSalesforce() As String
    Property ObjectMapName() As String
    ''' <summary>
    ''' Three properties return IApplicationSfMapObjectDefaults: PersonifyDefaultDetails,
    ''' SalesforceDefaultDetails and DefaultDetails.
    ''' </summary>
    ReadOnly Property SalesforceDefaultDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults
    ReadOnly Property DefaultDetails() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDefaults
    ReadOnly Property DeleteRules() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDeletes
    ''' <summary>
    ''' PersonifyDeleteRule and SalesforceDeleteRule each return a single
    ''' IApplicationSfMapObjectDelete, beside the DeleteRules collection of the same item type.
    ''' </summary>
    ReadOnly Property PersonifyDeleteRule() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete
    ReadOnly Property SalesforceDeleteRule() As CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectDelete
    Property PersonifyMatchField() As String
    Property SalesforceMatchField() As String
    ''' <summary>
    ''' MatchingActiveFlag is settable separately from ActiveFlag above.
    ''' </summary>
    Property MatchingActiveFlag() As Boolean
    Property ObjectRelationshipType() As String
    Property ObjectRelationshipCode() As String
    Property ObjectReciprocalCode() As String
    ''' <summary>
    ''' These take no arguments and act on this object. The same pair is declared on
    ''' IApplicationSfMapObjectDefault and IApplicationSfMapObjectField.
    ''' </summary>
    Sub MoveSortOrderUp()
    Sub MoveSortOrderDown()
  End Interface
End Namespace
