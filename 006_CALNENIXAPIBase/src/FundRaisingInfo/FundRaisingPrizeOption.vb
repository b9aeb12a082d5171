' Adds date validation and a code lookup to the generated fund-raising event prize option.
' Validate first checks the option's own date order. It then checks that the option's range stays
' inside the range of its parent prize, which must be an IFundRaisingEventPrize.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated.FundRaisingInfo

Namespace FundRaisingInfo

    <Serializable()> _
    Partial Public Class FundRaisingPrizeOption
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventPrizeOption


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
        ''' <summary>
        ''' Both checks treat a date equal to Nothing as unset. For example, if the prize is valid
        ''' for days 1 to 10, an option for days 3 to 12 is reported because it ends later, while an
        ''' option for days 3 to 8 passes.
        ''' </summary>
        Public Overrides Sub Validate()
            Call MyBase.Validate()

            'Not Allowed Valid To Date To Be Less Than Valid From Date
            PrizeOptionValidToDateCannotBeGreaterthenValidFromDate.Assert(Not (MyBase.ValidFromDate = Nothing OrElse MyBase.ValidToDate = Nothing OrElse MyBase.ValidFromDate <= MyBase.ValidToDate), Me)

            'Not Allowed Effective Date Range to Greater than the Prize Effective date Range
            DateCannotbeGreaterthenthePrizeDate.Assert((MyBase.ValidToDate <> Nothing AndAlso (CType(Me.ParentObject, IFundRaisingEventPrize)).ValidToDate <> Nothing AndAlso MyBase.ValidToDate > (CType(Me.ParentObject, IFundRaisingEventPrize)).ValidToDate) OrElse (MyBase.ValidFromDate <> Nothing AndAlso (CType(Me.ParentObject, IFundRaisingEventPrize)).ValidFromDate <> Nothing AndAlso MyBase.ValidFromDate < (CType(Me.ParentObject, IFundRaisingEventPrize)).ValidFromDate), Me)
        End Sub

        Protected Overrides Sub BuildRow()
            ' Only defers to the generated row setup.
            MyBase.BuildRow()
        End Sub

        ''' <summary>
        ''' Searches the options in the container by PrizeOptionCode; returns True when a match is
        ''' found and the Boolean default False otherwise.
        ''' </summary>
        Private Function IsOptionCodeExists(ByVal strOprionCode As String) As Boolean
            Dim oFundRaisingEventPrizeOption As IFundRaisingEventPrizeOption = Nothing

            oFundRaisingEventPrizeOption = CType(Me.Container.FindObject("PrizeOptionCode", strOprionCode), IFundRaisingEventPrizeOption)
            If oFundRaisingEventPrizeOption IsNot Nothing Then
                Return True
            End If
        End Function

#End Region

    End Class
End Namespace
