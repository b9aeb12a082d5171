' Exposes one row of an advertising insertion order view as a read-only business object. Each
' property fetches its value through the inherited Getter, passing a literal column name, so the
' class holds no fields of its own. The constructors only forward to BusinessObject and differ in
' what supplies the state: nothing, a container, a container with a DataRow, a schema, or
' serialized data. ContainerType names the list class that groups these objects. The shared
' PropertyDescriptors method gives data-binding code the bindable properties in a fixed column
' order.
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace AdvertisingInfo
    ''' <summary>
    ''' Together with the SerializationInfo constructor below, this attribute lets .NET
    ''' serialization rebuild the object; the stored state is handed straight to the base class.
    ''' </summary>
    <Serializable()>
    <Description("Advertising Insertion Orders View")>
    Public Class AdvertisingInsertionOrdersView
        Inherits BusinessObject
        Implements IAdvertisingInsertionOrdersView

        ''' <summary>
        ''' Builds an object with no container, row or schema; any starting state comes from the
        ''' base default constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so from this call the object only knows its owning
            ' container.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Container and DataRow both go to the base unchanged; this class does not inspect or
            ' copy the row itself.
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            ' Schema is fully qualified to CALNENIX.API.Core.ISchema, so it cannot be confused
            ' with a same-named type from the imported AdvertisingInfo namespace.
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' This is the constructor signature that the ISerializable pattern calls on
            ' deserialization; removing it would break rebuilding of serialized instances.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Overrides the base member to name AdvertisingInsertionOrdersViewList as the collection
        ''' type for this class; if the list class is renamed or replaced, this return must change
        ''' with it.
        ''' </summary>
        Public Overloads Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(AdvertisingInsertionOrdersViewList)
            End Get
        End Property

#Region "Business Properties"
        ''' <summary>
        ''' Every property in this region is ReadOnly and keyed by a string literal that must match
        ''' the name Getter looks up. A misspelled name still compiles, so a mismatch only shows
        ''' when the property is read. Whatever Getter returns is handed back as the property's
        ''' declared type.
        ''' </summary>
        Public Overridable ReadOnly Property OrderNumber() As String Implements IAdvertisingInsertionOrdersView.OrderNumber
            Get
                Return Getter("OrderNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderDate() As DateTime Implements IAdvertisingInsertionOrdersView.OrderDate
            Get
                Return Getter("OrderDate")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId() As String Implements IAdvertisingInsertionOrdersView.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IAdvertisingInsertionOrdersView.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
        End Property

        ''' <summary>
        ''' Typed form of the order status; OrderStatusCodeString below reads the same column in
        ''' string form.
        ''' </summary>
        Public Overridable ReadOnly Property OrderStatusCode() As ICode Implements IAdvertisingInsertionOrdersView.OrderStatusCode
            Get
                Return Getter("OrderStatusCode")
            End Get
        End Property

        ''' <summary>
        ''' Reads the same "OrderStatusCode" column but passes True to Getter and returns a String.
        ''' Unlike the typed property it is not Overridable, so a subclass can override
        ''' OrderStatusCode without changing this one.
        ''' </summary>
        Public ReadOnly Property OrderStatusCodeString() As String Implements IAdvertisingInsertionOrdersView.OrderStatusCodeString
            Get
                Return Getter("OrderStatusCode", True)
            End Get
        End Property

        ''' <summary>
        ''' Declared as Long, unlike the String identifiers above, so the value Getter returns for
        ''' this column must fit a Long.
        ''' </summary>
        Public Overridable ReadOnly Property AdvertisingContractId() As Long Implements IAdvertisingInsertionOrdersView.AdvertisingContractId
            Get
                Return Getter("AdvertisingContractId")
            End Get
        End Property

        Public Overridable ReadOnly Property AdvertisingRateCardYearCode() As String Implements IAdvertisingInsertionOrdersView.AdvertisingRateCardYearCode
            Get
                Return Getter("AdvertisingRateCardYearCode")
            End Get
        End Property

        ''' <summary>
        ''' The bill-to, ship-to and agency parties each use a String master id plus an Integer sub
        ''' id, read from two separate columns.
        ''' </summary>
        Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements IAdvertisingInsertionOrdersView.BillMasterCustomerId
            Get
                Return Getter("BillMasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements IAdvertisingInsertionOrdersView.BillSubCustomerId
            Get
                Return Getter("BillSubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements IAdvertisingInsertionOrdersView.ShipMasterCustomerId
            Get
                Return Getter("ShipMasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements IAdvertisingInsertionOrdersView.ShipSubCustomerId
            Get
                Return Getter("ShipSubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property AdvertisingAgencyMasterCustomerId() As String Implements IAdvertisingInsertionOrdersView.AdvertisingAgencyMasterCustomerId
            Get
                Return Getter("AdvertisingAgencyMasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property AdvertisingAgencySubCustomerId() As Integer Implements IAdvertisingInsertionOrdersView.AdvertisingAgencySubCustomerId
            Get
                Return Getter("AdvertisingAgencySubCustomerId")
            End Get
        End Property

        ''' <summary>
        ''' Declared as Decimal rather than Integer, so any fractional value in this column is kept.
        ''' </summary>
        Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements IAdvertisingInsertionOrdersView.OrderLineNumber
            Get
                Return Getter("OrderLineNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property InvoiceNumber() As String Implements IAdvertisingInsertionOrdersView.InvoiceNumber
            Get
                Return Getter("InvoiceNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property InvoiceDate() As DateTime Implements IAdvertisingInsertionOrdersView.InvoiceDate
            Get
                Return Getter("InvoiceDate")
            End Get
        End Property

        Public Overridable ReadOnly Property AdvertisingMedia() As String Implements IAdvertisingInsertionOrdersView.AdvertisingMedia
            Get
                Return Getter("AdvertisingMedia")
            End Get
        End Property

        Public Overridable ReadOnly Property Subsystem() As String Implements IAdvertisingInsertionOrdersView.Subsystem
            Get
                Return Getter("Subsystem")
            End Get
        End Property

        ''' <summary>
        ''' Typed form of the line status; LineStatusCodeString reads the same column with the True
        ''' flag.
        ''' </summary>
        Public Overridable ReadOnly Property LineStatusCode() As ICode Implements IAdvertisingInsertionOrdersView.LineStatusCode
            Get
                Return Getter("LineStatusCode")
            End Get
        End Property

        ''' <summary>
        ''' Same pairing as OrderStatusCodeString: same column, True flag, String result, not
        ''' Overridable.
        ''' </summary>
        Public ReadOnly Property LineStatusCodeString() As String Implements IAdvertisingInsertionOrdersView.LineStatusCodeString
            Get
                Return Getter("LineStatusCode", True)
            End Get
        End Property

        ''' <summary>
        ''' Bill-to, ship-to and agency each expose the same three name columns (label, last-first,
        ''' search), following one naming pattern.
        ''' </summary>
        Public Overridable ReadOnly Property BilltoLabelName() As String Implements IAdvertisingInsertionOrdersView.BilltoLabelName
            Get
                Return Getter("BilltoLabelName")
            End Get
        End Property

        Public Overridable ReadOnly Property BilltoLastFirstName() As String Implements IAdvertisingInsertionOrdersView.BilltoLastFirstName
            Get
                Return Getter("BilltoLastFirstName")
            End Get
        End Property

        Public Overridable ReadOnly Property BilltoSearchName() As String Implements IAdvertisingInsertionOrdersView.BilltoSearchName
            Get
                Return Getter("BilltoSearchName")
            End Get
        End Property

        Public Overridable ReadOnly Property ShiptoLabelName() As String Implements IAdvertisingInsertionOrdersView.ShiptoLabelName
            Get
                Return Getter("ShiptoLabelName")
            End Get
        End Property

        Public Overridable ReadOnly Property ShiptoLastFirstName() As String Implements IAdvertisingInsertionOrdersView.ShiptoLastFirstName
            Get
                Return Getter("ShiptoLastFirstName")
            End Get
        End Property

        Public Overridable ReadOnly Property ShiptoSearchName() As String Implements IAdvertisingInsertionOrdersView.ShiptoSearchName
            Get
                Return Getter("ShiptoSearchName")
            End Get
        End Property

        Public Overridable ReadOnly Property AgencyLabelName() As String Implements IAdvertisingInsertionOrdersView.AgencyLabelName
            Get
                Return Getter("AgencyLabelName")
            End Get
        End Property

        Public Overridable ReadOnly Property AgencyLastFirstName() As String Implements IAdvertisingInsertionOrdersView.AgencyLastFirstName
            Get
                Return Getter("AgencyLastFirstName")
            End Get
        End Property

        Public Overridable ReadOnly Property AgencySearchName() As String Implements IAdvertisingInsertionOrdersView.AgencySearchName
            Get
                Return Getter("AgencySearchName")
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Returns the bindable property descriptors of the API type for
        ''' IAdvertisingInsertionOrdersView, ordered by the name list built here. Shared, so binding
        ''' code can ask for columns before any instance exists.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The order of additions is the display order that Sort applies below; moving a line
            ' here moves that column.
            Dim l As New List(Of String)
            l.Add("OrderNumber")
            l.Add("OrderDate")
            l.Add("OrganizationId")
            l.Add("OrganizationUnitId")
            l.Add("OrderStatusCode")
            l.Add("AdvertisingContractId")
            l.Add("AdvertisingRateCardYearCode")
            l.Add("BillMasterCustomerId")
            l.Add("BillSubCustomerId")
            l.Add("ShipMasterCustomerId")
            l.Add("ShipSubCustomerId")
            l.Add("AdvertisingAgencyMasterCustomerId")
            l.Add("AdvertisingAgencySubCustomerId")
            l.Add("OrderLineNumber")
            l.Add("InvoiceNumber")
            l.Add("InvoiceDate")
            l.Add("AdvertisingMedia")
            l.Add("Subsystem")
            ' Only the typed status properties are listed; the two ...String variants are absent
            ' from this list.
            l.Add("LineStatusCode")
            l.Add("BilltoLabelName")
            l.Add("BilltoLastFirstName")
            l.Add("BilltoSearchName")
            l.Add("ShiptoLabelName")
            l.Add("ShiptoLastFirstName")
            l.Add("ShiptoSearchName")
            l.Add("AgencyLabelName")
            l.Add("AgencyLastFirstName")
            l.Add("AgencySearchName")

            ' Passing BindableAttribute(True) to GetProperties keeps only descriptors marked
            ' bindable.
            Dim a() As Attribute = {New BindableAttribute(True)}
            ' Resolves the concrete type through App.GetAPITypeForInterface instead of using this
            ' class directly, then gets its filtered properties from App.TypeCache.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingInsertionOrdersView)), a)
            ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the listed
            ' names first, in list order, and then any remaining descriptors alphabetically. For
            ' example, if OrderStatusCodeString and LineStatusCodeString come back as bindable,
            ' they land after AgencySearchName, with LineStatusCodeString before
            ' OrderStatusCodeString. Listed names with no matching descriptor are skipped.
            Return pdc.Sort(l.ToArray())
        End Function
    End Class
End Namespace
