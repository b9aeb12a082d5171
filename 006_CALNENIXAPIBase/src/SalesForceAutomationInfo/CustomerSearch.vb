' Extends the generated territory/sales-rep goal record and declares the validation issue types
' that business objects raise and clear. The goal record fills its keys from whichever parent owns
' it. It checks the sales rep id whenever that id is set, and checks the date range in Validate.
' Each issue class pairs an error message with a key made of the object's Guid and the issue
' type's full name. Its Assert(True) adds the issue to the object's ValidationIssues, and
' Assert(False) removes it by that key. When the parent is a sales rep, BuildRow's id assignment
' passes through the checked setter.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.SettingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.Enumerations

Namespace SalesForceAutomationInfo


#Region "Implementation"

    ''' <summary>
    ''' Goal record whose organization, territory and sales rep keys follow its parent object; every
    ''' constructor only forwards to the generated base.
    ''' </summary>
    <Serializable()> _
    Public Class SalesForceAutomationSalesTerritorySalesRepGoal
        Inherits CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritorySalesRepGoal

#Region "Generated Code"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        ''' <summary>
        ''' The getter is the base value; the setter stores the value, then decides whether to keep
        ''' it or to reset it to 0 and raise SalesRepInvalidIssue.
        ''' </summary>
        Public Overrides Property SalesRepId() As Int64
            Get
                Return MyBase.SalesRepId
            End Get
            Set(ByVal Value As Int64)
                MyBase.SalesRepId = Value

                ' Clears any issue left from an earlier assignment, so a valid new id never
                ' carries a stale error.
                SalesRepInvalidIssue.Assert(False, Me)


                ' The rep is unusable when no territory-rep info is found, or when that info has
                ' an end date earlier than today's server date. Date.MinValue means no end date,
                ' so it never expires. An end date equal to today still passes. Example: an end
                ' date one day before today enters this branch.
                If SFASalesTerritorySalesRepInfo Is Nothing OrElse _
                    (Not (SFASalesTerritorySalesRepInfo.EndDate = Date.MinValue) AndAlso _
                    SFASalesTerritorySalesRepInfo.EndDate < [Global].App.ServerDateTime.Date) Then

                    ' An unusable rep is still accepted when the parent is the sales rep itself
                    ' and its id equals the stored one, which is what BuildRow produces; no
                    ' parent, a parent of another type, or a different id all fall through to
                    ' rejection.
                    If ParentObject Is Nothing OrElse _
                      Not TypeOf (ParentObject) Is CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep OrElse _
                      DirectCast(ParentObject, CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep).SalesForceAutomationSalesRepId <> SalesRepId Then

                        ' Raises the issue, then stores 0 through the base setter, which bypasses
                        ' this override, so the rejected id is dropped without re-running the
                        ' check. Example: setting 42 under a territory parent with no info leaves
                        ' SalesRepId at 0 with the issue recorded.
                        SalesRepInvalidIssue.Assert(True, Me)
                        MyBase.SalesRepId = 0
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Copies key fields from the parent after the base row setup; with no parent, or a parent
        ''' that is neither a territory nor a sales rep, no keys are copied here.
        ''' </summary>
        Protected Overrides Sub BuildRow()

            MyBase.BuildRow()

            If Not ParentObject Is Nothing Then '... always set the keys
                If TypeOf (ParentObject) Is CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory Then
                    ' A territory parent supplies organization, organization unit and territory,
                    ' but not a sales rep id.
                    With DirectCast(ParentObject, CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)
                        OrganizationId = .OrganizationId
                        OrganizationUnitId = .OrganizationUnitId
                        SalesTerritory = .SalesTerritory
                    End With
                ElseIf TypeOf (ParentObject) Is CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep Then
                    With DirectCast(ParentObject, CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
                        OrganizationId = .OrganizationId
                        OrganizationUnitId = .OrganizationUnitId
                        ' Goes through the overridden SalesRepId setter, so the rep check runs
                        ' here too; because the parent is this rep and the ids now match, the
                        ' value is never reset to 0.
                        SalesRepId = .SalesForceAutomationSalesRepId
                    End With
                End If
            End If

        End Sub

        ''' <summary>
        ''' Clears the date issue before checking, so correcting the dates removes one raised by an
        ''' earlier validation; base validation runs afterwards.
        ''' </summary>
        Public Overrides Sub Validate()

            'if End Date is not nothing or as specified by the user
            'the End Date should be greater than the Begin Date
            BeginAndEndDateIssue.Assert(False, Me)


            ' An EndDate of Date.MinValue counts as no end date and is never flagged; otherwise
            ' only an end strictly before the begin fails, so equal dates pass. Example: an end
            ' one day before the begin raises the issue.
            If (EndDate <> Date.MinValue) AndAlso _
              EndDate < BeginDate Then
                BeginAndEndDateIssue.Assert(True, Me)
            End If

            MyBase.Validate()

        End Sub

    End Class

#End Region

End Namespace

Namespace SalesForceAutomationInfo

#Region "Issues"

    ''' <summary>
    ''' Error-severity issue with a fixed message, raised and cleared through Assert.
    ''' </summary>
    <Serializable()> _
  Public Class SalesRepAssignedInOrdersForSubsystemIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The subsystem cannot be updated. The sales rep associated with this subsystem has been assigned to an order.")
        End Sub

        ''' <summary>
        ''' Shadows the base GetKey. The key is the Guid and this type's full name, each followed by
        ''' a colon, so different issue types on one object get different keys.
        ''' </summary>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SalesRepAssignedInOrdersForSubsystemIssue).FullName)
        End Function

        ''' <summary>
        ''' Callers pass the failing condition: True adds a new issue instance, False removes this
        ''' type's issue for the object by key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SalesRepAssignedInOrdersForSubsystemIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace

Namespace SalesForceAutomationInfo

#Region "Issues"

    ''' <summary>
    ''' Fixed-message error raised by the goal record's Validate when the end date is before the
    ''' begin date.
    ''' </summary>
    <Serializable()> _
  Public Class BeginAndEndDateIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "End Date must be greater than the Begin Date.")
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BeginAndEndDateIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the issue and False removes it by the Guid-and-type key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BeginAndEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace

Namespace SalesForceAutomationInfo

#Region "Issues"

    ''' <summary>
    ''' Error issue whose text comes from the caller, so one type can carry different messages.
    ''' </summary>
    <Serializable()> _
  Public Class BeginAndEndDateOverlapIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
        End Sub

        ''' <summary>
        ''' The message is not part of the key, so each object has one key for this type whatever
        ''' text was used.
        ''' </summary>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BeginAndEndDateOverlapIssue).FullName)
        End Function

        ''' <summary>
        ''' Assert(False) ignores strMessage and removes this type's issue by key regardless of the
        ''' text it was raised with.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BeginAndEndDateOverlapIssue(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace

Namespace SalesForceAutomationInfo

#Region "Issues"

    ''' <summary>
    ''' Caller-supplied message issue with the same add/remove-by-key behavior; the key ignores the
    ''' message.
    ''' </summary>
    <Serializable()> _
  Public Class PropertyChangeInvalidIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PropertyChangeInvalidIssue).FullName)
        End Function

        ''' <summary>
        ''' strMessage is only used when Expression is True.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PropertyChangeInvalidIssue(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace

Namespace SalesForceAutomationInfo

#Region "Issues"

    ''' <summary>
    ''' Caller-supplied message issue; as with the other message-taking types, clearing does not
    ''' depend on the message.
    ''' </summary>
    <Serializable()> _
  Public Class InvalidPropertyValueIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
            MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, strMessage)
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPropertyValueIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds an issue with the given text; False removes by the Guid-and-type key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal strMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidPropertyValueIssue(BusinessObject, strMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace

Namespace SalesForceAutomationInfo

#Region "Issues"

    ''' <summary>
    ''' Fixed-message error that the goal record's SalesRepId setter clears on every assignment and
    ''' raises when it resets the id to 0.
    ''' </summary>
    <Serializable()> _
  Public Class SalesRepInvalidIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The sales rep selected either does not exist or is inactive")
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SalesRepInvalidIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SalesRepInvalidIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace

Namespace SalesForceAutomationInfo

#Region "Issues"

    ''' <summary>
    ''' Fixed-message error for a duplicate active subsystem record for a sales rep.
    ''' </summary>
    <Serializable()> _
  Public Class DuplicateSubsystemForSalesRepIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "An active record exists for this sales rep with the specified subsystem. Duplicate entries are not allowed")
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateSubsystemForSalesRepIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the issue; False removes it by key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateSubsystemForSalesRepIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace

Namespace SalesForceAutomationInfo

#Region "Issues"

    ''' <summary>
    ''' Fixed-message error about a sales territory that cannot be assigned at this level.
    ''' </summary>
    <Serializable()> _
  Public Class CurrentParentSalesTerritoryIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The selected sales territory is either Inactive or Invalid at this level and cannot be assigned")
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CurrentParentSalesTerritoryIssue).FullName)
        End Function

        ''' <summary>
        ''' True adds the issue; False removes this object's issue of this type by key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CurrentParentSalesTerritoryIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

End Namespace
