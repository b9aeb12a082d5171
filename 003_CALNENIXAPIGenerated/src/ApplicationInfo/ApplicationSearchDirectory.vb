' Wraps one search-directory record as a business object whose typed properties all read and write
' named values through the base Getter and Setter rather than through fields of their own. Three
' search-term groups each pair a code object, a hidden string view of that code, a term and an
' object type. Audit values and fund-raising details are exposed read-only. The shared
' PropertyDescriptors function hands data binding the bindable properties in a fixed order, and
' ContainerType names the collection type these items belong to.
Option Explicit On
Option Strict On

Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
    <Serializable(), System.ComponentModel.Description("Application Search Directory")>
    Public Class ApplicationSearchDirectory
        Inherits Core.BusinessObject
        Implements IApplicationSearchDirectory

#Region "  Constructors  "

        ''' <summary>
        ''' Each constructor only forwards to the matching base constructor; this class adds no
        ''' setup of its own.
        ''' </summary>
        Public Sub New()    ' Creates a new BusinessObject
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Joins a container without row data, passing Nothing so the base has no DataRow to take
        ''' values from.
        ''' </summary>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)     ' Creates a new BusinessObject within a list
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Row supplies the initial values, so the item starts filled instead of empty.
        ''' </summary>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)     ' Creates a new BusinessObject within a list and fills the values
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)     ' Creates a new BusinessObject using Schema information
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Has the (SerializationInfo, StreamingContext) signature used when deserializing a type
        ''' that handles its own serialization, and hands both straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "  Public Methods  "

        ''' <summary>
        ''' Overrides the base property so callers asking for the container get the collection type
        ''' ApplicationSearchDirectories.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(ApplicationSearchDirectories)
            End Get
        End Property

#End Region

#Region "  Property Interfaces  "

        <System.ComponentModel.DisplayName("Application Search Directory Id"), System.ComponentModel.Description("Application Search Directory Id")>
        Public Overridable Property ApplicationSearchDirectoryId As System.Int64
            Get
                ' The CType unboxes the stored value; if the store yields Nothing, VB converts it
                ' to 0 rather than throwing.
                Return CType(Getter("ApplicationSearchDirectoryId"), System.Int64)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.Int64)
                ' Values are kept by name, so this string must match the getter's key and the
                ' entry in the PropertyDescriptors sort list.
                Setter("ApplicationSearchDirectoryId", Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Term 1 Type Code"), System.ComponentModel.Description("Search Term 1 Type Code")>
        Public Overridable Property SearchTerm1TypeCode As Core.ICode
            Get
                Return CType(Getter("SearchTerm1TypeCode"), Core.ICode)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("SearchTerm1TypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) and DesignOnly(True) keep this text view out of ordinary property
        ''' grids, and RefreshProperties.All makes a designer re-read every property after a change,
        ''' since setting it replaces SearchTerm1TypeCode.
        ''' </summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.Description(""), System.ComponentModel.DesignOnly(True), System.ComponentModel.DisplayName("Search Term 1 Type Code"), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)>
        Public Property SearchTerm1TypeCodeString As String
            Get
                ' Passes True as the second Getter argument and casts the result to String, giving
                ' a text form of the value stored under the same SearchTerm1TypeCode name that the
                ' typed property reads.
                Return CType(Getter("SearchTerm1TypeCode", True), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                ' Looks Value up in the List reached through the current SearchTerm1TypeCode,
                ' converts the entry with ToCodeObject and assigns it through the typed property,
                ' so Setter stores it under the same name. SearchTerm1TypeCode must already hold a
                ' code object for its List to be reached.
                SearchTerm1TypeCode = SearchTerm1TypeCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' DefaultValue("") only tells designers that an empty string is the reset value; it does
        ''' not set the stored value.
        ''' </summary>
        <System.ComponentModel.DisplayName("Search Term 1"), System.ComponentModel.Description("Search Term 1"), System.ComponentModel.DefaultValue("")>
        Public Overridable Property SearchTerm1 As System.String
            Get
                Return CType(Getter("SearchTerm1"), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                Setter("SearchTerm1", Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Term 1 Object Type"), System.ComponentModel.Description("Search Term 1 Object Type"), System.ComponentModel.DefaultValue("")>
        Public Overridable Property SearchTerm1ObjectType As System.String
            Get
                Return CType(Getter("SearchTerm1ObjectType"), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                Setter("SearchTerm1ObjectType", Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Term 2 Type Code"), System.ComponentModel.Description("Search Term 2 Type Code")>
        Public Overridable Property SearchTerm2TypeCode As Core.ICode
            Get
                Return CType(Getter("SearchTerm2TypeCode"), Core.ICode)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("SearchTerm2TypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the term 1 text view, applied to SearchTerm2TypeCode.
        ''' </summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.Description(""), System.ComponentModel.DesignOnly(True), System.ComponentModel.DisplayName("Search Term 2 Type Code"), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)>
        Public Property SearchTerm2TypeCodeString As String
            Get
                Return CType(Getter("SearchTerm2TypeCode", True), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                ' The lookup goes through the current SearchTerm2TypeCode, so that code object
                ' must already be set.
                SearchTerm2TypeCode = SearchTerm2TypeCode.List(Value).ToCodeObject
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Term 2"), System.ComponentModel.Description("Search Term 2"), System.ComponentModel.DefaultValue("")>
        Public Overridable Property SearchTerm2 As System.String
            Get
                Return CType(Getter("SearchTerm2"), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                Setter("SearchTerm2", Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Term 2 Object Type"), System.ComponentModel.Description("Search Term 2 Object Type"), System.ComponentModel.DefaultValue("")>
        Public Overridable Property SearchTerm2ObjectType As System.String
            Get
                Return CType(Getter("SearchTerm2ObjectType"), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                Setter("SearchTerm2ObjectType", Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Term 3 Type Code"), System.ComponentModel.Description("Search Term 3 Type Code")>
        Public Overridable Property SearchTerm3TypeCode As Core.ICode
            Get
                Return CType(Getter("SearchTerm3TypeCode"), Core.ICode)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("SearchTerm3TypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the term 1 text view, applied to SearchTerm3TypeCode.
        ''' </summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.Description(""), System.ComponentModel.DesignOnly(True), System.ComponentModel.DisplayName("Search Term 3 Type Code"), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)>
        Public Property SearchTerm3TypeCodeString As String
            Get
                Return CType(Getter("SearchTerm3TypeCode", True), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                ' The lookup goes through the current SearchTerm3TypeCode, so that code object
                ' must already be set.
                SearchTerm3TypeCode = SearchTerm3TypeCode.List(Value).ToCodeObject
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Term 3"), System.ComponentModel.Description("Search Term 3"), System.ComponentModel.DefaultValue("")>
        Public Overridable Property SearchTerm3 As System.String
            Get
                Return CType(Getter("SearchTerm3"), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                Setter("SearchTerm3", Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Term 3 Object Type"), System.ComponentModel.Description("Search Term 3 Object Type"), System.ComponentModel.DefaultValue("")>
        Public Overridable Property SearchTerm3ObjectType As System.String
            Get
                Return CType(Getter("SearchTerm3ObjectType"), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                Setter("SearchTerm3ObjectType", Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Description"), System.ComponentModel.Description("Description")>
        Public Overridable Property Description As System.String
            Get
                Return CType(Getter("Description"), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                Setter("Description", Value)
            End Set
        End Property

        <System.ComponentModel.DisplayName("Search Result Return Type"), System.ComponentModel.Description("Search Result Return Type"), System.ComponentModel.DefaultValue("")>
        Public Overridable Property SearchResultReturnType As System.String
            Get
                Return CType(Getter("SearchResultReturnType"), System.String)  ' Returns the value to the caller
            End Get
            Set(ByVal Value As System.String)
                Setter("SearchResultReturnType", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only: with no setter, this value changes only through the base store, for example
        ''' when a row fills the object.
        ''' </summary>
        <System.ComponentModel.DisplayName("Added By"), System.ComponentModel.Description("Added By")>
        Public Overridable ReadOnly Property AddedBy As System.String
            Get
                Return CType(Getter("AddedBy"), System.String)  ' Returns the value to the caller
            End Get
        End Property

        <System.ComponentModel.DisplayName("Added On"), System.ComponentModel.Description("Added On")>
        Public Overridable ReadOnly Property AddedOn As System.DateTime
            Get
                ' If no date is stored, CType of Nothing to DateTime gives DateTime.MinValue
                ' instead of an error.
                Return CType(Getter("AddedOn"), System.DateTime)  ' Returns the value to the caller
            End Get
        End Property

        <System.ComponentModel.DisplayName("Changed By"), System.ComponentModel.Description("Changed By")>
        Public Overridable ReadOnly Property ChangedBy As System.String
            Get
                Return CType(Getter("ChangedBy"), System.String)  ' Returns the value to the caller
            End Get
        End Property

        <System.ComponentModel.DisplayName("Changed On"), System.ComponentModel.Description("Changed On")>
        Public Overridable ReadOnly Property ChangedOn As System.DateTime
            Get
                ' Same rule as AddedOn: a missing value reads as DateTime.MinValue.
                Return CType(Getter("ChangedOn"), System.DateTime)  ' Returns the value to the caller
            End Get
        End Property

        ''' <summary>
        ''' Read-only and absent from the PropertyDescriptors sort list, so it has no fixed place in
        ''' that ordering.
        ''' </summary>
        <System.ComponentModel.DisplayName("Fund Raising Event Details"), System.ComponentModel.Description("Fund Raising Event Details")>
        Public Overridable ReadOnly Property FundRaisingEventDetails As API.FundRaisingInfo.IFundRaisingEventDetails
            Get
                Return CType(Getter("FundRaisingEventDetails"), API.FundRaisingInfo.IFundRaisingEventDetails)  ' Returns the value to the caller
            End Get
        End Property

#End Region

#Region "  Property Descriptors  "

        ''' <summary>
        ''' Fetches the bindable properties of the type mapped to IApplicationSearchDirectory and
        ''' orders them by propertyNames.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim propertyNames() As String = New String() {"ApplicationSearchDirectoryId", "SearchTerm1TypeCode", "SearchTerm1", "SearchTerm1ObjectType", "SearchTerm2TypeCode", "SearchTerm2", "SearchTerm2ObjectType", "SearchTerm3TypeCode", "SearchTerm3", "SearchTerm3ObjectType", "Description", "SearchResultReturnType", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn"}
            Dim attrs(0) As System.Attribute
            attrs(0) = New System.ComponentModel.BindableAttribute(True) ' All properties are bindable
            ' The type is resolved from the interface rather than taken as this class, so
            ' properties are read from whatever type App maps to IApplicationSearchDirectory. The
            ' one-element attribute array limits the result to properties matching Bindable(True).
            Dim oProperties As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationSearchDirectory)), attrs)
            ' Sort puts the listed names first in the given order: the id, then the three term
            ' groups, description, return type and the four audit values. Any property not named,
            ' such as FundRaisingEventDetails, comes after them.
            Return oProperties.Sort(propertyNames)
        End Function

#End Region

    End Class
End Namespace
