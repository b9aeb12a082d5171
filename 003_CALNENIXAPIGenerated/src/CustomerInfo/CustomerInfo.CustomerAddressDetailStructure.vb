' Holds one row of customer address layout settings as a business object, with every property
' reading or writing a named column through the inherited Getter and Setter. A private constant
' holds each column name. The constructors all pass straight to BusinessObject: a bare object, one
' attached to a collection with or without a DataRow, one built from a schema, or one rebuilt from
' serialization data. ContainerType tells the base class which collection type holds these
' objects. The shared PropertyDescriptors function returns the bindable properties in a fixed
' order built from the same column constants.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    <Serializable()> _
    <Description("Customer Address Detail Structure")> _
    Public Class CustomerAddressDetailStructure
        Inherits BusinessObject
        Implements ICustomerAddressDetailStructure

        Public Sub New()
            MyBase.new()
        End Sub
        ''' <summary>
        ''' Passes Nothing for the row, so the object is tied to its collection without supplying an
        ''' existing DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.new(Container, Nothing)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.new(Schema)
        End Sub
        ''' <summary>
        ''' Serialization constructor that lets the object be rebuilt from SerializationInfo; all
        ''' restoring is done by the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Reports CustomerAddressDetailStructures as the collection type for these objects, for
        ''' use by the base class and its callers.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(CustomerAddressDetailStructures)
            End Get
        End Property

        ''' <summary>
        ''' Each column constant is used twice: as the key for Getter and Setter, and in the
        ''' sortOrder array of PropertyDescriptors, where it is matched against property names. Each
        ''' constant's value must therefore stay equal to its property's name, or that property
        ''' loses its fixed position.
        ''' </summary>
        Private Const cRecordTypeField As String = "RecordType"
        'Record type for address (Billing, Delivery, etc)
        Public Overridable Property RecordType() As String Implements ICustomerAddressDetailStructure.RecordType
            Get
                Return CStr(Getter(cRecordTypeField))
            End Get
            Set(ByVal Value As String)
                Setter(cRecordTypeField, Value)
            End Set
        End Property

        Private Const cFieldNameField As String = "FieldName"
        'Address Field Name
        Public Overridable Property FieldName() As String Implements ICustomerAddressDetailStructure.FieldName
            Get
                Return CStr(Getter(cFieldNameField))
            End Get
            Set(ByVal Value As String)
                Setter(cFieldNameField, Value)
            End Set
        End Property

        Private Const cCaptionField As String = "Caption"
        'Field Caption
        Public Overridable Property Caption() As String Implements ICustomerAddressDetailStructure.Caption
            Get
                Return CStr(Getter(cCaptionField))
            End Get
            Set(ByVal Value As String)
                Setter(cCaptionField, Value)
            End Set
        End Property

        Private Const cLineNumberField As String = "LineNumber"
        'Order on Screen
        Public Overridable Property LineNumber() As Integer Implements ICustomerAddressDetailStructure.LineNumber
            Get
                ' CInt turns a Nothing result from Getter into 0, so an unset line number reads as
                ' 0 rather than failing.
                Return CInt(Getter(cLineNumberField))
            End Get
            Set(ByVal Value As Integer)
                Setter(cLineNumberField, Value)
            End Set
        End Property

        Private Const cPositionField As String = "Position"
        'Order of the data
        Public Overridable Property Position() As Integer Implements ICustomerAddressDetailStructure.Position
            Get
                Return CInt(Getter(cPositionField))
            End Get
            Set(ByVal Value As Integer)
                Setter(cPositionField, Value)
            End Set
        End Property

        Private Const cDelimiterField As String = "Delimiter"
        'Delimiter character within the address field
        Public Overridable Property Delimiter() As String Implements ICustomerAddressDetailStructure.Delimiter
            Get
                Return CStr(Getter(cDelimiterField))
            End Get
            Set(ByVal Value As String)
                Setter(cDelimiterField, Value)
            End Set
        End Property

        Private Const cPrefixField As String = "Prefix"
        'Prefix characters before the address field
        Public Overridable Property Prefix() As String Implements ICustomerAddressDetailStructure.Prefix
            Get
                Return CStr(Getter(cPrefixField))
            End Get
            Set(ByVal Value As String)
                Setter(cPrefixField, Value)
            End Set
        End Property

        Private Const cScreenFlagField As String = "ScreenFlag"
        'Is this field required on address screen
        Public Overridable Property ScreenFlag() As Boolean Implements ICustomerAddressDetailStructure.ScreenFlag
            Get
                ' CBool turns a Nothing result into False, so an unset flag reads as not set.
                Return CBool(Getter(cScreenFlagField))
            End Get
            Set(ByVal Value As Boolean)
                Setter(cScreenFlagField, Value)
            End Set
        End Property

        Private Const cLabelFlagField As String = "LabelFlag"
        'Can this field be printed on labels
        Public Overridable Property LabelFlag() As Boolean Implements ICustomerAddressDetailStructure.LabelFlag
            Get
                Return CBool(Getter(cLabelFlagField))
            End Get
            Set(ByVal Value As Boolean)
                Setter(cLabelFlagField, Value)
            End Set
        End Property

        Private Const cRequiredFlagField As String = "RequiredFlag"
        'Is this a required field
        Public Overridable Property RequiredFlag() As Boolean Implements ICustomerAddressDetailStructure.RequiredFlag
            Get
                Return CBool(Getter(cRequiredFlagField))
            End Get
            Set(ByVal Value As Boolean)
                Setter(cRequiredFlagField, Value)
            End Set
        End Property

        Private Const cMaxLengthField As String = "MaxLength"
        'Max data length
        Public Overridable Property MaxLength() As Integer Implements ICustomerAddressDetailStructure.MaxLength
            Get
                Return CInt(Getter(cMaxLengthField))
            End Get
            Set(ByVal Value As Integer)
                Setter(cMaxLengthField, Value)
            End Set
        End Property

        Private Const cAddedByField As String = "AddedBy"
        ''' <summary>
        ''' The audit properties from here to ConcurrencyId have no Set block, so this class never
        ''' writes them. Their values come only from whatever filled the underlying data.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerAddressDetailStructure.AddedBy
            Get
                Return CStr(Getter(cAddedByField))
            End Get
        End Property

        Private Const cAddedOnField As String = "AddedOn"
        Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerAddressDetailStructure.AddedOn
            Get
                Return CDate(Getter(cAddedOnField))
            End Get
        End Property

        Private Const cChangedByField As String = "ChangedBy"
        Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerAddressDetailStructure.ChangedBy
            Get
                Return CStr(Getter(cChangedByField))
            End Get
        End Property

        Private Const cChangedOnField As String = "ChangedOn"
        Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerAddressDetailStructure.ChangedOn
            Get
                Return CDate(Getter(cChangedOnField))
            End Get
        End Property

        Private Const cConcurrencyIdField As String = "ConcurrencyId"
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerAddressDetailStructure.ConcurrencyId
            Get
                ' CLng widens the stored value to Long; as with CInt, a Nothing value becomes 0.
                Return CLng(Getter(cConcurrencyIdField))
            End Get
        End Property

        ''' <summary>
        ''' Builds the descriptor list used for data binding in three steps. It maps the interface
        ''' to its API type, fetches that type's properties from the type cache together with a
        ''' Bindable(True) attribute array, and then imposes the fixed column order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim baseProperties As System.ComponentModel.PropertyDescriptorCollection
            ' Lists all sixteen column constants in declaration order. A new property that should
            ' have a fixed place must be added here as well as declared above.
            Dim sortOrder() As String = New String() {cRecordTypeField, cFieldNameField, cCaptionField, cLineNumberField, _
                                              cPositionField, cDelimiterField, cPrefixField, cScreenFlagField, _
                                              cLabelFlagField, cRequiredFlagField, cMaxLengthField, cAddedByField, cAddedOnField, _
                                              cChangedByField, cChangedOnField, cConcurrencyIdField}
            Dim attrList() As Attribute = New Attribute() {New BindableAttribute(True)}

            ' Descriptors come from whatever type App returns for ICustomerAddressDetailStructure,
            ' not directly from GetType(CustomerAddressDetailStructure).
            baseProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerAddressDetailStructure)), attrList)

            ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
            ' first, in array order. Any properties not named follow in the collection's default
            ' order, which is usually alphabetical. For example, RecordType comes before FieldName
            ' because of the array, not because of their names.
            Return baseProperties.Sort(sortOrder)
        End Function

    End Class

End Namespace
