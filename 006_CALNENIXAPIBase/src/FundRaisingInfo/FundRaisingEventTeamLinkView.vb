Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Namespace FundRaisingInfo
	<Serializable()>
	Public Class FundRaisingEventTeamLinkView
		Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingEventTeamLinkView

#Region "Constructor"
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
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

		''' <summary>
		''' This function checks for existing EventCompanyForecast with same LinkedCompanyId and setting ForecastValues on Team based on that
		''' required to prevent company team link table from overriding imported values (in such scenario which happens when we change team evenets with company id and subid  
		''' </summary>
		Private Sub SetForecastingValues()
			Dim blnSetForecastToZero As Boolean
			Dim companyForecast As IBusinessObject
			Dim params As New Collections.Specialized.ListDictionary()
			blnSetForecastToZero = False

			' Forecast values are only set when there is exactly one imported team forecast. With
			' none or several, the values and their read-only state stay as they are.
			If EventTeamForecast.Count = 1 Then
				If LinkedCompanyInfo IsNot Nothing Then
					With params
						.Add("MasterCustomerId", LinkedCompanyId)
						.Add("SubCustomerID", LinkedCompanySubId)
					End With
					'check if company forecast exists for this team and check if company forecast is rolled up from the teams, if so set the team's forecast values to zero
					companyForecast = EventCompanyForecast.FindObject(params)
					If companyForecast IsNot Nothing Then
						If DirectCast(companyForecast, IFundRaisingEventForecast).CompanyForecastTeamRollupFlag Then 'if company forecast is rolled up of team's forecast, then set the ForeCast values to zero
							blnSetForecastToZero = True
						End If
					End If
				End If
				' This also runs when there is no linked company. In that case the imported values
				' are copied and the fields are unlocked.
				SetTeamForecastOnImport(blnSetForecastToZero)
			End If
		End Sub
		''' <summary>
		''' This function sets team contact's forecast values to zero or to actualvalues based on flag and set true for rollup ofcompany's forecast based on team forecasts 
		''' </summary>
		''' <param name="boolSetForecastToZero"></param>
		Private Sub SetTeamForecastOnImport(ByVal boolSetForecastToZero As Boolean)
			If boolSetForecastToZero Then
				ForecastCorporateOtherAmount = 0D
				' This writes the backing field directly, because the matching gift amount is kept
				' only in this class.
				_ForecastMatchingGiftAmount = 0D
				ForecastNoOfRegistrant = 0L
				ForecastRegistrantAmount = 0D 'tentative
				ForecastRegistrantAverageAmount = 0D
				ForecastSneakerSalesAmount = 0D
				ForecastTotalRevenueAmount = 0D
				ForecastWalkerMoney = 0D
				ForecastSponsorshipAmount = 0D
			Else

				' Sponsorship is zeroed even when the imported values are copied.
				ForecastSponsorshipAmount = 0D
				ForecastCorporateOtherAmount = EventTeamForecast(0).ActualCorporateOtherAmount
				_ForecastMatchingGiftAmount = EventTeamForecast(0).ActualMatchingGiftAmount
				' This setter recalculates the average. The imported average set on the next line
				' is replaced again when ForecastWalkerMoney is assigned below.
				ForecastNoOfRegistrant = EventTeamForecast(0).ActualNoOfRegistrant
				ForecastRegistrantAverageAmount = EventTeamForecast(0).ActualRegistrantAverageAmount
				ForecastSneakerSalesAmount = EventTeamForecast(0).ActualSneakerSalesAmount
				ForecastTotalRevenueAmount = EventTeamForecast(0).ActualTotalRevenueAmount
				ForecastWalkerMoney = EventTeamForecast(0).ActualWalkerMoney


			End If
			SetPropertiesEnableDisable(boolSetForecastToZero)
		End Sub

		''' <summary>
		''' When we add team to a company with rollup turned on setting some forecast properties as readonly as rollup values may override these for company
		''' </summary>
		''' <param name="boolDisableProperty"></param>
		Private Sub SetPropertiesEnableDisable(ByVal boolDisableProperty As Boolean)
			' When true, the forecast fields are locked because the company's rolled-up forecast
			' supplies these values. When false, they are unlocked.
			Me.[ReadOnly]("ForecastCorporateOtherAmount") = boolDisableProperty
			Me.[ReadOnly]("ForecastMatchingGiftAmount") = boolDisableProperty
			Me.[ReadOnly]("ForecastNoOfRegistrant") = boolDisableProperty
			Me.[ReadOnly]("ForecastRegistrantAmount") = boolDisableProperty
			Me.[ReadOnly]("ForecastRegistrantAverageAmount") = boolDisableProperty
			Me.[ReadOnly]("ForecastSneakerSalesAmount") = boolDisableProperty
			Me.[ReadOnly]("ForecastTotalRevenueAmount") = boolDisableProperty
			Me.[ReadOnly]("ForecastSponsorshipAmount") = boolDisableProperty
			Me.[ReadOnly]("ForecastWalkerMoney") = boolDisableProperty
		End Sub

		''' <summary>
		''' setting the forecast RegisterAvgAmount based on no of registrant and walk money
		''' </summary>
		Private Sub SetRegistrantAvgAmount()

			' For example, walker money 1500 with 60 registrants gives an average of 25. With zero
			' or fewer registrants the average is 0, which avoids dividing by zero.
			If MyBase.ForecastNoOfRegistrant > 0 Then
				MyBase.ForecastRegistrantAverageAmount = Decimal.Divide(MyBase.ForecastWalkerMoney, MyBase.ForecastNoOfRegistrant)
			Else
				MyBase.ForecastRegistrantAverageAmount = 0D
			End If

			' The base setter is used here, so the change is raised explicitly for the derived
			' average.
			NotifyPropertyChanged("ForecastRegistrantAverageAmount")
		End Sub

#Region "Public Properties"

		Private _TeamCaptains As IFundRaisingEventRegistrants
		Private _IsTeamCaptainFilled As Boolean

		Public Overrides ReadOnly Property EventTeamCaptains() As IFundRaisingEventRegistrants
			Get
				If _IsTeamCaptainFilled = False Then
					' The flag is set before loading, so the lookup is not retried later, even if
					' it found nothing.
					_IsTeamCaptainFilled = True
					' This starts as an empty collection and is kept when the event and team do
					' not match exactly one link.
					_TeamCaptains = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventRegistrants")
					Dim coll As IFundRaisingEventTeamLinks = Me.GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventTeamLinks")
					coll.Fill(Me.EventId, Me.TeamId)
					If coll.Count = 1 Then
						_TeamCaptains = coll.Item(0).EventTeamCaptains
					End If
				End If
				Return _TeamCaptains
			End Get
		End Property
	
		''' <summary>
		''' Property Forecast No Of Registrant is overidden to calling SetRegistrantAvgAmount to set Average Registrant amount on the basis of walker money and No of registrant
		''' </summary>
		''' <returns></returns>
		Public Overrides Property ForecastNoOfRegistrant() As Long
			Get
				Return MyBase.ForecastNoOfRegistrant
			End Get
			Set(ByVal value As Long)
				MyBase.ForecastNoOfRegistrant = value
				SetRegistrantAvgAmount()
			End Set
		End Property

		''' <summary>
		''' Property Forecast Walker money is overidden to calling SetRegistrantAvgAmount to set Average Registrant amount on the basis of walker money and No of registrant
		''' </summary>
		''' <returns></returns>
		Public Overrides Property ForecastWalkerMoney() As Decimal
			Get
				Return MyBase.ForecastWalkerMoney
			End Get
			Set(ByVal value As Decimal)
				MyBase.ForecastWalkerMoney = value
				SetRegistrantAvgAmount()
			End Set
		End Property

		Private _ForecastMatchingGiftAmount As Decimal = 0D
		''' <summary>
		''' Is forecasting values set if equal to true
		''' </summary>
		Private _IsForecastingValuesSet As Boolean = False
		''' <summary>
		''' To test every time whether the values are retrieved or not  in order to avoid loop
		''' </summary>
		Public Overrides Property ForecastMatchingGiftAmount As Decimal
			Get
				If _IsForecastingValuesSet = False Then
					' The flag is set before the fill so that any read of this property during
					' SetForecastingValues returns the field instead of starting the fill again.
					' The fill runs only once, on the first read or write.
					_IsForecastingValuesSet = True
					SetForecastingValues()
				End If
				Return _ForecastMatchingGiftAmount
			End Get
			Set(ByVal value As Decimal)
				If _IsForecastingValuesSet = False Then
					_IsForecastingValuesSet = True
					SetForecastingValues()
				End If
				_ForecastMatchingGiftAmount = value

			End Set
		End Property
#End Region
	End Class
End Namespace
