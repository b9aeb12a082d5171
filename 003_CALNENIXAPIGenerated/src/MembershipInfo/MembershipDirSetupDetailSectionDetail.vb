' Represents one row of the MBR_DIR_SETUP_DETAIL_SECTION_DETAIL table, defined by the schema built
' in the companion collection class, as a bindable business object. Each property reads or writes
' a named field through the base Getter and Setter. The five constructors forward a container, a
' DataRow, a schema or serialization state to BusinessObject. ContainerType ties the item to
' MembershipDirSetupDetailSectionDetails. The audit and concurrency fields expose only getters, so
' callers cannot set them through this class. PropertyDescriptors gives data binding a fixed
' column order.
Option Strict On
Option Explicit On
Option Infer Off
#Region "Imports"
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Reflection
Imports System.ComponentModel

#End Region

Namespace MembershipInfo
<System.ComponentModel.Description("Membership Dir Setup Detail Section Detail")> _
<Serializable()> _
Public Class MembershipDirSetupDetailSectionDetail
    Inherits BusinessObject
    Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail

#Region "Constructors"
    ''' <summary>
    '''		Creates a new Membership Dir Setup Detail Section Detail object
    '''	</summary>
    Public Sub New()
    End Sub
    ''' <summary>
    '''		Creates a new Membership Dir Setup Detail Section Detail object
    '''	</summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' CType gives Nothing the DataRow type, so overload resolution picks the base constructor
        ' that takes a container and a DataRow, here with no row.
        MyBase.New(Container, CType(Nothing, DataRow))
    End Sub
    ''' <summary>
    '''		Creates a new Membership Dir Setup Detail Section Detail object
    '''	</summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    '''		Creates a new Membership Dir Setup Detail Section Detail object
    '''	</summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    '''		Serialization
    '''	</summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                   ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Passes the SerializationInfo and StreamingContext straight to the base, so all field
        ' state is restored there.
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Basic Properties"
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type, whose InitializeSchema defines the fields this item reads
            ' and writes.
            ContainerType = GetType(MembershipDirSetupDetailSectionDetails)
        End Get
    End Property

	''' <summary>
	''' The collection schema gives this field KeyPosition 1. It is auto-numbered with the number
	''' generated up front, and it is read-only on update.
	''' </summary>
	<Category("KeyProperty")>
	Public Overridable Property MembershipDirSetupDetailSectionDetailId() As Int64 Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.MembershipDirSetupDetailSectionDetailId
		Get
			' Each string key must match a Name in the collection schema exactly. A misspelt key
			' compiles but fails only at run time.
			Return CType(Getter("MembershipDirSetupDetailSectionDetailId"), System.Int64)
		End Get
		Set(ByVal Value As Int64)
			Setter("MembershipDirSetupDetailSectionDetailId", Value)

		End Set
	End Property

	Public Overridable Property MembershipDirSetupId() As Int64 Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.MembershipDirSetupId
		Get
			Return CType(Getter("MembershipDirSetupId"), System.Int64)
		End Get
		Set(ByVal Value As Int64)
			Setter("MembershipDirSetupId", Value)

		End Set
	End Property

	Public Overridable Property MembershipDirSetupDetailSectionId() As Int64 Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.MembershipDirSetupDetailSectionId
		Get
			Return CType(Getter("MembershipDirSetupDetailSectionId"), System.Int64)
		End Get
		Set(ByVal Value As Int64)
			Setter("MembershipDirSetupDetailSectionId", Value)

		End Set
	End Property

	Public Overridable Property ColumnName() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.ColumnName
		Get
			' String fields are limited by MaxLength in the schema: 60 characters for ColumnName
			' and 50 for CaptionText.
			Return CType(Getter("ColumnName"), System.String)
		End Get
		Set(ByVal Value As String)
			Setter("ColumnName", Value)

		End Set
	End Property

	Public Overridable Property DisplayFlag() As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.DisplayFlag
		Get
			Return CType(Getter("DisplayFlag"), System.Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("DisplayFlag", Value)

		End Set
	End Property

	Public Overridable Property CaptionText() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.CaptionText
		Get
			Return CType(Getter("CaptionText"), System.String)
		End Get
		Set(ByVal Value As String)
			Setter("CaptionText", Value)

		End Set
	End Property

	''' <summary>
	''' This property has no setter, and neither do AddedOn, ChangedBy, ChangedOn or ConcurrencyId.
	''' Their values come only from the underlying row or from the schema defaults.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.AddedBy
		Get
			Return CType(Getter("AddedBy"), System.String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.AddedOn
		Get
			Return CType(Getter("AddedOn"), System.DateTime)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), System.String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), System.DateTime)
		End Get
	End Property

	''' <summary>
	''' The schema stores this as a string of up to 9 characters with a default of "0".
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), System.String)
		End Get
	End Property

	Public Overridable Property SortOrder() As Int32 Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.SortOrder
		Get
			Return CType(Getter("SortOrder"), System.Int32)
		End Get
		Set(ByVal Value As Int32)
			Setter("SortOrder", Value)

		End Set
	End Property

	Public Overridable Property AppearsInPageHeaderFlag() As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail.AppearsInPageHeaderFlag
		Get
			Return CType(Getter("AppearsInPageHeaderFlag"), System.Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("AppearsInPageHeaderFlag", Value)

		End Set
	End Property
#End Region 'Basic Properties

    ''' <summary>
    ''' Builds the descriptors used for data binding. It takes the Bindable properties of the type
    ''' that App maps to the item interface and orders them by the name list below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim Attributes() As Attribute
        Dim PropertyNames() As String

		' ReDim with bound 12 makes 13 slots, indexes 0 to 12, one per property. Adding a property
		' needs a larger bound and a new entry.
		ReDim PropertyNames(12)
		ReDim Attributes(0)

		PropertyNames(0) = "MembershipDirSetupDetailSectionDetailId"
		PropertyNames(1) = "MembershipDirSetupId"
		PropertyNames(2) = "MembershipDirSetupDetailSectionId"
		PropertyNames(3) = "ColumnName"
		PropertyNames(4) = "DisplayFlag"
		PropertyNames(5) = "CaptionText"
		PropertyNames(6) = "AddedBy"
		PropertyNames(7) = "AddedOn"
		PropertyNames(8) = "ChangedBy"
		PropertyNames(9) = "ChangedOn"
		PropertyNames(10) = "ConcurrencyId"
		PropertyNames(11) = "SortOrder"
		PropertyNames(12) = "AppearsInPageHeaderFlag"

		' The attribute array acts as a filter, so only properties marked Bindable(True) are
		' returned.
		Attributes(0) = New BindableAttribute(True)
		' Sort puts the listed names first, in array order, so grid columns follow the order above
		' rather than reflection order.
		PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail)), Attributes).Sort(PropertyNames)
	End Function

End Class
End Namespace
