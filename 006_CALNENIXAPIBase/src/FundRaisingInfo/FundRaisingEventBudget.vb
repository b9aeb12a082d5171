' Budget business object that links a fund raising event detail to a budget template and keeps its
' budget detail lines in step with that template. Assigning a template Id removes the lines that
' came from the previous template. It then copies in one line per account of the new template,
' carrying over each account's required flag. Validate and OnFillComplete lock the template and
' event fields once they are set. Validate also flags a new budget whose event already has a
' stored budget.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

<Serializable()> _
Public Class FundRaisingEventBudget
    Inherits Generated.FundRaisingInfo.FundRaisingEventBudget

#Region " Constructors "

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    ''' <summary>
    ''' LinkEventtoBudget is raised only for an Added budget whose event detail already has a stored
    ''' budget; in every other case Assert receives False and the issue is cleared.
    ''' </summary>
    Public Overrides Sub Validate()
        Dim _Result As Boolean = False 'Aready apply or has not Event associated with  this budget
        MyBase.Validate()
        ' In effect the template field becomes read-only as soon as a non-zero template Id is
        ' present.
        If Me.FundRaisingEventBudgetTemplateId <> 0 Then
            If Me.FundRaisingEventDetailId.ToString <> Nothing Then
                Me.ReadOnly("FundRaisingEventBudgetTemplateId") = True
            End If
        End If
        If Me.FundRaisingEventDetailId <> 0 Then
            If Me.FundRaisingEventBudgetTemplateId.ToString <> Nothing Then
                ' Example: a new budget for event detail 12, when another budget for 12 is already
                ' stored, sets _Result to True. An existing budget, or a new one with no stored
                ' match, instead locks the event detail field.
                If Me.CheckRecordExists(Me.FundRaisingEventDetailId) = True AndAlso Me.SourceRow.RowState = DataRowState.Added Then
                    _Result = True
                Else
                    Me.ReadOnly("FundRaisingEventDetailId") = True
                End If
            End If
        End If

        LinkEventtoBudget.Assert(_Result, Me)
    End Sub


    ''' <summary>
    ''' Applies the same field locks as Validate after loading, without the duplicate-event query.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        If Me.FundRaisingEventBudgetTemplateId <> 0 Then
            If Me.FundRaisingEventDetailId.ToString <> Nothing Then
                Me.ReadOnly("FundRaisingEventBudgetTemplateId") = True
            End If
        End If
        If Me.FundRaisingEventDetailId <> 0 Then
            If Me.FundRaisingEventBudgetTemplateId.ToString <> Nothing Then
                Me.ReadOnly("FundRaisingEventDetailId") = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the line that matches both the budget Id and the account. An optional line is
    ''' removed and True is returned, while a required line stays and raises
    ''' DeleteEventBudgetDetail. No match returns False and clears the issue. With no detail
    ''' collection, nothing is asserted.
    ''' </summary>
    Public Overrides Function DeleteBudgetDetail(BudgetID As Long, BudgetAccount As String) As Boolean
        Dim _Return As Boolean
        If Me.EventBudgetDetails IsNot Nothing Then
            Dim _Result As Boolean
            Dim oConditions As New Collections.Specialized.ListDictionary
            Dim oResult As Core.IBusinessObject
            _Result = False
            With oConditions
                .Add("FundRaisingEventBudgetId", BudgetID)
                .Add("FundRaisingEventAccount", BudgetAccount)
            End With
            oResult = Me.EventBudgetDetails.FindObject(oConditions)
            If oResult IsNot Nothing Then
                If DirectCast(oResult, IFundRaisingEventBudgetDetail).RequiredItemFlag = False Then
                    Me.EventBudgetDetails.Remove(DirectCast(oResult, IFundRaisingEventBudgetDetail))
                    _Return = True
                Else
                    _Result = True
                End If
            End If
            DeleteEventBudgetDetail.Assert(_Result, Me)
        End If
        Return _Return
    End Function

    ''' <summary>
    ''' True only for a non-zero template Id; with Id 0 the getter falls through and returns the
    ''' Boolean default, False.
    ''' </summary>
    Public Overrides ReadOnly Property AllowEditBudgetTemplate As Boolean
        Get
            If Me.FundRaisingEventBudgetTemplateId <> 0 Then
                If Me.FundRaisingEventBudgetTemplateId.ToString <> Nothing Then
                    Return True
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Expenses can be added only once at least one budget detail line exists; a missing collection
    ''' counts as none.
    ''' </summary>
    Public Overrides ReadOnly Property CanAddExpense As Boolean
        Get
            Dim resul As Boolean = False
            If Me.EventBudgetDetails IsNot Nothing Then
                If Me.EventBudgetDetails.Count > 0 Then
                    resul = True
                End If
            End If
            Return resul
        End Get
    End Property

    ''' <summary>
    ''' Setting the Id drives the template import, even when the same value is assigned again. Going
    ''' from 3 to 7 removes template 3's accounts and adds template 7's, while going from 7 to 0
    ''' only removes template 7's accounts.
    ''' </summary>
    Public Overrides Property FundRaisingEventBudgetTemplateId As Long
        Get
            Return MyBase.FundRaisingEventBudgetTemplateId
        End Get
        Set(value As Long)
            ' The old value must be read before the base setter runs, or the previous template's
            ' accounts could not be found for removal.
            Dim _OldValue As Long = MyBase.FundRaisingEventBudgetTemplateId
            MyBase.FundRaisingEventBudgetTemplateId = value
            Dim _IsImport As Boolean
            If MyBase.FundRaisingEventBudgetTemplateId <> 0 Then
                _IsImport = True
            Else
                _IsImport = False
            End If
            ImportAndDeleteTemplateAccounts(_IsImport, _OldValue)
        End Set
    End Property

    ''' <summary>
    ''' Queries stored budgets filtered by the event detail Id and returns True when any row comes
    ''' back.
    ''' </summary>
    Private Function CheckRecordExists(EventDetailID As Long) As Boolean
        Dim _Result As Boolean = False
        Dim oFundRaisingEventBudgets As IFundRaisingEventBudgets = _
                    DirectCast(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventBudgets"), IFundRaisingEventBudgets)

        With oFundRaisingEventBudgets
            .Filter.Add("FundRaisingEventDetailId", CStr(EventDetailID))
            .Fill()
        End With
        If Not oFundRaisingEventBudgets Is Nothing Then
            If oFundRaisingEventBudgets.Count > 0 Then
                _Result = True
            End If
        End If
        Return _Result
    End Function

    ''' <summary>
    ''' The old template's lines are always removed first, so switching templates does not leave
    ''' accounts from both; import happens only for a non-zero new Id.
    ''' </summary>
    Private Sub ImportAndDeleteTemplateAccounts(IsImport As Boolean, OldTemplateID As Long)
        If IsImport Then
            DeleteAccounts(OldTemplateID)
            Dim oFundRaisingEventBudgetTemplateDetails As IFundRaisingEventBudgetTemplateDetails = _
                        DirectCast(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventBudgetTemplateDetails"), IFundRaisingEventBudgetTemplateDetails)
            With oFundRaisingEventBudgetTemplateDetails
                .Filter.Add("FundRaisingEventBudgetTemplateId", CStr(Me.FundRaisingEventBudgetTemplateId))
                .Fill()
            End With
            Dim oFundRaisingEventBudgetDetail As IFundRaisingEventBudgetDetail
            For Each oTemplateDetail As IFundRaisingEventBudgetTemplateDetail In DirectCast(oFundRaisingEventBudgetTemplateDetails, IFundRaisingEventBudgetTemplateDetails)
                ' AddNew can return a detail whose row is still detached. Adding that row to its
                ' table makes the new line part of the data before the template's values are
                ' copied.
                oFundRaisingEventBudgetDetail = Me.EventBudgetDetails.AddNew
                If DirectCast(oFundRaisingEventBudgetDetail, Core.IBusinessObject).SourceRow.RowState = DataRowState.Detached Then
                    DirectCast(oFundRaisingEventBudgetDetail, Core.IBusinessObject).SourceRow.Table.Rows.Add(DirectCast(oFundRaisingEventBudgetDetail, Core.IBusinessObject).SourceRow)
                End If
                oFundRaisingEventBudgetDetail.Account = oTemplateDetail.Account
                oFundRaisingEventBudgetDetail.RequiredItemFlag = oTemplateDetail.RequiredItemFlag
            Next
        Else
            DeleteAccounts(OldTemplateID)
        End If
    End Sub

    ''' <summary>
    ''' Removes budget lines whose account appears in the given template, matching by account alone
    ''' and ignoring RequiredItemFlag, unlike DeleteBudgetDetail. Template Id 0 does nothing.
    ''' </summary>
    Private Sub DeleteAccounts(TemplateID As Long)
        If TemplateID <> 0 Then
            Dim oFundRaisingEventBudgetTemplateDetails As IFundRaisingEventBudgetTemplateDetails = _
                        DirectCast(Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventBudgetTemplateDetails"), IFundRaisingEventBudgetTemplateDetails)
            With oFundRaisingEventBudgetTemplateDetails
                .Filter.Add("FundRaisingEventBudgetTemplateId", CStr(TemplateID))
                .Fill()
            End With

            Dim oResult As Core.IBusinessObject
            For Each oTemplateDetail As IFundRaisingEventBudgetTemplateDetail In DirectCast(oFundRaisingEventBudgetTemplateDetails, IFundRaisingEventBudgetTemplateDetails)
                oResult = Me.EventBudgetDetails.FindObject("FundRaisingEventAccount", oTemplateDetail.Account)
                If oResult IsNot Nothing Then
                    Me.EventBudgetDetails.Remove(DirectCast(oResult, FundRaisingEventBudgetDetail))
                End If
            Next
        End If
    End Sub

End Class

End Namespace
