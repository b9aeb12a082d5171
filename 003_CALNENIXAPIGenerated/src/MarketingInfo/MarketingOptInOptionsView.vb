' Exposes one row of the opt-in options view as read-only typed properties. Each property asks
' Getter for the column registered under the same name in the schema of
' MarketingOptInOptionsViewList, so renaming a property in one place but not the other breaks the
' read. ContainerType links the row to that list. PropertyDescriptors returns the bindable
' properties in a fixed order that starts with the two key fields.
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.type.extension

Namespace MarketingInfo
	<Serializable()> _
	<System.ComponentModel.Description("Marketing Opt In Options View")> _
	Public Class MarketingOptInOptionsView
        Inherits BusinessObject
		Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView
		''' <summary>
		''' The constructors only forward to BusinessObject; the container-only overload passes
		''' Nothing as the row.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' Names the collection type for these rows; that list also builds the schema the Getter
		''' names refer to.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(MarketingOptInOptionsViewList)
			End Get
		End Property

		''' <summary>
		''' Option Type Code
		''' </summary>
		Public Overridable ReadOnly Property OptionTypeCode() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.OptionTypeCode
			Get
				Return Getter("OptionTypeCode")
			End Get
		End Property
		''' <summary>
		''' Option Short Name
		''' </summary>
		Public Overridable ReadOnly Property OptionShortName() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.OptionShortName
			Get
				Return Getter("OptionShortName")
			End Get
		End Property
		''' <summary>
		''' Option Short Subname
		''' </summary>
		Public Overridable ReadOnly Property OptionShortSubname() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.OptionShortSubname
			Get
				Return Getter("OptionShortSubname")
			End Get
		End Property
		''' <summary>
		''' Product Id
		''' </summary>
		Public Overridable ReadOnly Property ProductId() As System.Int32 Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.ProductId
			Get
				Return Getter("ProductId")
			End Get
		End Property
		''' <summary>
		''' Option Description
		''' </summary>
		Public Overridable ReadOnly Property OptionDescription() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.OptionDescription
			Get
				Return Getter("OptionDescription")
			End Get
		End Property
		''' <summary>
		''' Default Communication Method Code
		''' </summary>
		Public Overridable ReadOnly Property DefaultCommunicationMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.DefaultCommunicationMethodCode
			Get
				' The list schema declares this as a required code property of type AppCode,
				' carrying a Type parameter of DEFAULT_COMMUNICATION_METHOD.
				Return Getter("DefaultCommunicationMethodCode")
			End Get
		End Property
		''' <summary>
		''' Reads the same column as DefaultCommunicationMethodCode. The True argument makes
		''' Getter return the code as a string rather than the ICode object.
		''' </summary>
		Public ReadOnly Property DefaultCommunicationMethodCodeString() As System.String
			Get
				Return Getter("DefaultCommunicationMethodCode", True)
			End Get
		End Property
		''' <summary>
		''' Promotional Flag
		''' </summary>
		Public Overridable ReadOnly Property PromotionalFlag() As System.String Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.PromotionalFlag
			Get
				' PromotionalFlag is a string read from a varchar column, whereas the other flags
				' below are Booleans backed by YES_NO columns.
				Return Getter("PromotionalFlag")
			End Get
		End Property
		''' <summary>
		''' Member Only Flag
		''' </summary>
		Public Overridable ReadOnly Property MemberOnlyFlag() As System.Boolean Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.MemberOnlyFlag
			Get
				Return Getter("MemberOnlyFlag")
			End Get
		End Property
		''' <summary>
		''' Allow Email Flag
		''' </summary>
		Public Overridable ReadOnly Property AllowEmailFlag() As System.Boolean Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.AllowEmailFlag
			Get
				Return Getter("AllowEmailFlag")
			End Get
		End Property
		''' <summary>
		''' Allow Fax Flag
		''' </summary>
		Public Overridable ReadOnly Property AllowFaxFlag() As System.Boolean Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.AllowFaxFlag
			Get
				Return Getter("AllowFaxFlag")
			End Get
		End Property
		''' <summary>
		''' Allow Mail Flag
		''' </summary>
		Public Overridable ReadOnly Property AllowMailFlag() As System.Boolean Implements CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView.AllowMailFlag
			Get
				Return Getter("AllowMailFlag")
			End Get
		End Property

		''' <summary>
		''' Follows the same pattern as the usage view: eleven names at indexes 0 to 10, a
		''' Bindable(True) filter, then Sort to fix the order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim Attributes(0) As System.Attribute
			Dim propertyNames(10) As String
			propertyNames(0) = "OptionTypeCode"
			propertyNames(1) = "OptionShortName"
			propertyNames(2) = "OptionShortSubname"
			propertyNames(3) = "ProductId"
			propertyNames(4) = "OptionDescription"
			' The code property sits sixth here even though the list schema adds it last, so
			' descriptor order follows this array rather than schema order.
			propertyNames(5) = "DefaultCommunicationMethodCode"
			propertyNames(6) = "PromotionalFlag"
			propertyNames(7) = "MemberOnlyFlag"
			propertyNames(8) = "AllowEmailFlag"
			propertyNames(9) = "AllowFaxFlag"
			propertyNames(10) = "AllowMailFlag"
			Attributes(0) = New System.ComponentModel.BindableAttribute(True)
			Dim props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingOptInOptionsView)), Attributes)
			' DefaultCommunicationMethodCodeString is not named, so if it is among the returned
			' descriptors, Sort places it after AllowMailFlag.
			Return props.Sort(propertyNames)
		End Function
	End Class
End Namespace
