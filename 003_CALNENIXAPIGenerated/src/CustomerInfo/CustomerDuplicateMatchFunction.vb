' Represents one customer duplicate match function record as a business object whose properties
' read and write named values through the base Getter and Setter. The names passed to Getter and
' Setter match the property names declared in CustomerDuplicateMatchFunctions.InitializeSchema,
' which supplies the column mapping, defaults and rules. ContainerType points back to that
' collection. The shared PropertyDescriptors method gives data binding a fixed order for the
' bindable properties.
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.Shared

Namespace CustomerInfo

<Serializable>
<System.ComponentModel.Description("Customer Duplicate Match Function")>
Public Class CustomerDuplicateMatchFunction
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Creates an item attached to a collection with no backing data row yet; the next
        ' constructor passes a row through instead.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor needed because the class is marked Serializable; it hands the
    ''' stored state to the base class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties - Schema"

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Tells the base class which collection type owns these items, so it must change
            ' together with the collection class name.
            Return GetType(CustomerDuplicateMatchFunctions)
        End Get
    End Property

    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.ActiveFlag
        Get
            ' Getter reads the value stored under the schema property name, so this string and the
            ' Name set in InitializeSchema must be renamed together.
            Return Getter("ActiveFlag")
        End Get
        Set(Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

    ''' <summary>
    ''' CustomerGroups and Details are child collections that the schema defines as compositions
    ''' joined on MatchFunction; they are read-only here and left out of the sorted descriptor list
    ''' below.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerGroups() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroups Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.CustomerGroups
        Get
            Return Getter("CustomerGroups")
        End Get
    End Property

    Public Overridable ReadOnly Property Details() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.Details
        Get
            Return Getter("Details")
        End Get
    End Property

    ''' <summary>
    ''' The schema makes this the first key part, uppercase, at most 24 characters and read-only on
    ''' update.
    ''' </summary>
    Public Overridable Property MatchFunction() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.MatchFunction
        Get
            Return Getter("MatchFunction")
        End Get
        Set(Value As String)
            Setter("MatchFunction", Value)
        End Set
    End Property

    Public Overridable Property Application As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction.Application
        Get
            Return Getter("Application")
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
            Setter("Application", Value)
        End Set
    End Property

    ''' <summary>
    ''' Text form of Application for callers that work with plain strings; unlike the typed
    ''' property, the getter passes True as a second argument to Getter.
    ''' </summary>
    Public Property ApplicationString As String
        Get
            Return Getter("Application", True)
        End Get
        Set(Value As String)
            ' Resolves the text through the List of the current Application code, converts the
            ' entry to a code object, and assigns it through the typed property so the same Setter
            ' path runs.
            Application = Application.List(Value).ToCodeObject()
        End Set
    End Property


#End Region

    ''' <summary> Returns the PropertyDescriptor collection for this class. </summary>
    ''' <returns>Returns a collection of IPropertyDescriptor objects, one for each property in this class.</returns>
    Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        ' SortedNames(7) declares eight slots, one for each bindable scalar property; the two
        ' child collections are not listed.
        Dim SortedNames(7) As String
        Dim BindingAttributes(0) As System.Attribute
        SortedNames(0) = "ActiveFlag"
        SortedNames(1) = "AddedBy"
        SortedNames(2) = "AddedOn"
        SortedNames(3) = "ChangedBy"
        SortedNames(4) = "ChangedOn"
        SortedNames(5) = "ConcurrencyId"
        SortedNames(6) = "MatchFunction"
        SortedNames(7) = "Application"
        ' Only properties carrying Bindable(True) are requested, and the type is resolved from the
        ' interface rather than named directly.
        BindingAttributes(0) = New System.ComponentModel.BindableAttribute(True)
        Dim oProperties As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction)), BindingAttributes)
        ' Sort puts the listed names first in this order and places any other descriptors after
        ' them in default order, so a new bindable property needs a slot here to get a chosen
        ' position.
        Return oProperties.Sort(SortedNames)

    End Function

End Class

End Namespace
