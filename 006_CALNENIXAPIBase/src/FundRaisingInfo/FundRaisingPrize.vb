' Adds prize-level rules to the generated fund-raising event prize: whether a level amount is
' required, date-range checks on the prize and on its saved options, and null storage for a zero
' event detail id. OnFillComplete sets the amount's required state from AmountRequiredFlag, and
' Validate records issues that match that flag.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated.FundRaisingInfo

Namespace FundRaisingInfo

    <Serializable()> _
    Partial Public Class FundRaisingPrize
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventPrize

#Region "Constructors"

        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Methods"

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            Me.Required("PrizeLevelAmount") = MyBase.AmountRequiredFlag
        End Sub

        ''' <summary>
        ''' Dates equal to Nothing (DateTime.MinValue) count as unset, so the prize's own range
        ''' check fires only when both dates are set and ValidFromDate is after ValidToDate.
        ''' </summary>
        Public Overrides Sub Validate()
            Dim bIsValid As Boolean
            Dim oFundRaisingPrizeOption As IFundRaisingEventPrizeOption

            Call MyBase.Validate()
            'Not Allowed Valid To Date To Be Less Than Valid From Date
            ValidToDateCannotBeGreaterthenValidFromDate.Assert(Not (MyBase.ValidFromDate = Nothing OrElse MyBase.ValidToDate = Nothing OrElse MyBase.ValidFromDate <= MyBase.ValidToDate), Me)

            ' Raised when AmountRequiredFlag is True and PrizeLevelAmount is not above 0, because
            ' Nothing is 0 here.
            PrizeLevelAmountGreaterthenZero.Assert(Not (Not MyBase.AmountRequiredFlag OrElse MyBase.PrizeLevelAmount > Nothing), Me)

            'Added validation based on comments from TORD-1084
            For Each oFundRaisingPrizeOption In MyBase.PrizeOptions
                'Not Allowed Effective Date Range to Greater than the Prize Level Effective date Range
                bIsValid = Not (CType(oFundRaisingPrizeOption, IBusinessObject)).IsDirty AndAlso ((oFundRaisingPrizeOption.ValidToDate <> Nothing AndAlso MyBase.ValidToDate <> Nothing AndAlso oFundRaisingPrizeOption.ValidToDate > MyBase.ValidToDate) OrElse (oFundRaisingPrizeOption.ValidFromDate <> Nothing AndAlso MyBase.ValidFromDate <> Nothing AndAlso oFundRaisingPrizeOption.ValidFromDate < MyBase.ValidFromDate))
                ' bIsValid is True for a non-dirty option whose range runs past the prize's range
                ' on either side; dirty options are left to the option's own Validate, which
                ' checks the same bounds against this prize.
                DateCannotbeGreaterthenthePrizeDate.Assert(bIsValid, Me)
                ' Stops at the first such option, so each call reports at most one option issue.
                If bIsValid Then Exit For
            Next
        End Sub

#End Region

        Public Overrides Property FundRaisingEventDetailId() As Long
            Get
                Return MyBase.FundRaisingEventDetailId
            End Get
            Set(ByVal value As Long)
                ' A value of 0, which is Nothing for a Long, is stored as a null column rather
                ' than as 0.
                If value = Nothing Then
                    Call Me.SetNull("FundRaisingEventDetailId")
                Else
                    MyBase.FundRaisingEventDetailId = value
                End If
            End Set
        End Property


    End Class

End Namespace
