' Packs the outcome of one save or delete into an immutable value: the constructor takes every
' part at once and the read-only properties hand them back unchanged, so callers read the flags,
' the texts and the Messages document from one place.
Namespace Global.Milerel.DataServices.Common.MilerelAPIIntegration

  ''' <summary>
  ''' Outcome of saving or deleting an entity: the entity as saved, flags and texts for validation
  ''' issues and errors, and Messages, an XML document with Exceptions and ValidationIssues.
  ''' </summary>
  Public Class SaveEntityReturnType
    Public ReadOnly Property Entity As Interfaces.BusinessEntity
    Public ReadOnly Property BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection
    Public ReadOnly Property HasValidationIssues As Boolean
    Public ReadOnly Property HasError As Boolean
    Public ReadOnly Property EntityGUID As String
    Public ReadOnly Property ValidationIssueMessage As String
    Public ReadOnly Property ErrorMessage As String
    Public ReadOnly Property ResponseMessage As String
    Public ReadOnly Property Messages As XDocument

    ''' <summary>
    ''' Stores each argument as given with no cross-checks, so a caller must keep HasError
    ''' consistent with ErrorMessage and HasValidationIssues consistent with ValidationIssueMessage;
    ''' read-only auto-properties can be set only here.
    ''' </summary>
    Public Sub New(ByVal Entity As Interfaces.BusinessEntity, ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection,
                   ByVal HasValidationIssues As Boolean, ByVal HasError As Boolean, ByVal EntityGUID As String,
                   ByVal ValidationIssueMessage As String, ByVal ErrorMessage As String, ByVal ResponseMessage As String, ByVal Messages As XDocument)
      Me.Entity = Entity
      Me.BusinessObjectCollection = BusinessObjectCollection
      Me.HasValidationIssues = HasValidationIssues
      Me.HasError = HasError
      Me.EntityGUID = EntityGUID
      Me.ValidationIssueMessage = ValidationIssueMessage
      Me.ErrorMessage = ErrorMessage
      Me.ResponseMessage = ResponseMessage
      Me.Messages = Messages
    End Sub
  End Class

End Namespace
