' Wraps one SUB671 processed-records entry as a business object whose typed properties read and
' write named fields through the base class's Getter and Setter, so the field-name strings are the
' link to the stored data. An instance starts empty, joins a collection with or without a DataRow,
' is built from a schema, or is rebuilt during deserialization, and ContainerType ties it to
' SUB671ProcessedRecordsList. Each code-valued field has a String companion that converts text
' through the current code value's List. The shared PropertyDescriptors method gives data binding
' the bindable properties in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.SubscriptionInfo
Imports System.Runtime.Serialization

Namespace SubscriptionInfo

    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below, which hands the
    ''' stored state straight to the base class.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Description("SUB671 Processed Records")>
    Public Class SUB671ProcessedRecords
        Inherits CALNENIX.API.Core.BusinessObject
        Implements ISUB671ProcessedRecords


        ''' <summary>
        ''' Creates a detached object with no container, row or schema, so all field handling is
        ''' left to the base defaults.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the object to a collection but passes Nothing as the row, so the base class
        ''' gets no existing data to wrap.
        ''' </summary>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Attaches the object to a collection and wraps an existing DataRow, so the Getter and
        ''' Setter calls below work on that row's fields.
        ''' </summary>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container.
        ''' </summary>
        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor called by the runtime formatter; all state restoration is
        ''' done by the base constructor.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Tells the base class which collection type holds these objects, so renaming or replacing
        ''' SUB671ProcessedRecordsList means changing this line too.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(SUB671ProcessedRecordsList)
            End Get
        End Property

        ''' <summary>
        ''' Every property follows this pattern: the string passed to Getter and Setter is the field
        ''' key and must match the stored field name exactly, and the same names appear again in
        ''' PropertyDescriptors, so renaming a field means changing it in both places.
        ''' </summary>
        Public Overridable Property ReportingJobId() As Long Implements ISUB671ProcessedRecords.ReportingJobId
            Get
                Return Getter("ReportingJobId")
            End Get
            Set(ByVal Value As Long)
                Setter("ReportingJobId", Value)
            End Set
        End Property

        Public Overridable Property RecordNumber() As Long Implements ISUB671ProcessedRecords.RecordNumber
            Get
                Return Getter("RecordNumber")
            End Get
            Set(ByVal Value As Long)
                Setter("RecordNumber", Value)
            End Set
        End Property

        Public Overridable Property Subsystem() As String Implements ISUB671ProcessedRecords.Subsystem
            Get
                Return Getter("Subsystem")
            End Get
            Set(ByVal Value As String)
                Setter("Subsystem", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements ISUB671ProcessedRecords.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements ISUB671ProcessedRecords.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property OrderNumber() As String Implements ISUB671ProcessedRecords.OrderNumber
            Get
                Return Getter("OrderNumber")
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' OrderLineNumber is typed Decimal, unlike the Long and Integer identifiers around it, so
        ''' callers that assign a whole-number variable get a widening conversion here.
        ''' </summary>
        Public Overridable Property OrderLineNumber() As Decimal Implements ISUB671ProcessedRecords.OrderLineNumber
            Get
                Return Getter("OrderLineNumber")
            End Get
            Set(ByVal Value As Decimal)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property ShipMasterCustomerId() As String Implements ISUB671ProcessedRecords.ShipMasterCustomerId
            Get
                Return Getter("ShipMasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("ShipMasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' ShipSubCustomerId is Integer while ShipAddressId below is Long, so the two identifier
        ''' ranges differ.
        ''' </summary>
        Public Overridable Property ShipSubCustomerId() As Integer Implements ISUB671ProcessedRecords.ShipSubCustomerId
            Get
                Return Getter("ShipSubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("ShipSubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property ShipAddressId() As Long Implements ISUB671ProcessedRecords.ShipAddressId
            Get
                Return Getter("ShipAddressId")
            End Get
            Set(ByVal Value As Long)
                Setter("ShipAddressId", Value)
            End Set
        End Property

        Public Overridable Property ParentProduct() As String Implements ISUB671ProcessedRecords.ParentProduct
            Get
                Return Getter("ParentProduct")
            End Get
            Set(ByVal Value As String)
                Setter("ParentProduct", Value)
            End Set
        End Property

        Public Overridable Property ProductCode() As String Implements ISUB671ProcessedRecords.ProductCode
            Get
                Return Getter("ProductCode")
            End Get
            Set(ByVal Value As String)
                Setter("ProductCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The typed ICode property is Overridable, while its String companion is not, so a
        ''' subclass that overrides RateStructure also changes what RateStructureString writes.
        ''' </summary>
        Public Overridable Property RateStructure() As CALNENIX.API.Core.ICode Implements ISUB671ProcessedRecords.RateStructure
            Get
                Return Getter("RateStructure")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RateStructure", Value)
            End Set
        End Property
        ''' <summary>
        ''' Both getters read the one RateStructure field, this one passing True as the extra
        ''' argument, so the string and code forms cannot drift apart. The setter indexes the List
        ''' of the code object currently held in RateStructure with the given text, converts the
        ''' match with ToCodeObject and assigns it through the typed property, so the lookup depends
        ''' on the current value being present.
        ''' </summary>
        Public Property RateStructureString() As String Implements ISUB671ProcessedRecords.RateStructureString
            Get
                Return Getter("RateStructure", True)
            End Get
            Set(ByVal Value As String)
                RateStructure = RateStructure.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property RateCode() As CALNENIX.API.Core.ICode Implements ISUB671ProcessedRecords.RateCode
            Get
                Return Getter("RateCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RateCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Same pairing as RateStructureString: for example, setting RateCodeString to "A" looks up
        ''' "A" in RateCode.List and stores the resulting code object through RateCode, reaching
        ''' Setter("RateCode").
        ''' </summary>
        Public Property RateCodeString() As String Implements ISUB671ProcessedRecords.RateCodeString
            Get
                Return Getter("RateCode", True)
            End Get
            Set(ByVal Value As String)
                RateCode = RateCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property OrderQuantity() As Long Implements ISUB671ProcessedRecords.OrderQuantity
            Get
                Return Getter("OrderQuantity")
            End Get
            Set(ByVal Value As Long)
                Setter("OrderQuantity", Value)
            End Set
        End Property

        ''' <summary>
        ''' FulfillStatusCode is the stored ICode field; its String companion below reads the same
        ''' field with the True flag.
        ''' </summary>
        Public Overridable Property FulfillStatusCode() As CALNENIX.API.Core.ICode Implements ISUB671ProcessedRecords.FulfillStatusCode
            Get
                Return Getter("FulfillStatusCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("FulfillStatusCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' The setter resolves the text through FulfillStatusCode.List of the current value, then
        ''' writes through the Overridable FulfillStatusCode property.
        ''' </summary>
        Public Property FulfillStatusCodeString() As String Implements ISUB671ProcessedRecords.FulfillStatusCodeString
            Get
                Return Getter("FulfillStatusCode", True)
            End Get
            Set(ByVal Value As String)
                FulfillStatusCode = FulfillStatusCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property StartIssue() As Long Implements ISUB671ProcessedRecords.StartIssue
            Get
                Return Getter("StartIssue")
            End Get
            Set(ByVal Value As Long)
                Setter("StartIssue", Value)
            End Set
        End Property

        Public Overridable Property EndIssue() As Long Implements ISUB671ProcessedRecords.EndIssue
            Get
                Return Getter("EndIssue")
            End Get
            Set(ByVal Value As Long)
                Setter("EndIssue", Value)
            End Set
        End Property

        Public Overridable Property ShipViaCode() As CALNENIX.API.Core.ICode Implements ISUB671ProcessedRecords.ShipViaCode
            Get
                Return Getter("ShipViaCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ShipViaCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Same pattern as the other String companions, here for the ShipViaCode field.
        ''' </summary>
        Public Property ShipViaCodeString() As String Implements ISUB671ProcessedRecords.ShipViaCodeString
            Get
                Return Getter("ShipViaCode", True)
            End Get
            Set(ByVal Value As String)
                ShipViaCode = ShipViaCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property IssueSeq() As Long Implements ISUB671ProcessedRecords.IssueSeq
            Get
                Return Getter("IssueSeq")
            End Get
            Set(ByVal Value As Long)
                Setter("IssueSeq", Value)
            End Set
        End Property

        Public Overridable Property SupplementSeq() As Long Implements ISUB671ProcessedRecords.SupplementSeq
            Get
                Return Getter("SupplementSeq")
            End Get
            Set(ByVal Value As Long)
                Setter("SupplementSeq", Value)
            End Set
        End Property

        ''' <summary>
        ''' IssueDate and the order dates below are Date values, so callers that hold text must
        ''' convert before assigning.
        ''' </summary>
        Public Overridable Property IssueDate() As Date Implements ISUB671ProcessedRecords.IssueDate
            Get
                Return Getter("IssueDate")
            End Get
            Set(ByVal Value As Date)
                Setter("IssueDate", Value)
            End Set
        End Property

        Public Overridable Property IssueDescription() As String Implements ISUB671ProcessedRecords.IssueDescription
            Get
                Return Getter("IssueDescription")
            End Get
            Set(ByVal Value As String)
                Setter("IssueDescription", Value)
            End Set
        End Property

        Public Overridable Property GraceUnits() As Long Implements ISUB671ProcessedRecords.GraceUnits
            Get
                Return Getter("GraceUnits")
            End Get
            Set(ByVal Value As Long)
                Setter("GraceUnits", Value)
            End Set
        End Property

        Public Overridable Property OrderStartDate() As Date Implements ISUB671ProcessedRecords.OrderStartDate
            Get
                Return Getter("OrderStartDate")
            End Get
            Set(ByVal Value As Date)
                Setter("OrderStartDate", Value)
            End Set
        End Property

        Public Overridable Property OrderEndDate() As Date Implements ISUB671ProcessedRecords.OrderEndDate
            Get
                Return Getter("OrderEndDate")
            End Get
            Set(ByVal Value As Date)
                Setter("OrderEndDate", Value)
            End Set
        End Property

        Public Overridable Property ConsolidationId() As String Implements ISUB671ProcessedRecords.ConsolidationId
            Get
                Return Getter("ConsolidationId")
            End Get
            Set(ByVal Value As String)
                Setter("ConsolidationId", Value)
            End Set
        End Property

        Public Overridable Property ZoneId() As CALNENIX.API.Core.ICode Implements ISUB671ProcessedRecords.ZoneId
            Get
                Return Getter("ZoneId")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ZoneId", Value)
            End Set
        End Property
        ''' <summary>
        ''' The setter looks up the given text in the current ZoneId code's List and stores the
        ''' converted code through ZoneId.
        ''' </summary>
        Public Property ZoneIdString() As String Implements ISUB671ProcessedRecords.ZoneIdString
            Get
                Return Getter("ZoneId", True)
            End Get
            Set(ByVal Value As String)
                ZoneId = ZoneId.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn and ConcurrencyId are ReadOnly here and in the interface they
        ''' implement, so code outside the base class cannot assign them through this type.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements ISUB671ProcessedRecords.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements ISUB671ProcessedRecords.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId can be read only; it is exposed through Getter like every other field.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ISUB671ProcessedRecords.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' StartSupplement, EndSupplement, LastGraceIssue and LastGraceSupplement follow the same
        ''' Getter and Setter pattern and come last in the PropertyDescriptors order.
        ''' </summary>
        Public Overridable Property StartSupplement() As Long Implements ISUB671ProcessedRecords.StartSupplement
            Get
                Return Getter("StartSupplement")
            End Get
            Set(ByVal Value As Long)
                Setter("StartSupplement", Value)
            End Set
        End Property

        Public Overridable Property EndSupplement() As Long Implements ISUB671ProcessedRecords.EndSupplement
            Get
                Return Getter("EndSupplement")
            End Get
            Set(ByVal Value As Long)
                Setter("EndSupplement", Value)
            End Set
        End Property

        Public Overridable Property LastGraceIssue() As Long Implements ISUB671ProcessedRecords.LastGraceIssue
            Get
                Return Getter("LastGraceIssue")
            End Get
            Set(ByVal Value As Long)
                Setter("LastGraceIssue", Value)
            End Set
        End Property

        Public Overridable Property LastGraceSupplement() As Long Implements ISUB671ProcessedRecords.LastGraceSupplement
            Get
                Return Getter("LastGraceSupplement")
            End Get
            Set(ByVal Value As Long)
                Setter("LastGraceSupplement", Value)
            End Set
        End Property

        ''' <summary>
        ''' Shared, so binding code can get column descriptors without an instance; it describes the
        ''' type mapped to the interface, not necessarily this class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The sort array holds 35 names, indexes 0 through 34, one per stored field in
            ' declaration order; the String companion properties are not listed.
            Dim atts(0) As System.Attribute, sort(0 To 34) As String
            Dim pdc As Global.System.ComponentModel.PropertyDescriptorCollection
            sort(0) = "ReportingJobId"
            sort(1) = "RecordNumber"
            sort(2) = "Subsystem"
            sort(3) = "OrganizationId"
            sort(4) = "OrganizationUnitId"
            sort(5) = "OrderNumber"
            sort(6) = "OrderLineNumber"
            sort(7) = "ShipMasterCustomerId"
            sort(8) = "ShipSubCustomerId"
            sort(9) = "ShipAddressId"
            sort(10) = "ParentProduct"
            sort(11) = "ProductCode"
            sort(12) = "RateStructure"
            sort(13) = "RateCode"
            sort(14) = "OrderQuantity"
            sort(15) = "FulfillStatusCode"
            sort(16) = "StartIssue"
            sort(17) = "EndIssue"
            sort(18) = "ShipViaCode"
            sort(19) = "IssueSeq"
            sort(20) = "SupplementSeq"
            sort(21) = "IssueDate"
            sort(22) = "IssueDescription"
            sort(23) = "GraceUnits"
            sort(24) = "OrderStartDate"
            sort(25) = "OrderEndDate"
            sort(26) = "ConsolidationId"
            sort(27) = "ZoneId"
            sort(28) = "AddedBy"
            sort(29) = "AddedOn"
            sort(30) = "ConcurrencyId"
            sort(31) = "StartSupplement"
            sort(32) = "EndSupplement"
            sort(33) = "LastGraceIssue"
            sort(34) = "LastGraceSupplement"
            ' The single attribute in atts limits the result to properties marked Bindable(True).
            atts(0) = New System.ComponentModel.BindableAttribute(True)
            ' Resolves the concrete type registered for ISUB671ProcessedRecords and reads its
            ' properties through the application's type cache, so a subclass registered for the
            ' interface supplies the descriptors.
            pdc = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ISUB671ProcessedRecords)), atts)
            ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
            ' first in the given order and any others after them in the default order, which is
            ' usually alphabetical.
            Return pdc.Sort(sort)
        End Function
    End Class

End Namespace
