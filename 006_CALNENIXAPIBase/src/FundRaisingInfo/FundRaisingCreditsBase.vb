' Sums the credit amounts in the collection into hard and soft totals and caches them until the
' next Validate. The total properties compute on first read, Validate forces a recomputation, and
' TotalCredits adds the two cached sums.
Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Core

Namespace FundRaisingInfo
#Region "FundRaisingCredits"

    <Serializable()> Partial Public Class FundRaisingCredits
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCredits

#Region "Instance Declarations"

        ''' <summary>
        ''' Running sums filled by ComputeCreditTotals; they hold current values only while
        ''' _HaveCreditTotalsBeenComputed is True.
        ''' </summary>
        Private _TotalHardCredits As Double
        Private _TotalSoftCredits As Double
        Private _HaveCreditTotalsBeenComputed As Boolean

#End Region

#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region "Properties"

#End Region

#Region "Methods"
        ''' <summary>
        ''' Validity comes from the base alone; the recomputation only refreshes the cached totals
        ''' and cannot change the result.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean

            Dim IsValid As Boolean = MyBase.Validate()

            ReComputeCreditTotals()

            Return IsValid

        End Function

        ''' <summary>
        ''' Clears the cached flag so that the next ComputeCreditTotals pass really re-sums the
        ''' items.
        ''' </summary>
        Private Sub ReComputeCreditTotals()

            _HaveCreditTotalsBeenComputed = False
            ComputeCreditTotals()

        End Sub
        ''' <summary>
        ''' Resets both sums, then adds each item's CreditAmount to soft when SoftCreditFlag is set
        ''' and to hard otherwise. Example: hard 100, soft 50 and hard 25 give 125 hard and 50 soft.
        ''' An empty collection gives zero for both.
        ''' </summary>
        Private Sub ComputeCreditTotals()

            'If already computed the credits no need to do it again
            If _HaveCreditTotalsBeenComputed Then Exit Sub

            _TotalHardCredits = 0
            _TotalSoftCredits = 0

            Dim FundRaisingCredit As IFundRaisingCredit
            Dim Enum1 As IEnumerator(Of IBusinessObject) = Me.GetEnumerator
            While Enum1.MoveNext

                FundRaisingCredit = CType(Enum1.Current, IFundRaisingCredit)

                If FundRaisingCredit.SoftCreditFlag Then

                    'Soft Credits
                    _TotalSoftCredits += CDbl(FundRaisingCredit.CreditAmount)

                Else

                    'Hard Credits
                    _TotalHardCredits += CDbl(FundRaisingCredit.CreditAmount)

                End If

            End While
            Enum1.Dispose()
            Enum1 = Nothing

            _HaveCreditTotalsBeenComputed = True

        End Sub

        ''' <summary>
        ''' Item changes made after the totals were cached do not show here until Validate
        ''' recomputes them.
        ''' </summary>
        Public Overrides ReadOnly Property TotalHardCredits As Double
            Get
                ComputeCreditTotals()
                Return _TotalHardCredits
            End Get
        End Property

        Public Overrides ReadOnly Property TotalSoftCredits As Double
            Get
                ComputeCreditTotals()
                Return _TotalSoftCredits
            End Get
        End Property

        ''' <summary>
        ''' Sum of hard credits and soft credits
        ''' </summary>
        Public Overrides ReadOnly Property TotalCredits As Double
            Get
                ' The first of the two reads computes both sums and the second reuses the cache,
                ' so the three example items give 175.
                Return TotalHardCredits + TotalSoftCredits
            End Get
        End Property
#End Region

    End Class
#End Region

End Namespace
