' Declares the old credit card merchant record as a BusinessObject with no typed properties of its
' own, so its data is reached only through the base class. ContainerType pairs it with the
' CreditCardMerchantOlds collection.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.CreditCardInfo

Namespace CreditCardInfo

<Serializable()> _
<Description("Credit Card Merchant Old")> _
Partial Public Class CreditCardMerchantOld
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld
#Region "Constructors / Deconstructors"
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

	''' <summary>
	''' CreditCardMerchantOlds maps this record's interface as its item type in its InitializeClass.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(CreditCardMerchantOlds)
		End Get
	End Property

#Region "Properties"
#End Region

	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim sSortOrderTokens() As String
		Dim attrs(0) As Attribute
		' ReDim to -1 leaves a zero-length array, so Sort pins no property first and the order
		' comes only from Sort's default ordering.
		ReDim sSortOrderTokens(-1)

		attrs(0) = New BindableAttribute(True)

        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICreditCardMerchantOld)), attrs).Sort(sSortOrderTokens)
	End Function

End Class
End Namespace
