' Extends the generated competitor-ad business object with a check that its customer key points to
' an existing customer. Validate runs the inherited checks first, then confirms the customer
' through a customer parent of the containing collection or through a filtered Customers query. It
' records the outcome on ValidationIssues.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations.Namespace
Imports CALNENIX.Enumerations

Namespace AdvertisingInfo
	<Serializable()>
	Public Class AdvertisingCustomerCompetitorAd
		Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingCustomerCompetitorAd
#Region "Ctor's"
		''' <summary>
		''' Each constructor only forwards to the matching base constructor, including this
		''' deserialization one.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

#End Region

#Region "Implementation"

#Region "Validation"
		Public Overrides Sub Validate()
			MyBase.Validate
			Me.ValidateCustomerKey
		End Sub

		Private Sub ValidateCustomerKey()
			Dim foundByParent As Boolean
			Dim foundByLookup As Boolean

			If Not Me.Container.ParentObject Is Nothing AndAlso TypeOf (Me.Container.ParentObject) Is CALNENIX.API.CustomerInfo.ICustomer Then
				foundByParent = True
			End If

			' A customer parent counts as a match, so the query below is skipped.
			If foundByParent Then
				foundByLookup = True
			Else
				Dim items As CALNENIX.API.CustomerInfo.ICustomers = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers"), CALNENIX.API.CustomerInfo.ICustomers)
				With items
					.Filter.Add("MasterCustomerID", QueryOperatorEnum.Equals, Me.MasterCustomerId)
					' Both key parts must match. Any count above zero counts as found, so
					' duplicate rows make no difference.
					.Filter.Add("SubCustomerID", QueryOperatorEnum.Equals, Me.SubCustomerId.ToString)
					.Fill()
					If .Count > 0 Then
						foundByLookup = True
					End If
				End With
			End If

			' The asserted condition is true only when neither the parent nor the query found the
			' customer.
			Me.ValidationIssues.Assert(Not foundByLookup, New CALNENIX.API.Base.CustomerInfo.InvalidCustomerKeysSpecified(Me, "", Me.MasterCustomerId, Me.SubCustomerId, "Customer"))
		End Sub

#End Region

#End Region

	End Class
End Namespace
