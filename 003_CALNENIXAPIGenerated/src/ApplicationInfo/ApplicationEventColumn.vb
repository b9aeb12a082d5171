' A serializable business object for one application event column row, identified by subsystem,
' event code and column key, and also carrying table name, column name, test data and who added it
' and when. Every property reads and writes through the inherited Getter and Setter under its
' property name. The string variants of the two code properties sit beside the code objects.
' PropertyDescriptors gives data binding a fixed property order. ContainerType ties each instance
' to the ApplicationEventColumns collection.
Imports CALNENIX.API.Core

Namespace ApplicationInfo

    <Serializable()> _
    <ComponentModel.Description("Application Event Column")>
    Public Class ApplicationEventColumn
        Inherits BusinessObject
        Implements API.ApplicationInfo.IApplicationEventColumn

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Names the collection type that owns instances of this item, so the base class can relate
        ''' the item back to ApplicationEventColumns.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(ApplicationEventColumns)
            End Get
        End Property

#Region "Get/Set Methods"

        Public Overridable Property EventCode() As Core.ICode Implements API.ApplicationInfo.IApplicationEventColumn.EventCode
            Get
                Return Getter("EventCode")
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("EventCode", Value)
            End Set
        End Property


        ''' <summary>
        ''' Text form of EventCode; the getter uses Getter's overload with True and returns that
        ''' value as a string.
        ''' </summary>
        Public Property EventCodeString() As String
            Get
                Return Getter("EventCode", True)
            End Get
            Set(ByVal Value As String)
                ' Uses the list behind the current EventCode to turn the text into a code object,
                ' so EventCode must already hold a code object before this is assigned.
                EventCode = EventCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property ColumnKey() As String Implements API.ApplicationInfo.IApplicationEventColumn.ColumnKey
            Get
                Return Getter("ColumnKey")
            End Get
            Set(ByVal Value As String)
                Setter("ColumnKey", Value)
            End Set
        End Property

        Public Overridable Property TableName() As String Implements API.ApplicationInfo.IApplicationEventColumn.TableName
            Get
                Return Getter("TableName")
            End Get
            Set(ByVal Value As String)
                Setter("TableName", Value)
            End Set
        End Property

        Public Overridable Property ColumnName() As String Implements API.ApplicationInfo.IApplicationEventColumn.ColumnName
            Get
                Return Getter("ColumnName")
            End Get
            Set(ByVal Value As String)
                Setter("ColumnName", Value)
            End Set
        End Property

        Public Overridable Property TestData() As String Implements API.ApplicationInfo.IApplicationEventColumn.TestData
            Get
                Return Getter("TestData")
            End Get
            Set(ByVal Value As String)
                Setter("TestData", Value)
            End Set
        End Property

        ''' <summary>
        ''' Only readable here; this class offers no setter for AddedBy or AddedOn.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements API.ApplicationInfo.IApplicationEventColumn.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements API.ApplicationInfo.IApplicationEventColumn.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable Property Subsystem() As Core.ICode Implements API.ApplicationInfo.IApplicationEventColumn.Subsystem
            Get
                Return Getter("Subsystem")
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("Subsystem", Value)
            End Set
        End Property


        ''' <summary>
        ''' Text form of Subsystem, built the same way as EventCodeString, and likewise needs a
        ''' current Subsystem code object when set.
        ''' </summary>
        Public Property SubsystemString() As String
            Get
                Return Getter("Subsystem", True)
            End Get
            Set(ByVal Value As String)
                Subsystem = Subsystem.List(Value).ToCodeObject
            End Set
        End Property

#End Region

#Region "Static Property Descriptor"
        ''' <summary>
        ''' Returns the bindable properties of the API type registered for the item interface, in
        ''' the order given by Props.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' In VB, Props(7) makes eight slots, indexes 0 to 7, one for each bindable property
            ' named below.
            Dim Props(7) As String
            Dim Attributes(0) As Attribute

            Props(0) = "EventCode"
            Props(1) = "ColumnKey"
            Props(2) = "TableName"
            Props(3) = "ColumnName"
            Props(4) = "TestData"
            Props(5) = "AddedBy"
            Props(6) = "AddedOn"
            Props(7) = "Subsystem"

            ' Only properties marked Bindable(True) are kept by the GetProperties filter.
            Attributes(0) = New ComponentModel.BindableAttribute(True)
            ' PropertyDescriptorCollection.Sort(Props) puts the named properties first, in array
            ' order, so EventCode comes first and Subsystem last.
            Return App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationEventColumn)), Attributes).Sort(Props)
        End Function
#End Region

    End Class

End Namespace
