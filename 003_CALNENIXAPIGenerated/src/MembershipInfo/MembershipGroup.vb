' Wraps one membership group record as a business object whose fields are read and written only by
' name, through the inherited Getter and Setter. Each typed property therefore depends on its
' string key matching a field the base class stores. Each code-valued field has a paired String
' property: it reads the text form through the two-argument Getter, and on write it resolves the
' text back to a code object. Audit fields and child collections are read-only here.
' PropertyDescriptors gives data binding a fixed field order, and ContainerType ties instances to
' the MembershipGroups collection type.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports CALNENIX.API.ProductInfo

Namespace MembershipInfo
	<Serializable(), Description("Membership Group")> _
	Public Class MembershipGroup
		Inherits BusinessObject
        Implements CALNENIX.API.MembershipInfo.IMembershipGroup

#Region "Constructors"
        ''' <summary>
        ''' Parameterless constructor; the base class's own parameterless constructor runs
        ''' implicitly, and no container or row is attached here.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' The typed Nothing picks the (container, DataRow) base overload without an ambiguity
            ' between overloads, so the object gets a container but no row.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        ''' <summary>
        ''' Binds the object to an existing data row inside its container.
        ''' </summary>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; it hands the stored SerializationInfo straight to the base
        ''' class, which holds all field state.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Interface Overrides"

        ''' <summary>
        ''' Gives the base class the collection type that holds these objects, MembershipGroups.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(MembershipGroups)
            End Get
        End Property
#End Region

#Region "IMembershipGroup Interface"

        ''' <summary>
        ''' Each field key passed to Getter and Setter is a literal string, so renaming a property
        ''' without changing its key breaks the link to the stored field.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements IMembershipGroup.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IMembershipGroup.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property Description() As String Implements IMembershipGroup.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(Value As String)
                Setter("Description", Value)
            End Set
        End Property

        Public Overridable Property ActiveFlag() As Boolean Implements IMembershipGroup.ActiveFlag
            Get
                ' If the stored value is Nothing, CType turns it into False, so an unset flag
                ' reads the same as an explicit False.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        Public Overridable Property PrimaryFlag() As Boolean Implements IMembershipGroup.PrimaryFlag
            Get
                Return CType(Getter("PrimaryFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("PrimaryFlag", Value)
            End Set
        End Property

        Public Overridable Property ProrationIntervalCode() As CALNENIX.API.Core.ICode Implements IMembershipGroup.ProrationIntervalCode
            Get
                Return CType(Getter("ProrationIntervalCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("ProrationIntervalCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' The getter asks for the string form of the same ProrationIntervalCode field, and the
        ''' setter routes through the typed property, so both views stay in step.
        ''' </summary>
        Public Property ProrationIntervalCodeString() As String Implements CALNENIX.API.MembershipInfo.IMembershipGroup.ProrationIntervalCodeString
            Get
                Return CType(Getter("ProrationIntervalCode", True), String)
            End Get
            Set(Value As String)
                ' The lookup list comes from the current code object, so ProrationIntervalCode
                ' must already hold a non-null code before a string is assigned, or the List call
                ' fails.
                ProrationIntervalCode = ProrationIntervalCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property DefaultStartMask() As CALNENIX.API.Core.ICode Implements IMembershipGroup.DefaultStartMask
            Get
                Return CType(Getter("DefaultStartMask"), CALNENIX.API.Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("DefaultStartMask", Value)
            End Set
        End Property
        ''' <summary>
        ''' This follows the same string-to-code pairing as ProrationIntervalCodeString, but on the
        ''' DefaultStartMask field.
        ''' </summary>
        Public Property DefaultStartMaskString() As String Implements IMembershipGroup.DefaultStartMaskString
            Get
                Return CType(Getter("DefaultStartMask", True), String)
            End Get
            Set(Value As String)
                ' The current DefaultStartMask must be non-null, because its List resolves the
                ' text into a new code object.
                DefaultStartMask = DefaultStartMask.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property DefaultEndMask() As CALNENIX.API.Core.ICode Implements IMembershipGroup.DefaultEndMask
            Get
                Return CType(Getter("DefaultEndMask"), CALNENIX.API.Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("DefaultEndMask", Value)
            End Set
        End Property
        Public Property DefaultEndMaskString() As String Implements IMembershipGroup.DefaultEndMaskString
            Get
                Return CType(Getter("DefaultEndMask", True), String)
            End Get
            Set(Value As String)
                ' Resolution happens through the existing DefaultEndMask code's List, so assigning
                ' a string needs a code object to be present first.
                DefaultEndMask = DefaultEndMask.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property DefaultGraceMonths() As Integer Implements IMembershipGroup.DefaultGraceMonths
            Get
                ' A missing value casts to 0, so zero grace months and "not set" cannot be told
                ' apart here.
                Return CType(Getter("DefaultGraceMonths"), Integer)
            End Get
            Set(Value As Integer)
                Setter("DefaultGraceMonths", Value)
            End Set
        End Property

        Public Overridable Property StartDateChngFlag() As Boolean Implements IMembershipGroup.StartDateChngFlag
            Get
                Return CType(Getter("StartDateChngFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("StartDateChngFlag", Value)
            End Set
        End Property

        Public Overridable Property EndDateChngFlag() As Boolean Implements IMembershipGroup.EndDateChngFlag
            Get
                Return CType(Getter("EndDateChngFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("EndDateChngFlag", Value)
            End Set
        End Property

        Public Overridable Property DefaultProrateAmountFlag() As Boolean Implements IMembershipGroup.DefaultProrateAmountFlag
            Get
                Return CType(Getter("DefaultProrateAmountFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("DefaultProrateAmountFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields AddedBy through ConcurrencyId have getters only, so callers cannot set
        ''' them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IMembershipGroup.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IMembershipGroup.AddedOn
            Get
                ' CType(Nothing, Date) gives Date.MinValue, which is what a record without this
                ' field reports.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IMembershipGroup.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IMembershipGroup.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMembershipGroup.ConcurrencyId
            Get
                ' This value is exposed read-only; nothing in this class ever writes it.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' The related-record lists come back through the same named-field Getter as the scalar
        ''' fields, cast to their interface types.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerCurrentMembershipInfoList() As ICustomerCurrentMembershipInfoList Implements IMembershipGroup.CustomerCurrentMembershipInfoList
            Get
                Return CType(Getter("CustomerCurrentMembershipInfoList"), ICustomerCurrentMembershipInfoList)
            End Get
        End Property

        Public Overridable ReadOnly Property Details() As IMembershipGroupDetails Implements IMembershipGroup.Details
            Get
                Return CType(Getter("Details"), IMembershipGroupDetails)
            End Get
        End Property

        Public Overridable Property MemberGroup() As String Implements IMembershipGroup.MemberGroup
            Get
                Return CType(Getter("MemberGroup"), String)
            End Get
            Set(Value As String)
                Setter("MemberGroup", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property Products() As IProducts Implements IMembershipGroup.Products
            Get
                Return CType(Getter("Products"), IProducts)
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other members, this flag is a plain field and not stored through Setter. Only
        ''' code in the same assembly can assign it, and it defaults to False until that happens.
        ''' </summary>
        Friend _IsProductsExistsForMemberGroup As Boolean
        ''' <summary>
        ''' This property returns the Friend field directly, with no lookup in the base class's
        ''' field store.
        ''' </summary>
        Public Overridable ReadOnly Property IsProductsExistsForMemberGroup As Boolean Implements IMembershipGroup.IsProductsExistsForMemberGroup
            Get
                Return Me._IsProductsExistsForMemberGroup
            End Get
        End Property

        ''' <summary>
        ''' An ordinary stored flag, read and written through the base class like the other Boolean
        ''' fields.
        ''' </summary>
        Public Overridable Property IncludeInMemberCountsFlag() As Boolean Implements IMembershipGroup.IncludeInMemberCountsFlag
            Get
                Return CType(Getter("IncludeInMemberCountsFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("IncludeInMemberCountsFlag", Value)
            End Set
        End Property

#End Region

#Region "PropertyDescriptors"
        ''' <summary>
        ''' Shadows hides any shared PropertyDescriptors on the base class, so callers must name
        ''' MembershipGroup to get this field ordering.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Const cBindingAttributeName = 0
            ' A VB array bound of 0 gives exactly one slot, which holds the
            ' BindableAttribute(True) filter passed to GetProperties.
            Dim cAttributesArray(cBindingAttributeName) As System.Attribute
            cAttributesArray(cBindingAttributeName) = New System.ComponentModel.BindableAttribute(True)

            ' Upper bound 18 makes 19 entries, indexes 0 to 18; adding a field means raising this
            ' bound and appending a line.
            Dim propertyList(18) As String
            propertyList(0) = "OrganizationId"
            propertyList(1) = "OrganizationUnitId"
            propertyList(2) = "Description"
            propertyList(3) = "ActiveFlag"
            propertyList(4) = "PrimaryFlag"
            ' Only the code-object fields are listed; their String companions are not named in the
            ' order.
            propertyList(5) = "ProrationIntervalCode"
            propertyList(6) = "DefaultStartMask"
            propertyList(7) = "DefaultEndMask"
            propertyList(8) = "DefaultGraceMonths"
            propertyList(9) = "StartDateChngFlag"
            propertyList(10) = "EndDateChngFlag"
            propertyList(11) = "DefaultProrateAmountFlag"
            propertyList(12) = "AddedBy"
            propertyList(13) = "AddedOn"
            propertyList(14) = "ChangedBy"
            propertyList(15) = "ChangedOn"
            propertyList(16) = "ConcurrencyId"
            propertyList(17) = "MemberGroup"
            propertyList(18) = "IncludeInMemberCountsFlag"
            ' The descriptors are built for the API type mapped from IMembershipGroup, not for
            ' this class directly, with the bindable attribute array as the filter.
            Dim theProperties As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IMembershipGroup)), cAttributesArray)
            ' PropertyDescriptorCollection.Sort puts the named properties first in list order. Any
            ' property left off the list, such as Products or Details, follows in the collection's
            ' default alphabetical order.
            Return theProperties.Sort(propertyList)
        End Function
#End Region

#Region "Custom Client Code"
        ' ** Custom Client Code Is Inserted Here **
#End Region
	End Class
End Namespace
