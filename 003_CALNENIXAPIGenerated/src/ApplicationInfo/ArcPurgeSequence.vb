' Represents one row of the ARC_PURGE_SEQUENCE table as a business object. Each property reads and
' writes its value by name through the inherited Getter and Setter. The columns behind those names
' are defined in the schema that the ArcPurgeSequences collection builds, and ContainerType points
' to that collection. The audit and concurrency values are read-only here. PropertyDescriptors
' supplies the bindable properties in a fixed display order for data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports Enumerations = CALNENIX.Enumerations
Namespace ApplicationInfo
<Serializable()>
<Description("Arc Purge Sequence")>
Public Class ArcPurgeSequence
	Inherits BusinessObject
	implements IArcPurgeSequence
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub
	Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(Schema as ISchema)
		MyBase.New(Schema)
	End Sub
	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context)
	End Sub
	''' <summary>
	''' Returns the collection type ArcPurgeSequences, whose InitializeSchema defines the columns
	''' behind the names passed to Getter and Setter.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get
			Return GetType(ArcPurgeSequences)
		End Get
	End Property

	<XmlIgnore()>
	Public Overridable Property ApplicationName As String
		Get
			Return CStr(Getter("ApplicationName"))
		End Get
		Set(value As String)
			Setter("ApplicationName", value)
		End Set
	End Property
	<XmlIgnore()>
	Public Overridable Property TableName As String
		Get
			Return CStr(Getter("TableName"))
		End Get
		Set(value As String)
			Setter("TableName", value)
		End Set
	End Property
	<XmlIgnore()>
	Public Overridable Property RelatedKeyColumn As String
		Get
			Return CStr(Getter("RelatedKeyColumn"))
		End Get
		Set(value As String)
			Setter("RelatedKeyColumn", value)
		End Set
	End Property
	<XmlIgnore()>
	Public Overridable Property TableSeqNumber As Long Implements CALNENIX.API.ApplicationInfo.IArcPurgeSequence.TableSeqNumber
		Get
			' If Getter returns Nothing, CLng yields 0, so an unset sequence reads as zero instead
			' of failing.
			Return CLng(Getter("TableSeqNumber"))
		End Get
		Set(value As Long)
			Setter("TableSeqNumber", value)
		End Set
	End Property
	''' <summary>
	''' The audit fields and ConcurrencyId have no setter here, so callers cannot change them
	''' through this class.
	''' </summary>
	<XmlIgnore()>
	Public Overridable ReadOnly Property AddedBy As String
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property
	<XmlIgnore()>
	Public Overridable ReadOnly Property AddedOn As DateTime
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property
	<XmlIgnore()>
	Public Overridable ReadOnly Property ChangedBy As String
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property
	<XmlIgnore()>
	Public Overridable ReadOnly Property ChangedOn As DateTime
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property
	<XmlIgnore()>
	Public Overridable ReadOnly Property ConcurrencyId As Long
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property
Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim sort As String()
		Dim atts(0) As Attribute

		' Split yields the nine property names in display order. Each joined piece must keep its
		' trailing comma, or two names would merge into one entry.
		sort = Split("ApplicationName," &	"TableName," &	"RelatedKeyColumn," &	"TableSeqNumber," &	"AddedBy," &	"AddedOn," &	"ChangedBy," &	"ChangedOn," &	"ConcurrencyId", ",")

		' Only properties carrying Bindable(True) pass the attribute filter handed to
		' TypeCache.GetProperties.
		atts(0) = New BindableAttribute(True)

		' Describes the type registered for IArcPurgeSequence, which need not be this class.
		Dim APIType As Type = App.GetAPITypeForInterface(GetType(IArcPurgeSequence))

		Dim descriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(APIType, atts)

		' Sort puts the listed names first, in that order, and any other bindable property follows
		' in the collection's default order.
		Return descriptors.Sort(sort)

	End Function
End Class
End Namespace
