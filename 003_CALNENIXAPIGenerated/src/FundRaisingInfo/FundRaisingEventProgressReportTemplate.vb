' Wraps one fund-raising event progress report template record as a business object whose typed
' properties read and write named fields through the inherited Getter and Setter, so the field
' names used here are the only link to the stored data. Instances are created empty, from a
' schema, from serialized state, or attached to a container collection with an optional existing
' DataRow. ContainerType ties each instance to the FundRaisingEventProgressReportTemplates
' collection type. The shared PropertyDescriptors function returns the bindable properties in a
' fixed column order that follows the same field names.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

''' <summary>
''' Each property is Overridable, so a subclass can intercept individual field reads and writes
''' without changing the storage keys.
''' </summary>
<Serializable(), Description("Fund Raising Event Progress Report Template")> _
Public Class FundRaisingEventProgressReportTemplate
        Inherits BusinessObject
        Implements IFundRaisingEventProgressReportTemplate

#Region "CodeTemplates/BusinessObjects/default_constructors.txt"

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Attaches to a container without a backing row by passing Nothing as the row, leaving row
		''' handling to the base class.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Wraps an already loaded DataRow so that its values come back through Getter.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' This is the constructor signature that runtime serialization calls when rebuilding an
		''' ISerializable object; the serialized state goes straight to the base constructor.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' The returned type is the collection class that groups these templates.
                ContainerType = GetType(FundRaisingEventProgressReportTemplates)
            End Get
        End Property

#End Region

#Region "CodeTemplates/BusinessObjects/default_properties.txt"

		<Description("FundRaisingEventProgressReportTemplateId")> _
		Public Overridable Property FundRaisingEventProgressReportTemplateId() As Long Implements IFundRaisingEventProgressReportTemplate.FundRaisingEventProgressReportTemplateId
			Get
				' The string key must match the field name exactly, and the same name appears in
				' the PropertyDescriptors list; renaming one without the others breaks the
				' mapping.
				Return CType(Getter("FundRaisingEventProgressReportTemplateId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("FundRaisingEventProgressReportTemplateId", Value)
			End Set
		End Property


		<Description("TemplateName")> _
		Public Overridable Property TemplateName() As String Implements IFundRaisingEventProgressReportTemplate.TemplateName
			Get
				Return CType(Getter("TemplateName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("TemplateName", Value)
			End Set
		End Property


		<Description("TemplateDescription")> _
		Public Overridable Property TemplateDescription() As String Implements IFundRaisingEventProgressReportTemplate.TemplateDescription
			Get
				Return CType(Getter("TemplateDescription"), String)
			End Get
			Set(ByVal Value As String)
				Setter("TemplateDescription", Value)
			End Set
		End Property


		<Description("AvailableBeginDate")> _
		Public Overridable Property AvailableBeginDate() As Date Implements IFundRaisingEventProgressReportTemplate.AvailableBeginDate
			Get
				' A stored value of Nothing converts to Date's default value rather than failing,
				' so a missing begin date reads as the minimum date.
				Return CType(Getter("AvailableBeginDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("AvailableBeginDate", Value)
			End Set
		End Property


		<Description("AvailalbeEndDate")> _
		Public Overridable Property AvailalbeEndDate() As Date Implements IFundRaisingEventProgressReportTemplate.AvailalbeEndDate
			Get
				' The key is spelled as the field is named, so any lookup by this name must use
				' the same spelling.
				Return CType(Getter("AvailalbeEndDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("AvailalbeEndDate", Value)
			End Set
		End Property


		<Description("ActiveFlag")> _
		Public Overridable Property ActiveFlag() As Boolean Implements IFundRaisingEventProgressReportTemplate.ActiveFlag
			Get
				' With Option Strict On, a stored value of another boxed type makes CType throw
				' InvalidCastException rather than coerce silently.
				Return CType(Getter("ActiveFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property


		<Description("NationalFlag")> _
		Public Overridable Property NationalFlag() As Boolean Implements IFundRaisingEventProgressReportTemplate.NationalFlag
			Get
				Return CType(Getter("NationalFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("NationalFlag", Value)
			End Set
		End Property


		<Description("ChapterMasterCustomerId")> _
		Public Overridable Property ChapterMasterCustomerId() As String Implements IFundRaisingEventProgressReportTemplate.ChapterMasterCustomerId
			Get
				Return CType(Getter("ChapterMasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ChapterMasterCustomerId", Value)
			End Set
		End Property


		<Description("ChapterSubCustomerId")> _
		Public Overridable Property ChapterSubCustomerId() As Integer Implements IFundRaisingEventProgressReportTemplate.ChapterSubCustomerId
			Get
				' Nothing converts to 0 here, so a missing sub-customer id can't be told apart
				' from a real 0 through this property.
				Return CType(Getter("ChapterSubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("ChapterSubCustomerId", Value)
			End Set
		End Property


		<Description("DefaultMergeText1")> _
		Public Overridable Property DefaultMergeText1() As String Implements IFundRaisingEventProgressReportTemplate.DefaultMergeText1
			Get
				Return CType(Getter("DefaultMergeText1"), String)
			End Get
			Set(ByVal Value As String)
				Setter("DefaultMergeText1", Value)
			End Set
		End Property


		<Description("DefaultMergeText2")> _
		Public Overridable Property DefaultMergeText2() As String Implements IFundRaisingEventProgressReportTemplate.DefaultMergeText2
			Get
				Return CType(Getter("DefaultMergeText2"), String)
			End Get
			Set(ByVal Value As String)
				Setter("DefaultMergeText2", Value)
			End Set
		End Property


		<Description("TemplateTypeCode")> _
		Public Overridable Property TemplateTypeCode() As ICode Implements IFundRaisingEventProgressReportTemplate.TemplateTypeCode
			Get
				' The field holds an ICode object rather than a plain string;
				' TemplateTypeCodeString gives the text form.
				Return CType(Getter("TemplateTypeCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("TemplateTypeCode", Value)
			End Set
		End Property

		<Description("TemplateTypeCode")> _
		Public Property TemplateTypeCodeString() As String
			Get
			    ' Reads the same TemplateTypeCode field, passing True as Getter's second argument,
			    ' and casts the result to String.
			    Return CType(Getter("TemplateTypeCode", True), String)
			End Get
			Set (ByVal Value As String)
				' The lookup goes through the current TemplateTypeCode value's List, so this
				' setter needs that property to already hold a code object before a string is
				' assigned.
				TemplateTypeCode = TemplateTypeCode.List(Value).ToCodeObject
			End Set
		End Property


		<Description("AddedBy")> _
		Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventProgressReportTemplate.AddedBy
			Get
				' The audit fields have no setter in this class, so their values come only from
				' the backing data.
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property


		<Description("AddedOn")> _
		Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventProgressReportTemplate.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property


		<Description("ChangedBy")> _
		Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventProgressReportTemplate.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property


		<Description("ChangedOn")> _
		Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventProgressReportTemplate.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property


		<Description("ConcurrencyId")> _
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventProgressReportTemplate.ConcurrencyId
			Get
				' Like the other value-type fields, a missing ConcurrencyId converts to 0.
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property


#End Region

#Region "CodeTemplates/BusinessObjects/default_method_property_descriptors.txt"

		''' <summary>
		''' Builds the descriptor set used for data binding, in a fixed order.
		''' </summary>
		Public Shared Function PropertyDescriptors As PropertyDescriptorCollection
			Dim ar() As Attribute
			Dim pdc As PropertyDescriptorCollection
			' The upper bound is 16, which gives the 17 slots 0 to 16, one for each interface
			' field below.
			Dim Names(16) As String
			' A single-element attribute array, so GetProperties filters on exactly one attribute.
			Redim ar(0)
			Names(0) = "FundRaisingEventProgressReportTemplateId"
			Names(1) = "TemplateName"
			Names(2) = "TemplateDescription"
			Names(3) = "AvailableBeginDate"
			Names(4) = "AvailalbeEndDate"
			Names(5) = "ActiveFlag"
			Names(6) = "NationalFlag"
			Names(7) = "ChapterMasterCustomerId"
			Names(8) = "ChapterSubCustomerId"
			Names(9) = "DefaultMergeText1"
			Names(10) = "DefaultMergeText2"
			Names(11) = "TemplateTypeCode"
			Names(12) = "AddedBy"
			Names(13) = "AddedOn"
			Names(14) = "ChangedBy"
			Names(15) = "ChangedOn"
			Names(16) = "ConcurrencyId"
			' Only properties marked Bindable(True) pass the filter.
			ar(0) = New BindableAttribute(True)
			' Descriptors come from the API type mapped to the interface, not from this class
			' directly, through the application's type cache.
			pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingEventProgressReportTemplate)), ar)
				' Sort with a names array returns the descriptors in the order of Names, so the
				' list above fixes the column order.
				Return pdc.Sort(Names)
		End Function

#End Region

End Class

End Namespace
