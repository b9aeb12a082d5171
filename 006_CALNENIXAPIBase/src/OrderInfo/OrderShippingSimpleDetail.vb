Imports CALNENIX.API.Base.BusinessObjects
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports System.Runtime.Serialization
Imports System.Data
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.GeneralLedgerInfo
Imports Milerel.ApplicationFramework
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports Milerel.DataServices.Common

Namespace OrderInfo
    'user added region "Custom Properties"
#Region "Custom Properties"

#End Region

    ''' <summary>The base class for all order related shipping details.</summary>
    <Serializable()>
    Public Class OrderShippingSimpleDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderShippingSimpleDetail

#Region "Class Level Variables"
        'user added region "Class Level Variables"
#End Region

        'user added region "Constants"
#Region "Constants"
        Protected Const INVALID_BEGIN_END_DATE As String = "BeginDateEndDateIssue"
#End Region

        ''' <summary>Purpose: Hydration constructor.</summary>
        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>Purpose:  New object constructor.</summary>
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>Purpose:  This creates a new object of this type belonging to a parent collection object.</summary>
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>Purpose:  This creates an object based on a datarow of data</summary>
        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>Purpose:  Creates an object based on another object's schema</summary>
        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#Region "Business Rules"
        'user added region "Business Rules"

        Private Sub ValidateBeginEndDates()
            If Me.SourceRow.RowState = DataRowState.Detached Or Me.SourceRow.RowState = DataRowState.Unchanged Then
                Exit Sub
            End If

            If EffectiveBeginDate > EffectiveEndDate Then
                Dim strKey As String = BeginDateEndDateIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(strKey) = False Then
                    Me.ValidationIssues.Add(New BeginDateEndDateIssue(Me))
                End If
            Else
                Dim strKey As String = BeginDateEndDateIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(strKey) Then
                    Me.ValidationIssues.Remove(strKey)
                End If
            End If
        End Sub
#End Region

#Region "Public/Friend Properties"
        'user added region "Public/Friend Properties"
        Public Overrides Property ShippingCalculationCode() As ICode
            Get
                Return MyBase.ShippingCalculationCode
            End Get
            Set(ByVal oValue As ICode)
                ' Kept so that an unsupported code can be written back after the base setter has
                ' already stored the new one.
                Dim strCurrentValue = Me.ShippingCalculationCodeString

                MyBase.ShippingCalculationCode = oValue

                ' Empty, BY_PRICE and BY_WEIGHT leave AmountOrPercent editable and its value
                ' untouched, then go on to set the begin date.
                If Me.ShippingCalculationCodeString = "" Or _
                                Me.ShippingCalculationCodeString = ShippingCalculation.BY_PRICE Or _
                                Me.ShippingCalculationCodeString = ShippingCalculation.BY_WEIGHT Then

                    'don't reset order amount to 0 if user changes shipping calculation code
                    Me.Schema("AmountOrPercent").IsReadOnly.OnInsert = False
                    Me.Schema("AmountOrPercent").IsReadOnly.OnUpdate = False
                ElseIf Me.ShippingCalculationCodeString = ShippingCalculation.FLAT_RATE Then
                    'Clear the amount Or percentage And don't  let the user enterthe amount Or rate
                    Me.Schema("AmountOrPercent").IsReadOnly.OnInsert = IIf(oValue.Code = ShippingCalculation.FLAT_RATE, True, False)
                    ' As for inserts above, AmountOrPercent becomes read-only on update when the
                    ' assigned code is FLAT_RATE.
                    Me.Schema("AmountOrPercent").IsReadOnly.OnUpdate = IIf(oValue.Code = ShippingCalculation.FLAT_RATE, True, False)
                Else
                    ' For any other code, the previous code string is written back onto the code
                    ' object, and Exit Property skips SetEffectiveBeginDate.
                    Me.ShippingCalculationCode.Code = strCurrentValue

                    '06/09/2017 79836 Don't show sort error popup while saving   
                    Exit Property
                End If

                ' Runs for every accepted code. SetEffectiveBeginDate does nothing when the code
                ' string is empty.
                SetEffectiveBeginDate()
            End Set
        End Property

        Public Overrides Property AmountOrPercent() As Decimal
            Get
                Return MyBase.AmountOrPercent
            End Get
            Set(ByVal oValue As Decimal)
                ' While the code string is "FLAT_RATE", writes are dropped without error and the
                ' stored amount stays as it was.
                If Me.ShippingCalculationCodeString = "FLAT_RATE" Then

                Else
                    MyBase.AmountOrPercent = oValue
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property SortedKey() As String
            Get
                ' Uses the same five fields SetEffectiveBeginDate matches on. For example, org A,
                ' unit B, ship via C, country D and calculation E give "A|B|C|D|E", and an empty
                ' field leaves an empty segment such as "A||C|D|E".
                Return String.Format("{0}|{1}|{2}|{3}|{4}", Me.OrganizationId, Me.OrganizationUnitId, Me.ShipViaCodeString, Me.CountryCodeString, Me.ShippingCalculationCodeString)
            End Get
        End Property


#End Region

#Region "Public/Friend Methods"
        'user added region "Public/Friend Methods"
        ''' <summary>This gives us a chance to validate the business object.</summary>
        ''' <remarks>This method is raised when saving and the classes can override it if desired.  
        ''' Any validation errors should be added to the ValidationIssues collection.</remarks>
        Public Overrides Sub Validate()
            MyBase.Validate()
        End Sub
#End Region

#Region "Private/Protected Methods"
        'user added region "Private/Protected Methods"

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Runs after the base row exists. It has effect only when the parent is a shipping
            ' master and a calculation code is already set.
            SetEffectiveBeginDate()
        End Sub
#End Region

#Region "Custom Methods"
        Private Sub SetEffectiveBeginDate()
            ' Only rows under an IOrderShippingMaster that have a calculation code get a computed
            ' begin date. Otherwise the begin date is left unchanged.
            If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is IOrderShippingMaster AndAlso Me.ShippingCalculationCodeString.Length > 0 Then
                '''''add the effective begin date if it is higher than ifffective end date of latest record matching the criteria.

                Dim olstPrevShippingdetails As List(Of IOrderShippingSimpleDetail) = (From oShippingDetail As Object In Me.Container
                                                                                      Let item = DirectCast(oShippingDetail, IOrderShippingSimpleDetail)
                                                                                      Where item IsNot Me AndAlso
                                                                                          Utilities.StringsEqual(item.OrganizationId, Me.OrganizationId) AndAlso
                                                                                          Utilities.StringsEqual(item.OrganizationUnitId, Me.OrganizationUnitId) AndAlso
                                                                                          Utilities.StringsEqual(item.ShipViaCodeString, Me.ShipViaCodeString) AndAlso
                                                                                          Utilities.StringsEqual(item.CountryCodeString, Me.CountryCodeString) AndAlso
                                                                                          Utilities.StringsEqual(item.ShippingCalculationCodeString, Me.ShippingCalculationCodeString)
                                                                                      Order By item.EffectiveBeginDate Descending
                                                                                      Select item).ToList()

                ' The filter excludes this row, so it never counts as its own previous
                ' record. Every container item must be an IOrderShippingSimpleDetail or DirectCast
                ' throws. The latest-starting match decides the date: an end date of 31 March
                ' gives a begin date of 1 April. Ties on begin date keep container order.
                If olstPrevShippingdetails.Count > 0 AndAlso olstPrevShippingdetails(0).EffectiveEndDate <> Nothing Then
                    Me.EffectiveBeginDate = olstPrevShippingdetails(0).EffectiveEndDate.AddDays(1)
                Else
                    ' When there is no match, or the latest match has no end date, the begin date
                    ' is the server's current date with the time removed.
                    Me.EffectiveBeginDate = ServerDateTime.Date
                End If

            End If
        End Sub
#End Region

    End Class

End Namespace
