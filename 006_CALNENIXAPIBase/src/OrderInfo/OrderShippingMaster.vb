' Holds two shipping business objects. OrderShippingMaster ties its VAT codes to the VAT taxable
' flag and builds cached per-method views of its simple shipping details. On a new record, it
' refuses a country or ship-via change when ORD_SHIPPING_MASTER already has that pair for the
' organisation and unit, restores the old code and asserts ShippingCodeExistsIssue. It also locks
' InternationalOnly unless the country is [ALL], re-applied after fill, row build and each country
' change. OrderShippingSchedule asserts LowerUpperLimitIssue when its low limit exceeds its high
' limit, derives its active flag from today's date and its effective range, and forces weight
' schedules to the FIXED code.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
    <Serializable()>
    Public Class OrderShippingMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderShippingMaster

#Region "Declarations"

        ''' <summary>
        ''' True only while a rejected code is being restored and its change is being announced.
        ''' During that time IsAssignmentNotValid skips the Assert whenever it again finds a
        ''' duplicate.
        ''' </summary>
        Dim _IsMessageDisplayed As Boolean = False
        ''' <summary>
        ''' Lazily built views of SimpleDetails, one per calculation code; Nothing means not built
        ''' yet or cleared by ResetSimpleDetails.
        ''' </summary>
        Dim _SimpleDetailsByFlatRate As IOrderShippingSimpleDetails
        Dim _SimpleDetailsByPrice As IOrderShippingSimpleDetails
        Dim _SimpleDetailsByWeight As IOrderShippingSimpleDetails
#End Region

#Region "Constructors"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Public Methods and Properties"

        Public Overrides Property VATTaxableFlag() As Boolean
            Get
                Return MyBase.VATTaxableFlag
            End Get
            Set(ByVal value As Boolean)

                ' The flag is stored first, and the same value then decides whether the three VAT
                ' code columns are required.
                MyBase.VATTaxableFlag = value
                If value = False Then
                    ' Codes are cleared by writing Code on the current code objects, not through
                    ' the setters, because those setters drop any assignment once the flag is
                    ' False.
                    Me.VATDeliveryTermCode.Code = ""
                    Me.VATRateCode.Code = ""
                    Me.VATTransportModeCode.Code = ""
                End If

                Schema.Item("VATDeliveryTermCode").IsRequired = value
                Schema.Item("VATRateCode").IsRequired = value
                Schema.Item("VATTransportModeCode").IsRequired = value

            End Set
        End Property

        Public Overrides Property VATRateCode() As API.Core.ICode
            Get
                Return (MyBase.VATRateCode)
            End Get
            Set(ByVal Value As API.Core.ICode)

                ' VAT codes can only be set while VATTaxableFlag is True; otherwise the assignment
                ' is silently dropped, so the flag has to be set before the codes. The two setters
                ' below follow the same rule.
                If Me.VATTaxableFlag Then MyBase.VATRateCode = Value

            End Set
        End Property

        Public Overrides Property VATDeliveryTermCode() As API.Core.ICode
            Get
                Return (MyBase.VATDeliveryTermCode)
            End Get
            Set(ByVal Value As API.Core.ICode)

                If Me.VATTaxableFlag Then MyBase.VATDeliveryTermCode = Value

            End Set
        End Property

        Public Overrides Property VATTransportModeCode() As API.Core.ICode
            Get
                Return (MyBase.VATTransportModeCode)
            End Get
            Set(ByVal Value As API.Core.ICode)

                If Me.VATTaxableFlag Then MyBase.VATTransportModeCode = Value

            End Set
        End Property


#End Region

#Region "Public Properties"

        ''' <summary>Order shipping details by FlatRate</summary>
        ''' <value>shipping details Info</value>
        ''' <returns>shipping details Info</returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property SimpleDetailsByFlatRate() As IOrderShippingSimpleDetails
            Get
                ' Built on first read from the current SimpleDetails. Later additions or deletions
                ' are not reflected until ResetSimpleDetails with FLAT_RATE clears this cache.
                If _SimpleDetailsByFlatRate Is Nothing Then
                    _SimpleDetailsByFlatRate = GetSimpleDetails("FLAT_RATE")
                End If
                Return _SimpleDetailsByFlatRate
            End Get
        End Property

        ''' <summary>Order shipping details by price</summary>
        ''' <value>shipping details by price Info</value>
        ''' <returns>shipping details by price Info</returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property SimpleDetailsByPrice() As IOrderShippingSimpleDetails
            Get
                If _SimpleDetailsByPrice Is Nothing Then
                    ' Same lazy cache, for the BY_PRICE calculation code.
                    _SimpleDetailsByPrice = GetSimpleDetails("BY_PRICE")
                End If
                Return _SimpleDetailsByPrice
            End Get
        End Property


        ''' <summary>Order shipping details by weight</summary>
        ''' <value>shipping details by weight Info</value>
        ''' <returns>shipping details by weight Info</returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property SimpleDetailsByWeight() As IOrderShippingSimpleDetails
            Get
                If _SimpleDetailsByWeight Is Nothing Then
                    ' Same lazy cache, for the BY_WEIGHT calculation code.
                    _SimpleDetailsByWeight = GetSimpleDetails("BY_WEIGHT")
                End If
                Return _SimpleDetailsByWeight
            End Get
        End Property

        ''' <summary>
        ''' Order ship via code from other table
        ''' </summary>
        ''' <value>order ship via code</value>
        ''' <returns>order ship via code</returns>
        ''' <remarks></remarks>
        Public Overrides Property ShipViaCode() As API.Core.ICode
            Get
                Return MyBase.ShipViaCode
            End Get
            Set(ByVal Value As API.Core.ICode)

                Dim v As Boolean = False
                Dim ShipViaCodeUndo As String = MyBase.ShipViaCodeString
                ' Checked as the pair of current country and proposed ship via. For a saved
                ' record, or when either part is blank, the check returns False and the value is
                ' stored.
                v = IsAssignmentNotValid(Me.CountryCodeString, Value.Code)
                If v Then
                    _IsMessageDisplayed = True

                    ' The old code is written back onto the base code object instead of assigning
                    ' the rejected value. The ShipViaCode change is then announced so listeners
                    ' read the restored code.
                    MyBase.ShipViaCode.Code = ShipViaCodeUndo
                    Me.NotifyPropertyChanged("ShipViaCode")
                    _IsMessageDisplayed = False
                Else
                    'value changed, but no error
                    MyBase.ShipViaCode = Value
                End If

            End Set
        End Property

        ''' <summary>
        ''' Order Current country code
        ''' </summary>
        ''' <value>order current country code</value>
        ''' <returns>order current country code</returns>
        ''' <remarks></remarks>
        Public Overrides Property CountryCode() As API.Core.ICode
            Get
                Return MyBase.CountryCode
            End Get
            Set(ByVal Value As API.Core.ICode)

                Dim v As Boolean = False
                Dim CountryCodeUndo As String = MyBase.CountryCodeString
                ' Same rejection pattern as ShipViaCode, pairing the proposed country with the
                ' current ship via.
                v = IsAssignmentNotValid(Value.Code, Me.ShipViaCodeString)
                If v Then
                    _IsMessageDisplayed = True
                    MyBase.CountryCode.Code = CountryCodeUndo
                    Me.NotifyPropertyChanged("CountryCode")
                    _IsMessageDisplayed = False
                Else
                    'value changed, but no error
                    MyBase.CountryCode = Value
                End If
                ' Runs after either outcome, so the InternationalOnly lock matches whichever
                ' country is now stored.
                Me.SetReadOnlyProperties()
            End Set
        End Property

        ''' <summary>
        ''' Fill Complete event
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded and newly built records get the same InternationalOnly lock as one whose
            ' country was set through CountryCode.
            Me.SetReadOnlyProperties()
        End Sub

        ''' <summary>
        ''' Build row 
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            Me.SetReadOnlyProperties()
        End Sub

        Public Overloads Overrides Function ResetSimpleDetails(ByVal CalculationCode As String) As Boolean
            ' Clears only the cache for the given code, so the next read of that property rebuilds
            ' it from SimpleDetails. An unknown code changes nothing, and the function returns
            ' True either way.
            If Common.Utilities.StringsEqual(CalculationCode, "BY_WEIGHT") Then
                _SimpleDetailsByWeight = Nothing
            ElseIf Common.Utilities.StringsEqual(CalculationCode, "BY_PRICE") Then
                _SimpleDetailsByPrice = Nothing
            ElseIf Common.Utilities.StringsEqual(CalculationCode, "FLAT_RATE") Then
                _SimpleDetailsByFlatRate = Nothing
            End If

            Return True
        End Function
#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Set read only property of InternationalOnly
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReadOnlyProperties()
            ' InternationalOnly is editable only when the country is [ALL]; any other country
            ' locks it. A blank country leaves the lock as it was.
            If Not String.IsNullOrEmpty(Me.CountryCodeString) Then
                If Common.Utilities.StringsEqual(Me.CountryCodeString, "[ALL]") Then
                    Me.ReadOnly("InternationalOnly") = False
                Else
                    Me.ReadOnly("InternationalOnly") = True
                End If
            End If

        End Sub

        ''' <summary>
        ''' Is shipping record assignment not valid
        ''' </summary>
        ''' <param name="pCountry">Current Country Code</param>
        ''' <param name="pShipVia">Current Ship Via Order</param>
        ''' <returns>True if a shipping record already exists for the country and ship via</returns>
        ''' <remarks></remarks>
        Private Function IsAssignmentNotValid(ByVal pCountry As String, ByVal pShipVia As String) As Boolean

            Dim retVal As Boolean = False
            ' The database lookup runs only for a new record with both country and ship via filled
            ' in; in every other case the result is False. The Assert runs whenever the result is
            ' False, and also on a duplicate unless _IsMessageDisplayed is set.
            If _
                ((Me.IsNewObjectFlag) AndAlso _
                (Not String.IsNullOrEmpty(pShipVia)) AndAlso _
                (Not String.IsNullOrEmpty(pCountry))) Then

                retVal = IsShippingRecordExist(pCountry, pShipVia)

            End If

            'Fix for TFS 3211            
            If Not _IsMessageDisplayed OrElse Not retVal Then
                ShippingCodeExistsIssue.Assert(retVal, Me, pCountry, pShipVia)
            End If

            Return retVal
        End Function

        ''' <summary>
        ''' Gets Sipping information by shipping order 
        ''' </summary>
        ''' <param name="ShippingCalculationCode">Current shipping calculation </param>
        ''' <returns>return current shipping information object</returns>
        ''' <remarks></remarks>
        Private Function GetSimpleDetails(ByVal ShippingCalculationCode As String) As IOrderShippingSimpleDetails
            ' Starts from an empty OrderShippingSimpleDetails collection and adds each entry of
            ' SimpleDetails that has the requested calculation code and is not marked deleted.
            Dim linqcollection As IOrderShippingSimpleDetails = CType(GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderShippingSimpleDetails"), IOrderShippingSimpleDetails)

            For Each oOSD As API.OrderInfo.IOrderShippingSimpleDetail In SimpleDetails
                If oOSD.ObjectState <> Enumerations.BusinessObjectState.Deleted AndAlso Common.Utilities.StringsEqual(oOSD.ShippingCalculationCodeString, ShippingCalculationCode) Then
                    linqcollection.Add(CType(oOSD, IOrderShippingSimpleDetail))
                End If
            Next

            Return linqcollection

        End Function



        ''' <summary>
        ''' Check shipping record 
        '''     according to current country code and shipping order
        ''' </summary>
        ''' <param name="pCountry">current country code</param>
        ''' <param name="pShipVia">Current shipping order</param>
        ''' <returns>True if current record exists</returns>
        ''' <remarks></remarks>
        Private Function IsShippingRecordExist(ByVal pCountry As String, ByVal pShipVia As String) As Boolean

            Dim blnRecordExists As Boolean = False
            Dim oQueryRequest As SqlObjects.IBaseRequest
            Dim oQueryResult As SqlObjects.IQueryResult

            ' Exists query on ORD_SHIPPING_MASTER matching country, ship via, organisation and
            ' unit. A nonzero row count gives True; an unsuccessful query gives False, so the
            ' assignment is then allowed.
            oQueryRequest = New SqlObjects.ExistsRequest("ORD_SHIPPING_MASTER")
            With CType(oQueryRequest, SqlObjects.ExistsRequest)
                .Tables.Add("ORD_SHIPPING_MASTER")
                'Set related fields
                .QueryParameters.Add("ORD_SHIPPING_MASTER", "COUNTRY_CODE", "COUNTRY_CODE", pCountry)
                .QueryParameters.Add("ORD_SHIPPING_MASTER", "SHIP_VIA_CODE", "SHIP_VIA_CODE", pShipVia)
                .QueryParameters.Add("ORD_SHIPPING_MASTER", "ORG_ID", "ORG_ID", Me.OrganizationId)
                .QueryParameters.Add("ORD_SHIPPING_MASTER", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.OrganizationUnitId)

            End With

            oQueryResult = App.Execute(oQueryRequest)
            If oQueryResult.Success Then
                blnRecordExists = CBool(oQueryResult.DataSet.Tables(0).Rows.Count)
            End If

            Return blnRecordExists

        End Function

#End Region


    End Class

    <Serializable()> _
    Public Class OrderShippingSchedule
        Inherits CALNENIX.API.Generated.OrderInfo.OrderShippingSchedule

#Region "Declarations and Constants"

        Protected Const INVALID_LOWER_UPPER_PRICE As String = "LowerUpperPriceIssue"

#End Region

#Region " Constructors "
        ''' <summary>
        ''' Deserialization constructor
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Parameterless constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()

        End Sub

        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
            MyBase.New(Container)

        End Sub

        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Constructor with schema
        ''' </summary>
        ''' <param name="Schema">The schema object of this new instance</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Schema As API.Core.ISchema)
            MyBase.New(Schema)

        End Sub
#End Region

#Region " Framework Methods "
        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Asserts the issue when the low limit is above the high limit, passing
            ' ScheduleByWeight along; equal limits, such as 10 and 10, pass.
            LowerUpperLimitIssue.Assert(Me.LowLimit > Me.HighLimit, Me, ScheduleByWeight)
        End Sub
#End Region


#Region "Override Properties and Methods "


        ''' <summary>
        ''' Is Row Active
        ''' </summary>
        ''' <value>True if the schedule is effective today</value>
        ''' <returns>True if the schedule is effective today</returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ActiveFlag() As Boolean
            Get
                ' Active when today's server date lies within the effective range, inclusive at
                ' both ends, and an end date of Date.MinValue means no end. A begin date of
                ' tomorrow gives False, an end date of yesterday gives False, and an end date of
                ' today gives True.
                If Me.EffectiveBeginDate > Global.App.ServerDateTime.Date OrElse _
                (Me.EffectiveEndDate <> Date.MinValue AndAlso Me.EffectiveEndDate < Global.App.ServerDateTime.Date) Then
                    Return False

                Else
                    Return True
                End If

            End Get
        End Property


        ''' <summary>
        ''' Sets the ScheduleByWeight value of the object.
        ''' </summary>
        ''' <value>ScheduleByWeight</value>
        ''' <returns>Value of ScheduleByWeight type Boolean</returns>
        ''' <remarks></remarks>
        Public Overrides Property ScheduleByWeight() As Boolean
            Get
                Return (MyBase.ScheduleByWeight)
            End Get
            Set(ByVal Value As Boolean)
                MyBase.ScheduleByWeight = Value

                'Set Default value as Fixed  
                If MyBase.ScheduleByWeight = True AndAlso Not Common.Utilities.StringsEqual(Me.FixedPercentCodeString, "FIXED") Then
                    Me.ReadOnly("FixedPercentCode") = False
                    Me.FixedPercentCode = Me.FixedPercentCode.List("FIXED").ToCodeObject
                End If
                Me.ReadOnly("FixedPercentCode") = MyBase.ScheduleByWeight
            End Set
        End Property


        ''' <summary>
        ''' Fill Complete event
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded schedules get the same lock as the setter applies, but their code is not
            ' reset to FIXED.
            Me.ReadOnly("FixedPercentCode") = MyBase.ScheduleByWeight
        End Sub

#End Region

    End Class
End Namespace
