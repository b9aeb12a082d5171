' Extends the generated fund-raising event product with pricing rules, validation and a cached
' text list of its components. FixedPriceFlag sets whether DefaultPriceAmount can be edited, and
' BuildRow and OnFillComplete reapply that lock whenever a row is built or filled. Every set of
' DefaultPriceAmount copies the value into FairMarketValueAmount, so clearing the flag zeroes
' both. Validate reports a fixed-price product whose amount is zero.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Text
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.PriceInfo
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports Milerel.DataServices.Common

Namespace FundRaisingInfo
    <Serializable()> _
    Partial Public Class FundRaisingEventProduct
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventProduct

        Private _ComponentNames As String = String.Empty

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
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' The amount is editable only for fixed-price products, so the lock follows the flag
            ' as soon as a new row exists.
            Me.ReadOnly("DefaultPriceAmount") = Not FixedPriceFlag
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Reapplied after a fill so the lock matches the loaded flag value.
            Me.ReadOnly("DefaultPriceAmount") = Not FixedPriceFlag
        End Sub

        ''' <summary>
        ''' The issue is raised only when FixedPriceFlag is True and DefaultPriceAmount is 0, since
        ''' Nothing for a Decimal is 0: flag True with amount 0 fails, and flag False with amount 0
        ''' passes.
        ''' </summary>
        Public Overrides Sub Validate()

            MyBase.Validate()

            'If flag is Yes, amount should not be zero.
            DefaultPriceAmountZeroIssue.Assert(Not (Not FixedPriceFlag OrElse DefaultPriceAmount <> Nothing), Me)


        End Sub

        ''' <summary>
        ''' Puts Environment.NewLine between names, with none at either end: names A and B give A,
        ''' newline, B, and no components give an empty string.
        ''' </summary>
        Private Function GenerateComponentString() As String
            Dim oFundRaisingProductComponent As IFundRaisingEventProductComponent
            Dim oSb As New StringBuilder

            If ProductComponents.Count > 0 Then
                For Each oFundRaisingProductComponent In ProductComponents
                    If oSb.Length > 0 Then
                        oSb.Append(Environment.NewLine)
                    End If
                    oSb.Append(oFundRaisingProductComponent.ComponentName)
                Next
            End If

            Return oSb.ToString()
        End Function
#End Region

        Public Overrides Property FixedPriceFlag As Boolean
            Get
                Return MyBase.FixedPriceFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.FixedPriceFlag = value
                ' The field is unlocked before it is zeroed, so the zero is written while it is
                ' editable; the zero also reaches FairMarketValueAmount through the
                ' DefaultPriceAmount setter, and the last line locks the field again.
                If MyBase.FixedPriceFlag = False Then
                    'if product is not a fixed price product we have to make the price amount to zero.
                    Me.ReadOnly("DefaultPriceAmount") = False
                    Me.DefaultPriceAmount = 0
                End If
                Me.ReadOnly("DefaultPriceAmount") = Not FixedPriceFlag
            End Set
        End Property

        Public Overrides Property DefaultPriceAmount As Decimal
            Get
                Return MyBase.DefaultPriceAmount
            End Get
            Set(ByVal value As Decimal)
                MyBase.DefaultPriceAmount = value
                'DefaultPriceAmount and FairMarketValueAmount should be always equal
                FairMarketValueAmount = MyBase.DefaultPriceAmount

            End Set
        End Property

        Public Overrides ReadOnly Property ProductComponentsString As String
            Get
                ' Once a non-empty string is built, later reads reuse it; an empty result, as with
                ' no components, is rebuilt on each read.
                If String.IsNullOrEmpty(_ComponentNames) Then
                    _ComponentNames = GenerateComponentString()
                End If

                Return _ComponentNames
            End Get
        End Property
    End Class
End Namespace
