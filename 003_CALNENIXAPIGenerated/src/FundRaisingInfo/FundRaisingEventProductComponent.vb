' Wraps one product component of a fund-raising event as a business object whose typed properties
' all read and write through the inherited Getter and Setter, keyed by field name. Instances are
' built empty, from a schema, from a serialization stream, or inside an owning collection with an
' optional data row. The ContainerType result ties each instance to the
' FundRaisingEventProductComponents collection type. A second partial part adds a shared
' PropertyDescriptors function that returns the bindable interface properties in a fixed order for
' data binding.
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    <Serializable()> _
    <System.ComponentModel.Description("Fund Raising Event Product Component")> _
    Partial Public Class FundRaisingEventProductComponent : Inherits BusinessObject
        Implements IFundRaisingEventProductComponent

#Region " Constructors "


        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Attaches the object to its owning collection with no data row, passing Nothing for the
        ''' row to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub


        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Deserialization constructor; the runtime calls it when rebuilding a serialized instance,
        ''' so it must keep this exact signature.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Reports which collection type holds this object, so base-class code can work out the
        ''' matching container for a component.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(FundRaisingEventProductComponents)
            End Get
        End Property
#Region "Public Getters and Setters"
        Public Overridable Property FundRaisingEventProductComponentId As Long Implements IFundRaisingEventProductComponent.FundRaisingEventProductComponentId
            Get
                ' CLng turns a Nothing result from Getter into 0, so an unset id reads as 0 rather
                ' than failing.
                Return CLng(Getter("FundRaisingEventProductComponentId"))
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventProductComponentId", Value)
            End Set
        End Property

        Public Overridable Property FundRaisingEventProductId As Long Implements IFundRaisingEventProductComponent.FundRaisingEventProductId
            Get
                Return CLng(Getter("FundRaisingEventProductId"))
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventProductId", Value)
            End Set
        End Property

        Public Overridable Property ComponentName As String Implements IFundRaisingEventProductComponent.ComponentName
            Get
                Return CStr(Getter("ComponentName"))
            End Get
            Set(ByVal Value As String)
                Setter("ComponentName", Value)
            End Set
        End Property

        Public Overridable Property ComponentTypeCode As ICode Implements IFundRaisingEventProductComponent.ComponentTypeCode
            Get
                ' Returns the field as a code object; ComponentTypeCodeString exposes the same
                ' field as text.
                Return CType(Getter("ComponentTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ComponentTypeCode", Value)
            End Set
        End Property

        Public Property ComponentTypeCodeString() As String Implements IFundRaisingEventProductComponent.ComponentTypeCodeString
            Get
                ' Reads the same ComponentTypeCode field through the two-argument Getter overload
                ' instead of through the code-object property.
                Return CStr(Getter("ComponentTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through List and ToCodeObject, then assigns the result through
                ' the ComponentTypeCode property, so any override of that setter also runs.
                Me.ComponentTypeCode = ComponentTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property Quantity As Long Implements IFundRaisingEventProductComponent.Quantity
            Get
                Return CLng(Getter("Quantity"))
            End Get
            Set(ByVal Value As Long)
                Setter("Quantity", Value)
            End Set
        End Property

        Public Overridable Property UnitFairMarketValueAmount As Decimal Implements IFundRaisingEventProductComponent.UnitFairMarketValueAmount
            Get
                Return CDec(Getter("UnitFairMarketValueAmount"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("UnitFairMarketValueAmount", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields and ConcurrencyId below have getters only, so callers of this class
        ''' cannot set them through these properties.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingEventProductComponent.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements IFundRaisingEventProductComponent.AddedOn
            Get
                ' CDate turns a Nothing value into Date.MinValue instead of raising an error.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingEventProductComponent.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IFundRaisingEventProductComponent.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingEventProductComponent.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

#End Region

#Region "Public Object Getters and Setters"
        ''' <summary>
        ''' Read-only link to the parent event product, fetched through Getter under its own key
        ''' rather than built here from FundRaisingEventProductId.
        ''' </summary>
        Public Overridable ReadOnly Property FundRaisingEventProductInfo As IFundRaisingEventProduct Implements IFundRaisingEventProductComponent.FundRaisingEventProductInfo
            Get
                Return CType(Getter("FundRaisingEventProductInfo"), IFundRaisingEventProduct)
            End Get
        End Property

#End Region


    End Class

    'PropertyDescriptorsProvider 
    Partial Public Class FundRaisingEventProductComponent
        ''' <summary>
        ''' Builds the property list for data binding, keeping only properties marked Bindable(True)
        ''' and putting them in a fixed order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' A VB array bound of 10 gives 11 slots, indexes 0 to 10, one for each name assigned
            ' below.
            Dim FieldList(10) As String
            Dim Attribs() As System.Attribute
            Dim element As System.ComponentModel.PropertyDescriptor
            ' One slot for the single attribute filter set below.
            ReDim Attribs(0)
            FieldList(0) = "FundRaisingEventProductComponentId"
            FieldList(1) = "FundRaisingEventProductId"
            FieldList(2) = "ComponentName"
            FieldList(3) = "ComponentTypeCode"
            FieldList(4) = "Quantity"
            FieldList(5) = "UnitFairMarketValueAmount"
            FieldList(6) = "AddedBy"
            FieldList(7) = "AddedOn"
            FieldList(8) = "ChangedBy"
            FieldList(9) = "ChangedOn"
            FieldList(10) = "ConcurrencyId"
            Attribs(0) = New System.ComponentModel.BindableAttribute(True)
            ' Resolves the concrete API type that implements the interface and asks the type cache
            ' for its properties that carry the Bindable(True) attribute.
            Dim AllProperties As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventProductComponent)), Attribs)
            ' Sort places the named properties first in FieldList order and sorts any others after
            ' them, so ComponentTypeCodeString and FundRaisingEventProductInfo, if they are
            ' returned, come after ConcurrencyId.
            Return AllProperties.Sort(FieldList)
        End Function

    End Class

End Namespace
