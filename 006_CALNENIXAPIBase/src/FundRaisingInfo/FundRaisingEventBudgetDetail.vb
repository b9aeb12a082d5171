' Budget detail line whose actual amount is recomputed as the sum of its expense amounts and whose
' variance is budget minus actual; its required flag is locked after loading and validation.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

<Serializable()> _
Public Class FundRaisingEventBudgetDetail
    Inherits Generated.FundRaisingInfo.FundRaisingEventBudgetDetail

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
    ''' Locking RequiredItemFlag after every fill and validation keeps the value copied from the
    ''' budget template out of user edits.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        Me.ReadOnly("RequiredItemFlag") = True 'Read Only
    End Sub
    Public Overrides Sub Validate()
        MyBase.Validate()
        Me.ReadOnly("RequiredItemFlag") = True
    End Sub

    ''' <summary>
    ''' The assigned value is discarded, and any assignment recomputes the total from
    ''' EventBudgetExpenses. Expenses of 100 and 250 give 350 whatever was passed.
    ''' </summary>
    Public Overrides Property ActualAmount As Decimal
        Get
            Return MyBase.ActualAmount
        End Get
        Set(value As Decimal)
            'Update the Actual_Amount column in this table with the summation of the actual_amount from event budget expense table(and FOR TOP LEVEL EVENT parent_id = NULL) 
            MyBase.ActualAmount = CalculateActualAmount()
        End Set
    End Property

    ''' <summary>
    ''' Computed on each read, not stored: a budget of 500 with an actual of 350 gives 150, and
    ''' overspending gives a negative variance.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
    Public Overrides ReadOnly Property Variance As Decimal
        Get
            'Budget_Amount – actual_amount , at runtime
            Return Me.BudgetAmount - Me.ActualAmount
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when the expense collection is missing or empty.
    ''' </summary>
    Private Function CalculateActualAmount() As Decimal
        CalculateActualAmount = 0
        If Me.EventBudgetExpenses IsNot Nothing AndAlso Me.EventBudgetExpenses.Count > 0 Then
            For Each oBudgetExpense As IFundRaisingEventBudgetExpense In Me.EventBudgetExpenses
                CalculateActualAmount += oBudgetExpense.Amount
            Next
        End If

    End Function
End Class

End Namespace
