' Represents one fact analysis row. Its five key properties are read-only and Value can also be
' set, with every property going through the base Getter and Setter under the Names declared in
' the collection's schema. ContainerType links each item to BusinessIntelligenceFactAnalysies. The
' shared PropertyDescriptors hands binding the bindable properties with the five keys and Value
' first.
Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessIntelligenceSystemInfo

Namespace BusinessIntelligenceSystemInfo

    '''<summary>
    ''' Business Intelligence System Fact Analysis
    '''</summary>
    <Serializable(), _
       System.ComponentModel.Description("Business Intelligence System Fact Analysis")> _
    Public Class BusinessIntelligenceFactAnalysis
        Inherits CALNENIX.API.Core.BusinessObject
        Implements IBusinessIntelligenceFactAnalysis

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Builds an item inside a container without a data row; Nothing is passed on as the row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Builds an item backed by an existing DataRow belonging to the container.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Shared Business Methods"

        ''' <summary>
        ''' Names the collection class this item belongs to; that class's InitializeSchema defines
        ''' the properties read below.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(BusinessIntelligenceFactAnalysies)
            End Get
        End Property

        Public Overridable ReadOnly Property CategoryKey() As String Implements IBusinessIntelligenceFactAnalysis.CategoryKey
            Get
                ' The string passed to Getter must equal a schema property Name; a mismatch is not
                ' caught at compile time because it is only a string.
                Return Getter("CategoryKey")
            End Get
        End Property

        Public Overridable ReadOnly Property PeriodKey() As String Implements IBusinessIntelligenceFactAnalysis.PeriodKey
            Get
                Return Getter("PeriodKey")
            End Get
        End Property

        Public Overridable ReadOnly Property ProductKey() As String Implements IBusinessIntelligenceFactAnalysis.ProductKey
            Get
                Return Getter("ProductKey")
            End Get
        End Property

        Public Overridable ReadOnly Property StateKey() As String Implements IBusinessIntelligenceFactAnalysis.StateKey
            Get
                Return Getter("StateKey")
            End Get
        End Property

        Public Overridable ReadOnly Property SubsystemKey() As String Implements IBusinessIntelligenceFactAnalysis.SubsystemKey
            Get
                Return Getter("SubsystemKey")
            End Get
        End Property

        Public Overridable Property Value() As String Implements IBusinessIntelligenceFactAnalysis.Value
            Get
                Return Getter("Value")
            End Get
            Set(ByVal Value As String)
                ' Value is the only property with a setter, and it writes through Setter under the
                ' same name that Getter reads.
                Setter("Value", Value)
            End Set
        End Property

#End Region

#Region "Class Factory Methods"


#End Region

#Region "Private Business Methods"

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' VB array sizes give the upper index, so keyProperties(5) holds six names (indexes 0
            ' to 5) and attributes(0) holds one.
            Dim keyProperties(5) As String
            Dim attributes(0) As System.Attribute
            keyProperties(0) = "CategoryKey"
            keyProperties(1) = "PeriodKey"
            keyProperties(2) = "ProductKey"
            keyProperties(3) = "StateKey"
            keyProperties(4) = "SubsystemKey"
            keyProperties(5) = "Value"
            attributes(0) = New System.ComponentModel.BindableAttribute(True)

            ' Asks the type cache for the concrete item type's properties, passing
            ' BindableAttribute(True) as the attribute filter.
            Dim props As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IBusinessIntelligenceFactAnalysis)), attributes)
            ' Sort with a name array returns a new collection with these six names first, in the
            ' listed order (CategoryKey first, Value sixth), followed by any remaining properties
            ' sorted by name.
            Return props.Sort(keyProperties)

        End Function

#End Region

    End Class

End Namespace
