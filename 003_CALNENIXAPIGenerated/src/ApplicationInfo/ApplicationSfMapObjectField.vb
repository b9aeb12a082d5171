' Defines a serializable business object for one field-mapping record, with each column exposed as
' a typed property. Each property reads and writes through the inherited name-keyed Getter and
' Setter, so the class holds no fields of its own. Constructors hand off to the base for empty,
' collection-bound, row-bound, schema-based or deserialized instances. FieldActionTypeCode and
' FieldActionTypeCodeString give two views of one stored entry: a code object and a string. A
' shared PropertyDescriptors function returns bindable descriptors in a fixed column order, and it
' can be called before any instance exists.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.Data
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

Namespace ApplicationInfo

    ''' <summary>
    ''' The Description attribute supplies display text for the type through System.ComponentModel,
    ''' and Serializable lets runtime serialization carry instances; all stored state sits in the
    ''' base class under string keys.
    ''' </summary>
    <Description("Application Sf Map Object Field"),
        Serializable>
    Public Class ApplicationSfMapObjectField
        Inherits BusinessObject
        Implements IApplicationSfMapObjectField


#Region "Constructors"
        ''' <summary>
        ''' Constructs a new ApplicationSfMapObjectField
        ''' </summary>
        Public Sub New()
            ' Leaves container, row and schema to the base defaults; use one of the other
            ' overloads when the object must belong to a collection or wrap existing data.
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Constructs a new ApplicationSfMapObjectField
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the object joins its collection without existing row
            ' data; this is the same as calling the two-argument overload with a null row.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Constructs a new ApplicationSfMapObjectField
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Wraps an existing DataRow, so later property reads go through Getter against that
            ' row's data.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates a new instance from a schema.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            ' Builds the instance from schema information rather than from a collection or a row.
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Constructor to de-serialize an object.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Matches the constructor signature that runtime serialization calls for types with
            ' custom serialization; the base rebuilds state from info, so nothing here needs to
            ' change when a property is added.
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Reports the collection type that holds these objects, so shared base code can work with
        ''' the right container without knowing this class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(ApplicationSfMapObjectFields)
            End Get
        End Property

#Region "ApplicationSfMapObjectFieldId"

        ''' <summary>
        ''' PropertyType information information for the ApplicationSfMapObjectFieldId business property.
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property ApplicationSfMapObjectFieldId() As Long Implements IApplicationSfMapObjectField.ApplicationSfMapObjectFieldId
            Get
                ' Key strings passed to Getter and Setter must match the names in
                ' PropertyDescriptors exactly, because a misspelt key still compiles but reaches a
                ' different entry; CType is needed because Option Strict forbids converting
                ' Getter's Object result to Long implicitly.
                Return CType(Getter("ApplicationSfMapObjectFieldId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Writes under the same key the getter reads, which keeps the get and set pair
                ' symmetric.
                Setter("ApplicationSfMapObjectFieldId", Value)
            End Set
        End Property


#End Region

#Region "ApplicationSfMapObjectId"

        ''' <summary>
        ''' PropertyType information information for the ApplicationSfMapObjectId business property.
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property ApplicationSfMapObjectId() As Long Implements IApplicationSfMapObjectField.ApplicationSfMapObjectId
            Get
                ' A second Long key kept the same way; nothing here checks that it refers to an
                ' existing record.
                Return CType(Getter("ApplicationSfMapObjectId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ApplicationSfMapObjectId", Value)
            End Set
        End Property


#End Region

#Region "PersonifyFieldName"

        ''' <summary>
        ''' PropertyType information information for the PersonifyFieldName business property.
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property PersonifyFieldName() As String Implements IApplicationSfMapObjectField.PersonifyFieldName
            Get
                ' If Getter returns Nothing, CType passes Nothing through as the string result,
                ' and no trimming or defaulting happens here.
                Return CType(Getter("PersonifyFieldName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PersonifyFieldName", Value)
            End Set
        End Property


#End Region

#Region "SalesforceFieldName"

        ''' <summary>
        ''' PropertyType information information for the SalesforceFieldName business property.
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property SalesforceFieldName() As String Implements IApplicationSfMapObjectField.SalesforceFieldName
            Get
                ' Stored apart from PersonifyFieldName, and nothing here requires either name to
                ' be set.
                Return CType(Getter("SalesforceFieldName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SalesforceFieldName", Value)
            End Set
        End Property


#End Region

#Region "FieldActionTypeCode"

        ''' <summary>
        ''' Field Action Type Code
        ''' </summary>
        ''' <returns>Code object</returns>
        Public Overridable Property FieldActionTypeCode As ICode Implements IApplicationSfMapObjectField.FieldActionTypeCode
            Get
                ' Casts the stored entry to ICode; FieldActionTypeCodeString reads the same
                ' "FieldActionTypeCode" key, so both properties describe one entry.
                Return CType(Getter("FieldActionTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("FieldActionTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Field Action Type Code Key
        ''' </summary>
        Public Property FieldActionTypeCodeString As String Implements IApplicationSfMapObjectField.FieldActionTypeCodeString
            Get
                ' Reads the same key with the extra True argument and casts the result to String
                ' instead of ICode, giving the string form that the setter below accepts.
                Return CType(Getter("FieldActionTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks the string up in the List of the current FieldActionTypeCode object and
                ' turns the match into a code object with ToCodeObject, then stores it through the
                ' ICode property, so both views change together.
                FieldActionTypeCode = FieldActionTypeCode.List(Value).ToCodeObject
            End Set
        End Property
#End Region

#Region "ActiveFlag"

        ''' <summary>
        ''' Active Flag
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property ActiveFlag() As Boolean Implements IApplicationSfMapObjectField.ActiveFlag
            Get
                ' Under Option Strict the stored Object must convert to Boolean for this cast to
                ' succeed.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property


#End Region

#Region "AddedBy"

        ''' <summary>
        ''' Added By
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationSfMapObjectField.AddedBy
            Get
                ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so
                ' callers can only read them; their values are whatever the base holds under these
                ' keys.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property


#End Region

#Region "AddedOn"

        ''' <summary>
        ''' Added On
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationSfMapObjectField.AddedOn
            Get
                ' Returns the stored Date as cast, with no time zone conversion here.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property


#End Region

#Region "ChangedBy"

        ''' <summary>
        ''' Changed By
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationSfMapObjectField.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property


#End Region

#Region "ChangedOn"

        ''' <summary>
        ''' Changed On
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationSfMapObjectField.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property


#End Region

#Region "ConcurrencyId"

        ''' <summary>
        ''' Concurrency Control Number
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationSfMapObjectField.ConcurrencyId
            Get
                ' Read-only like the audit fields, yet it is still listed in PropertyDescriptors,
                ' so it appears in bound column information.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property


#End Region

#Region "BooleanOppositeSyncFlag"

        ''' <summary>
        ''' Boolean Opposite Sync Flag
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property BooleanOppositeSyncFlag() As Boolean Implements IApplicationSfMapObjectField.BooleanOppositeSyncFlag
            Get
                ' Kept as its own entry; no property here derives this flag from ActiveFlag or any
                ' other flag.
                Return CType(Getter("BooleanOppositeSyncFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("BooleanOppositeSyncFlag", Value)
            End Set
        End Property


#End Region

#Region "DisplayOrder"

        ''' <summary>
        ''' Lookup Display Order
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property DisplayOrder() As Integer Implements IApplicationSfMapObjectField.DisplayOrder
            Get
                ' An Integer, unlike the Long keys, so copying a Long value into it needs an
                ' explicit conversion under Option Strict.
                Return CType(Getter("DisplayOrder"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("DisplayOrder", Value)
            End Set
        End Property


#End Region

#Region "SystemFlag"

        ''' <summary>
        ''' System Flag
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property SystemFlag() As Boolean Implements IApplicationSfMapObjectField.SystemFlag
            Get
                Return CType(Getter("SystemFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("SystemFlag", Value)
            End Set
        End Property


#End Region

#Region "MultiSelectFlag"

        ''' <summary>
        ''' Multiselect Flag
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property MultiSelectFlag() As Boolean Implements IApplicationSfMapObjectField.MultiSelectFlag
            Get
                Return CType(Getter("MultiSelectFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("MultiSelectFlag", Value)
            End Set
        End Property


#End Region

#Region "P360SeparationOperator"

        ''' <summary>
        ''' Personify360 Separation Operator
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property P360SeparationOperator() As String Implements IApplicationSfMapObjectField.P360SeparationOperator
            Get
                ' The two separation operator strings are separate entries, and neither is checked
                ' for length or content here.
                Return CType(Getter("P360SeparationOperator"), String)
            End Get
            Set(ByVal Value As String)
                Setter("P360SeparationOperator", Value)
            End Set
        End Property


#End Region

#Region "SFDCSeparationOperator"

        ''' <summary>
        ''' Salesforce.com Separation Operator
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property SFDCSeparationOperator() As String Implements IApplicationSfMapObjectField.SFDCSeparationOperator
            Get
                Return CType(Getter("SFDCSeparationOperator"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SFDCSeparationOperator", Value)
            End Set
        End Property


#End Region

#Region "FieldIsBoolean"

        ''' <summary>
        ''' Boolean Flag
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property FieldIsBoolean() As Boolean Implements IApplicationSfMapObjectField.FieldIsBoolean
            Get
                ' FieldIsBoolean and FieldIsCode are independent entries; nothing here stops both
                ' from being True at once.
                Return CType(Getter("FieldIsBoolean"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("FieldIsBoolean", Value)
            End Set
        End Property


#End Region

#Region "FieldIsCode"

        ''' <summary>
        ''' Code Table Flag
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property FieldIsCode() As Boolean Implements IApplicationSfMapObjectField.FieldIsCode
            Get
                Return CType(Getter("FieldIsCode"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("FieldIsCode", Value)
            End Set
        End Property


#End Region

#Region "ApplicationSfLookupMasterId"

        ''' <summary>
        ''' PropertyType information information for the ApplicationSfLookupMasterId business property.
        ''' </summary>
        ''' <returns>PropertyType information</returns>
        Public Overridable Property ApplicationSfLookupMasterId() As Long Implements IApplicationSfMapObjectField.ApplicationSfLookupMasterId
            Get
                ' Holds the lookup master key as a Long; SfLookupMaster reads a separate key, so
                ' this property does not return the related object.
                Return CType(Getter("ApplicationSfLookupMasterId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ApplicationSfLookupMasterId", Value)
            End Set
        End Property


#End Region

#Region "IApplicationSfLookupMaster"

        ''' <summary>
        ''' Returns a business object representing a ApplicationSfLookupMaster.
        ''' </summary>
        Public Overridable ReadOnly Property SfLookupMaster As IApplicationSfLookupMaster Implements IApplicationSfMapObjectField.SfLookupMaster
            Get
                ' Read-only and backed by its own "SfLookupMaster" key; it is not one of the names
                ' in the PropertyDescriptors list.
                Return CType(Getter("SfLookupMaster"), IApplicationSfLookupMaster)
            End Get
        End Property

#End Region


#End Region

#Region "SortOrder Functions Model-Tier"

        ''' <summary>
        ''' Moves the order up for this business object's record.
        ''' </summary>
        Public Overridable Sub MoveSortOrderUp() Implements IApplicationSfMapObjectField.MoveSortOrderUp
            Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Moves the order down for this business object's record.
        ''' </summary>
        Public Overridable Sub MoveSortOrderDown() Implements IApplicationSfMapObjectField.MoveSortOrderDown
            Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

#End Region

#Region "Property Descriptors"

        ''' <summary>
        ''' This property returns Column Information such as the Caption, Datatype,
        ''' ColumnName, MaxLength, AllowDbNull, and ReadOnly properties.
        ''' </summary>
        ''' <returns>PropertyDescriptorCollection with column information</returns>
        ''' <remarks>PropertyDescriptor information doesn't change per instance. It needs to be available before an instance is created.</remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Shared, so callers reach it through the type before any instance exists; it rebuilds
            ' the descriptor set on each call.
            Dim RetVal As PropertyDescriptorCollection
            ' A one-element attribute array holding BindableAttribute(True), passed to
            ' GetProperties as the attribute filter.
            Dim Attributes(0) As Attribute
            Attributes(0) = New BindableAttribute(True)

            ' VB array bounds are upper indexes, so SortedFields(19) has 20 slots, 0 through 19,
            ' one for each name below; adding a column means raising the bound and appending its
            ' name, or the new name has no place in this fixed order.
            Dim SortedFields(19) As String
            SortedFields(0) = "ApplicationSfMapObjectFieldId"
            SortedFields(1) = "ApplicationSfMapObjectId"
            SortedFields(2) = "PersonifyFieldName"
            SortedFields(3) = "SalesforceFieldName"
            SortedFields(4) = "FieldActionTypeCode"
            SortedFields(5) = "ActiveFlag"
            SortedFields(6) = "AddedBy"
            SortedFields(7) = "AddedOn"
            SortedFields(8) = "ChangedBy"
            SortedFields(9) = "ChangedOn"
            SortedFields(10) = "ConcurrencyId"
            SortedFields(11) = "BooleanOppositeSyncFlag"
            SortedFields(12) = "DisplayOrder"
            SortedFields(13) = "SystemFlag"
            SortedFields(14) = "MultiSelectFlag"
            SortedFields(15) = "P360SeparationOperator"
            SortedFields(16) = "SFDCSeparationOperator"
            SortedFields(17) = "FieldIsBoolean"
            SortedFields(18) = "FieldIsCode"
            SortedFields(19) = "ApplicationSfLookupMasterId"
            ' The descriptors come from the API type mapped to IApplicationSfMapObjectField rather
            ' than from this class directly, so the set follows that mapping.
            RetVal = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationSfMapObjectField)), Attributes)

            ' PropertyDescriptorCollection.Sort with a name array returns a new collection in
            ' which the listed names come first in array order and any other descriptors follow.
            Return RetVal.Sort(SortedFields)
        End Function

#End Region


    End Class

End Namespace
