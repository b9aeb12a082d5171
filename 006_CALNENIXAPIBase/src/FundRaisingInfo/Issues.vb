Namespace FundRaisingInfo
#Region " Issues "


  ''' <summary>
  ''' This class represents the Issue that will arise if there is duplicate Team name for the Event.
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  Public Class DuplicateTeamLinkIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
      MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "This Team Name already exists for this Event.")
    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues form the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      ' The key is the object Guid plus the issue type's full name. Assert passes this string to
      ' Remove, so changing the format changes which entry that call matches. BusinessObject must
      ' not be Nothing.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateTeamLinkIssue).FullName)

    End Function
    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
      ' True adds a new issue and False removes it by key. Passing Nothing throws, because neither
      ' branch checks for it.
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New DuplicateTeamLinkIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If

    End Sub
  End Class

  ''' <summary>
  ''' This class represents the Issue that will arise if there is duplicate Team name for the Chapter.
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  Public Class DuplicateTeamWithinChapterIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
      MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "This Team Name already exists for this Chapter.")
    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues form the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      ' Same key format as the other issues: Guid, then type full name, each followed by a colon.
      ' BusinessObject must not be Nothing.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateTeamWithinChapterIssue).FullName)

    End Function
    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
      ' No Nothing check, so the caller must pass an object.
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New DuplicateTeamWithinChapterIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If

    End Sub
  End Class

  ''' <summary>
  ''' This class represents the Issue that will arise if a duplicate event default mapping exists.
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  Public Class DuplicateEventDefaultMapExists
    Inherits Core.Validation.IssueBase

    ''' <summary>
    ''' Unlike the team issues, the message is supplied by the caller. It is not fixed text.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal strMessage As String)
      MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues from the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      ' With Nothing the Guid part is left empty instead of throwing. The type name still makes
      ' the key specific to this issue.
      If BusinessObject Is Nothing Then
        Return String.Format("{0}:{1}:", String.Empty, GetType(DuplicateEventDefaultMapExists).FullName)
      Else
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateEventDefaultMapExists).FullName)
      End If
    End Function

    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal strMessage As String)
      ' A Nothing object is ignored silently, so nothing is added and nothing is removed.
      If Not BusinessObject Is Nothing Then
        If Expression = True Then
          BusinessObject.ValidationIssues.Add(New DuplicateEventDefaultMapExists(BusinessObject, strMessage))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If
    End Sub
  End Class

  ''' <summary>
  ''' This class represents the Issue that will arise if a transaction amount is not defined.
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  Public Class TransactionAmountNotDefinedIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal strMessage As String)
      MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues from the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      If BusinessObject Is Nothing Then
        Return String.Format("{0}:{1}:", String.Empty, GetType(TransactionAmountNotDefinedIssue).FullName)
      Else
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TransactionAmountNotDefinedIssue).FullName)
      End If
    End Function

    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal strMessage As String)
      ' A Nothing object is ignored silently. Each call that raises the issue may carry a
      ' different message.
      If Not BusinessObject Is Nothing Then
        If Expression = True Then
          BusinessObject.ValidationIssues.Add(New TransactionAmountNotDefinedIssue(BusinessObject, strMessage))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If
    End Sub
  End Class

  ''' <summary>
  ''' This class represents the Issue that will arise if the DefaultPriceAmount is 0 whereas the DefaultTransactionExchangeAmountTypeDescCode is FIxed Price
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  Public Class DefaultPriceAmountZeroIssue
    Inherits Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
      MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Default Price can not be 0 for Fixed Price.")
    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues form the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      If BusinessObject Is Nothing Then
        Return String.Format("{0}:{1}:", String.Empty, GetType(DefaultPriceAmountZeroIssue).FullName)
      Else
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DefaultPriceAmountZeroIssue).FullName)
      End If
    End Function
    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
      ' A Nothing object is ignored. The message is fixed in the constructor, so callers pass only
      ' the condition.
      If Not BusinessObject Is Nothing Then
        If Expression = True Then
          BusinessObject.ValidationIssues.Add(New DefaultPriceAmountZeroIssue(BusinessObject))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If
    End Sub
  End Class


  ''' <summary>
  ''' This class represents the Issue that will arise if another head of household already exists
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Partial Public Class AnotherHeadOfHouseholdExistsIssue
    Inherits Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
      MyBase.New(BusinessObject, String.Empty)
      Me.Message = Message
    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues form the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String

      ' With Nothing the Guid part is left empty. This is the only difference from the usual key.
      If BusinessObject Is Nothing Then
        Return String.Format("{0}:{1}:", String.Empty, GetType(AnotherHeadOfHouseholdExistsIssue).FullName)
      Else
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AnotherHeadOfHouseholdExistsIssue).FullName)
      End If

    End Function

    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
      ' The caller's message goes to the two-argument constructor. A Nothing object is ignored.
      If Not BusinessObject Is Nothing Then
        If Expression = True Then
          BusinessObject.ValidationIssues.Add(New AnotherHeadOfHouseholdExistsIssue(BusinessObject, Message))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If
    End Sub

  End Class

  ''' <summary>
  ''' This class represents the Issue that will arise if the company has  any forecasts for the year and the user is trying to change the roll up flag from yes to no
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Partial Public Class ChangeCompanyForecastTeamRollupFlagIssue
    Inherits Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
      MyBase.New(BusinessObject, String.Empty)
      Me.Message = "The company has forecasts for the year. Do you want to change the team roll-up flag?"
    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues form the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String

      ' With Nothing the Guid part is left empty instead of throwing.
      If BusinessObject Is Nothing Then
        Return String.Format("{0}:{1}:", String.Empty, GetType(ChangeCompanyForecastTeamRollupFlagIssue).FullName)
      Else
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChangeCompanyForecastTeamRollupFlagIssue).FullName)
      End If

    End Function

    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
      ' The issue is created from the object alone, with no message argument.
      If Not BusinessObject Is Nothing Then
        If Expression = True Then
          BusinessObject.ValidationIssues.Add(New ChangeCompanyForecastTeamRollupFlagIssue(BusinessObject))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If
    End Sub

  End Class

  ''' <summary>
  ''' This class represents the Issue that will arise there is an active related company.
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Partial Public Class EndRelationshipIssue
    Inherits Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
      MyBase.New(BusinessObject, String.Empty)
      Me.Message = Message
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      ' No Nothing check here, so Nothing throws when Guid is read.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EndRelationshipIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
      ' No Nothing check, so the caller must pass an object both to raise and to clear the issue.
      If Expression Then
        BusinessObject.ValidationIssues.Add(New EndRelationshipIssue(BusinessObject, Message))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class

  ''' <summary>
  ''' This class represents the Issue that will arise if the Credit amount is greater than the invoice amount
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Partial Public Class GreaterCreditAmountIssue
    Inherits Core.Validation.YesNoIssue
    Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
      MyBase.New(BusinessObject, String.Empty)
      Me.Message = "The credit amount is greater than the invoice amount. Do you want to continue?"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      ' No Nothing check in GetKey. Assert below checks for Nothing before it calls this.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(GreaterCreditAmountIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
      ' A Nothing object is ignored, which also keeps GetKey from being called with Nothing.
      If Not BusinessObject Is Nothing Then
        If Expression Then
          BusinessObject.ValidationIssues.Add(New GreaterCreditAmountIssue(BusinessObject))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If
    End Sub
  End Class

  ''' <summary>
  ''' Asks the User if he wants to keep it or not.
  ''' </summary>
  ''' <remarks>
  ''' ''' </remarks>
  <Serializable,
  Core.ValidationIssues.ValidationIssue(Name:="ProspectAssignedToOtherSolicitorIssue", Subsystem:="FND", Caption:="Solicitor Assignment Options", Message:="You are attempting to assign a solicitor to a prospect who already has at least one current, active solicitor assigned. What do you want to do? "),
  Core.ValidationIssues.ValidationIssueOptionAttribute(Core.Validation.StandardResponseEnum.Yes, "Assign the new solicitor and end the other solicitor assignment(s). If the solicitor assignment has not started, it will be deleted rather than ended."),
  Core.ValidationIssues.ValidationIssueOptionAttribute(Core.Validation.StandardResponseEnum.No, "Do not assign the new solicitor."),
  Core.ValidationIssues.ValidationIssueOptionAttribute(Core.Validation.StandardResponseEnum.Cancel, "Assign the new solicitor but leave the other solicitor assignment(s) as current and active.")>
  Public Class ProspectAssignedToOtherSolicitorIssue
    Inherits Core.Validation.IssueBase


    ''' <summary>
    ''' Response oResponse
    ''' </summary>
    ''' <remarks></remarks>
    Dim oResponse As Core.Validation.IssueResponse

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam)

      ' Caption, message and responses are set here and override what the base constructor
      ' supplied.
      MyBase.New(BusinessObject)

      Me.Severity = Core.Validation.IssueSeverityEnum.Error
      ' ResponseRequired means the user has to choose one of the responses added below.
      Me.ResponseRequired = True
      Me.Caption = "Solicitor Assignment Options"
      ' The message embeds the prospect's name, so the text differs from the one in the class
      ' attribute.
      Me.Message = "You are attempting to assign a solicitor to prospect '" & BusinessObject.ProspectLastFirstName & "' who already has at least one current, active solicitor assigned. What do you want to do? "

      ' Yes is the default response. The option texts repeat those in the class attributes, so
      ' change both together.
      oResponse = New Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Yes, Nothing, "Assign the new solicitor and end the other solicitor assignment(s). If the solicitor assignment has not started, it will be deleted rather than ended.")
      Me.Responses.Add(oResponse)
      Me.Responses.DefaultResponse = oResponse

      ' Cancel here means assign the new solicitor and keep the existing ones. Handlers must read
      ' it that way, not as an abort. Responses are added in the order Yes, Cancel, No.
      oResponse = New Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Cancel, Nothing, "Assign the new solicitor but leave the other solicitor assignment(s) as current and active.")
      Me.Responses.Add(oResponse)

      oResponse = New Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.No, Nothing, "Do not assign the new solicitor.")
      Me.Responses.Add(oResponse)

    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues form the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      ' Nothing yields an empty key instead of an exception.
      If Not BusinessObject Is Nothing Then
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProspectAssignedToOtherSolicitorIssue).FullName)
      Else
        Return String.Empty
      End If

    End Function

    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
      If Not BusinessObject Is Nothing Then
        If Expression = True Then
          ' CType throws InvalidCastException unless the object implements
          ' IFundRaisingCustomerSolicitorTeam.
          BusinessObject.ValidationIssues.Add(New ProspectAssignedToOtherSolicitorIssue(CType(BusinessObject, CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam)))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If

    End Sub

  End Class

  ''' <summary>
  ''' Asks the User if he wants to keep it or not.
  ''' </summary>
  ''' <remarks>
  ''' ''' </remarks>
  <Serializable()>
  Public Class DuplicateTeamAssignedtoSameSolicitorIssue
    Inherits Core.Validation.IssueBase


    ''' <summary>
    ''' Response oResponse
    ''' </summary>
    ''' <remarks></remarks>
    Dim oResponse As Core.Validation.IssueResponse

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam, ByVal StrTeam As String)

      MyBase.New(BusinessObject)

      Me.Severity = Core.Validation.IssueSeverityEnum.Error
      Me.ResponseRequired = True
      Me.Caption = "Solicitor Assignment Issue"
      ' StrTeam is inserted into the message as given.
      Me.Message = "Team " & StrTeam & " is  already assigned to Solicitor. Do you want to proceed?"

      ' Yes is the default response and No is the only alternative.
      oResponse = New Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Yes, Nothing, "Yes")
      Me.Responses.Add(oResponse)
      Me.Responses.DefaultResponse = oResponse

      oResponse = New Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.No, Nothing, "No")
      Me.Responses.Add(oResponse)


    End Sub

    ''' <summary>
    ''' This method returns the key string for the Issue. This can be used to remove the Issues form the BusinessObject
    ''' </summary>
    ''' <param name="BusinessObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
      If Not BusinessObject Is Nothing Then
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateTeamAssignedtoSameSolicitorIssue).FullName)
      Else
        Return String.Empty
      End If

    End Function

    ''' <summary>
    ''' This method can be used to Raise/remove the Issue. 
    ''' </summary>
    ''' <param name="Expression">If this expression is true, then the method adds the issue in the issue collection,. If this expression is false, then it removes the issue from the Issue collection.</param>
    ''' <remarks></remarks>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strTeam As String)
      If Not BusinessObject Is Nothing Then
        If Expression = True Then
          ' CType throws InvalidCastException unless the object implements
          ' IFundRaisingCustomerSolicitorTeam.
          BusinessObject.ValidationIssues.Add(New DuplicateTeamAssignedtoSameSolicitorIssue(CType(BusinessObject, CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam), strTeam))
        Else
          BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
      End If

    End Sub


  End Class

  ''' <summary>
  ''' This class represents the Issue that will arise if the business rules for the related company - solicitor team is violated.
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Public Class InvalidSolicitorTeamIssue

    Inherits Core.Validation.IssueBase

    Public Sub New(ByRef BusinessObject As Core.IBusinessObject, ByVal pstrMessage As String)
      ' The two arguments left out take the base constructor's optional defaults.
      MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error,,, pstrMessage)
    End Sub

    Public Shared Function GetKey(ByRef BusinessObject As Core.IBusinessObject) As String
      ' BusinessObject must not be Nothing, because Guid is read directly.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSolicitorTeamIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal strMessage As String)
      ' No Nothing check, so the caller must pass an object both to raise and to clear the issue.
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidSolicitorTeamIssue(BusinessObject, strMessage))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
  End Class

#End Region

End Namespace
