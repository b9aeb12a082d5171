' Adds subsystem rules to a rate structure's default rate. DefaultRateCode and the default flag
' are stored only once a subsystem is set, and changing the subsystem resets the rate code.
' Turning the flag on clears it on other rates of the same subsystem in the container.
' IsProductExistsForRate reports whether products use this rate, and RateStructure.CanDelete
' relies on it.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace ProductInfo
<Serializable()> _
Public Class RateStructureDefaultRate
  Inherits CALNENIX.API.Generated.ProductInfo.RateStructureDefaultRate

#Region " Initialization "
	<DebuggerNonUserCode()> _
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub
#End Region

#Region " Properties "
	Public Overrides Property Subsystem() As CALNENIX.API.Core.ICode
		Get
			Return CType(Getter("Subsystem"), Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("Subsystem", Value)
			' Resets the value of DefaultRateCode after every subsystem change.
			DefaultRateCode.ResetCodeValue()
		End Set
  End Property

	Public Overrides Property DefaultRateCode() As CALNENIX.API.Core.ICode
		Get
			Return CType(Getter("DefaultRateCode"), Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			' Without a subsystem the value is dropped with no issue recorded.
			If SubsystemString.Length > 0 Then Setter("DefaultRateCode", Value)
		End Set
	End Property

	Public Overrides Property DefaultRateStuctureRateFlag() As Boolean
		Get
			Return CBool(Getter("DefaultRateStuctureRateFlag"))
		End Get
		Set(ByVal Value As Boolean)
			If SubsystemString.Length > 0 Then
				Setter("DefaultRateStuctureRateFlag", Value)
				If DefaultRateStuctureRateFlag Then ResetDefaultRateStuctureRateFlag()
			End If
		End Set
	End Property

	''' <summary>
	''' True when the rate has any products; the result is also passed to
	''' CanNotDeleteProductsExistsIssue.Assert.
	''' </summary>
	Public Overrides ReadOnly Property IsProductExistsForRate() As Boolean
		Get
			Dim IsProductExists As Boolean = False
			If Me.Products.Count > 0 Then IsProductExists = True
			CanNotDeleteProductsExistsIssue.Assert(IsProductExists, Me)
			Return IsProductExists

		End Get
	End Property
	''' <summary>
	''' Other rates are cleared through their own setter with False, so no further reset runs. Rates
	''' with a different SubsystemString keep their flag.
	''' </summary>
	Private Sub ResetDefaultRateStuctureRateFlag()
		Dim RateDefault As CALNENIX.API.ProductInfo.IRateStructureDefaultRate
		For Each RateDefault In CType(Container, CALNENIX.API.ProductInfo.IRateStructureDefaultRates)
			If Not StringsEqual(RateDefault.UniqueKey, Me.UniqueKey) Then
				If RateDefault.SubsystemString = SubsystemString Then
					RateDefault.DefaultRateStuctureRateFlag = False
				End If
			End If
		Next
	End Sub

	Private ReadOnly Property IsSubSystemLicenced() As Boolean
		Get
			Return True
		End Get
	End Property

#End Region
End Class

End Namespace
