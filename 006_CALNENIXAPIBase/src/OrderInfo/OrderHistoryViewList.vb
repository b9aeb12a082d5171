' Adds cached totals to the generated order history view list. TotalActualAmount sums each entry's
' ActualTotalAmount, and TotalOpenBalance sums each OpenBalance. Each total is computed on the
' first read and kept in a private field that starts at -1. Only the getter sets that field, so
' entries added after the first read are not reflected.
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
<Serializable>
Public Class OrderHistoryViewList
    Inherits Generated.OrderInfo.OrderHistoryViewList

#Region " Constructors "

#Region " Base Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub
    'Constructors that allow passing in Key or Parent information
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' -1 marks the total as not yet computed. If the amounts really sum to -1, the total is simply
    ''' recomputed on each read, with the same result.
    ''' </summary>
    Private _TotalActualAmount As Decimal = -1D
    ''' <summary>
    ''' Gets the Total Actual Amts.
    ''' </summary>
    Public Overrides ReadOnly Property TotalActualAmount() As Decimal
        Get
            If _TotalActualAmount = -1D Then
                Dim oChild As IOrderHistoryView
                _TotalActualAmount = 0D
                ' Every entry must be an IOrderHistoryView, or CType throws. An empty list gives
                ' 0, and entries of 10.50 and 4.25 give 14.75.
                For Each Child As IBusinessObject In Me
                    oChild = CType(Child, IOrderHistoryView)
                    _TotalActualAmount += oChild.ActualTotalAmount
                Next
            End If
            Return _TotalActualAmount
        End Get
    End Property

    Private _TotalOpenBalance As Decimal = -1D
    ''' <summary>
    ''' Gets the Total Balance Amts.
    ''' </summary>
    Public Overrides ReadOnly Property TotalOpenBalance() As Decimal
        Get
            ' Uses the same caching as TotalActualAmount, applied to OpenBalance; the total is
            ' computed once and never refreshed by this class.
            If _TotalOpenBalance = -1D Then
                Dim oChild As IOrderHistoryView
                _TotalOpenBalance = 0D
                For Each Child As IBusinessObject In Me
                    oChild = CType(Child, IOrderHistoryView)
                    _TotalOpenBalance += oChild.OpenBalance
                Next
            End If
            Return _TotalOpenBalance
        End Get
    End Property
End Class
End Namespace
