' Represents one SUB670 processed-records entry as a serializable business object whose typed
' properties read, and where settable write, a field of the base BusinessObject through Getter and
' Setter, keyed by the property's own name. The constructors only forward to the base class, so an
' instance can be made empty, inside a container collection with or without a DataRow, from a
' schema, or by deserialization. Five ICode fields also have String companions that read the
' field's text form and write by resolving text through the code list of the current code object.
' ContainerType pairs the record with SUB670ProcessedRecordsList, and the shared
' PropertyDescriptors returns the bindable properties in a fixed order.
Imports CALNENIX.API.SubscriptionInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace SubscriptionInfo

    ''' <summary>
    ''' SUB670 Processed Records
    ''' </summary>
    <Serializable>
    <Description("SUB670 Processed Records")>
    Public Class SUB670ProcessedRecords
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords

        ''' <summary>
        ''' Leaves all setup to the parameterless BusinessObject constructor; the class declares no
        ''' fields of its own, so there is nothing further to initialise.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)

            ' Passes Nothing as the row, so this is the container constructor with no source
            ' DataRow; the three-argument form below supplies one.
            MyBase.New(Container, Nothing)

        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)

            ' Hands both the owning collection and an existing DataRow to the base class
            ' unchanged; this class does not touch the row itself.
            MyBase.New(Container, Row)

        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)

            ' Builds the object from a schema alone, with no container; the schema is passed
            ' through untouched.
            MyBase.New(Schema)

        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            ' Deserialization constructor with the SerializationInfo and StreamingContext
            ' signature used by .NET serialization; with no fields declared here, forwarding to
            ' the base is all that restoring needs.
            MyBase.New(info, context)

        End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Names SUB670ProcessedRecordsList as the collection type for this record,
                ' overriding the base member; changing it changes which list type is associated
                ' with these records.
                Return GetType(SUB670ProcessedRecordsList)
            End Get
        End Property

        ''' <summary>
        ''' Reporting Job Id
        ''' </summary>
        Public Overridable Property ReportingJobId As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ReportingJobId
            Get
                ' Each property reads and writes through a string key equal to its own name; if
                ' Getter returns Nothing, the Long result becomes 0, since VB converts Nothing to
                ' a value type's default.
                Return Getter("ReportingJobId")
            End Get
            Set
                ' The value goes to the base object's storage via Setter; the class keeps no copy,
                ' so getter and setter stay in step with whatever the base holds.
                Setter("ReportingJobId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Record Number
        ''' </summary>
        Public Overridable Property RecordNumber As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.RecordNumber
            Get
                Return Getter("RecordNumber")
            End Get
            Set
                Setter("RecordNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' Merge Id
        ''' </summary>
        Public Overridable Property MergeId As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.MergeId
            Get
                Return Getter("MergeId")
            End Get
            Set
                Setter("MergeId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Subsystem
        ''' </summary>
        Public Overridable Property Subsystem As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.Subsystem
            Get
                Return Getter("Subsystem")
            End Get
            Set
                Setter("Subsystem", Value)
            End Set
        End Property

        ''' <summary>
        ''' Organization Id
        ''' </summary>
        Public Overridable Property OrganizationId As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
            Set
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Organization Unit Id
        ''' </summary>
        Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Order Number
        ''' </summary>
        Public Overridable Property OrderNumber As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.OrderNumber
            Get
                Return Getter("OrderNumber")
            End Get
            Set
                Setter("OrderNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' Order Line Number
        ''' </summary>
        Public Overridable Property OrderLineNumber As Decimal Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.OrderLineNumber
            Get
                ' OrderLineNumber is Decimal, unlike the Long identifiers around it, so a
                ' non-integer value such as 1.5 is kept intact.
                Return Getter("OrderLineNumber")
            End Get
            Set
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' Ship Master Customer Id
        ''' </summary>
        Public Overridable Property ShipMasterCustomerId As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ShipMasterCustomerId
            Get
                Return Getter("ShipMasterCustomerId")
            End Get
            Set
                Setter("ShipMasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Ship SubCustomer Id
        ''' </summary>
        Public Overridable Property ShipSubCustomerId As Integer Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ShipSubCustomerId
            Get
                ' ShipSubCustomerId is Integer while ShipAddressId below is Long, so it holds
                ' values only up to 2,147,483,647.
                Return Getter("ShipSubCustomerId")
            End Get
            Set
                Setter("ShipSubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Ship Address Id
        ''' </summary>
        Public Overridable Property ShipAddressId As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ShipAddressId
            Get
                Return Getter("ShipAddressId")
            End Get
            Set
                Setter("ShipAddressId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Parent Product
        ''' </summary>
        Public Overridable Property ParentProduct As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ParentProduct
            Get
                Return Getter("ParentProduct")
            End Get
            Set
                Setter("ParentProduct", Value)
            End Set
        End Property

        ''' <summary>
        ''' Product Code
        ''' </summary>
        Public Overridable Property ProductCode As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ProductCode
            Get
                Return Getter("ProductCode")
            End Get
            Set
                Setter("ProductCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Rate Structure
        ''' </summary>
        Public Overridable Property RateStructure As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.RateStructure
            Get
                ' RateStructure returns an ICode object; RateStructureString below exposes the
                ' same stored field as text.
                Return Getter("RateStructure")
            End Get
            Set
                Setter("RateStructure", Value)
            End Set
        End Property

        Public Property RateStructureString As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.RateStructureString
            Get
                ' Getter with True reads the same RateStructure key in its String form; nothing
                ' separate is stored, so both properties reflect one field.
                Return Getter("RateStructure", True)
            End Get
            Set
                ' Looks Value up through the list reached from the current RateStructure object,
                ' turns the match into a code with ToCodeObject, then assigns through the typed
                ' property so the write still goes through Setter. The lookup starts from the
                ' current value, so RateStructure must return an object before this setter runs.
                Me.RateStructure = Me.RateStructure.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Rate Code
        ''' </summary>
        Public Overridable Property RateCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.RateCode
            Get
                ' Second code-typed field; RateCode and RateStructure are separate keys, and
                ' nothing here checks that one agrees with the other.
                Return Getter("RateCode")
            End Get
            Set
                Setter("RateCode", Value)
            End Set
        End Property

        Public Property RateCodeString As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.RateCodeString
            Get
                Return Getter("RateCode", True)
            End Get
            Set
                ' Same lookup as RateStructureString, but through the list reached from the
                ' current RateCode object.
                Me.RateCode = Me.RateCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Order Quantity
        ''' </summary>
        Public Overridable Property OrderQuantity As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.OrderQuantity
            Get
                ' Stored as Long, so a quantity is always a whole number.
                Return Getter("OrderQuantity")
            End Get
            Set
                Setter("OrderQuantity", Value)
            End Set
        End Property

        ''' <summary>
        ''' Fulfill Status Code
        ''' </summary>
        Public Overridable Property FulfillStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.FulfillStatusCode
            Get
                Return Getter("FulfillStatusCode")
            End Get
            Set
                Setter("FulfillStatusCode", Value)
            End Set
        End Property

        Public Property FulfillStatusCodeString As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.FulfillStatusCodeString
            Get
                Return Getter("FulfillStatusCode", True)
            End Get
            Set
                ' Resolves the text through the list reached from the current FulfillStatusCode;
                ' the resulting code is then written by the typed property's Setter.
                Me.FulfillStatusCode = Me.FulfillStatusCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Start Issue
        ''' </summary>
        Public Overridable Property StartIssue As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.StartIssue
            Get
                ' StartIssue and EndIssue are independent keys; each setter writes only its own,
                ' so a caller changing a range sets both.
                Return Getter("StartIssue")
            End Get
            Set
                Setter("StartIssue", Value)
            End Set
        End Property

        ''' <summary>
        ''' End Issue
        ''' </summary>
        Public Overridable Property EndIssue As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.EndIssue
            Get
                Return Getter("EndIssue")
            End Get
            Set
                Setter("EndIssue", Value)
            End Set
        End Property

        ''' <summary>
        ''' Ship Via Code
        ''' </summary>
        Public Overridable Property ShipViaCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ShipViaCode
            Get
                Return Getter("ShipViaCode")
            End Get
            Set
                Setter("ShipViaCode", Value)
            End Set
        End Property

        Public Property ShipViaCodeString As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ShipViaCodeString
            Get
                Return Getter("ShipViaCode", True)
            End Get
            Set
                ' Same text-to-code pattern for ShipViaCode, so it likewise depends on ShipViaCode
                ' holding an object when called.
                Me.ShipViaCode = Me.ShipViaCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Issue Seq
        ''' </summary>
        Public Overridable Property IssueSeq As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.IssueSeq
            Get
                Return Getter("IssueSeq")
            End Get
            Set
                Setter("IssueSeq", Value)
            End Set
        End Property

        ''' <summary>
        ''' Supplement Seq
        ''' </summary>
        Public Overridable Property SupplementSeq As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.SupplementSeq
            Get
                Return Getter("SupplementSeq")
            End Get
            Set
                Setter("SupplementSeq", Value)
            End Set
        End Property

        ''' <summary>
        ''' Issue Date
        ''' </summary>
        Public Overridable Property IssueDate As Date Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.IssueDate
            Get
                ' IssueDate is a Date value type: if Getter returns Nothing, the property yields
                ' Date's default, midnight on 1 January of year 1, not a null.
                Return Getter("IssueDate")
            End Get
            Set
                Setter("IssueDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Issue Description
        ''' </summary>
        Public Overridable Property IssueDescription As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.IssueDescription
            Get
                Return Getter("IssueDescription")
            End Get
            Set
                Setter("IssueDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' Grace Units
        ''' </summary>
        Public Overridable Property GraceUnits As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.GraceUnits
            Get
                Return Getter("GraceUnits")
            End Get
            Set
                Setter("GraceUnits", Value)
            End Set
        End Property

        ''' <summary>
        ''' Order Start Date
        ''' </summary>
        Public Overridable Property OrderStartDate As Date Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.OrderStartDate
            Get
                ' OrderStartDate and OrderEndDate follow the same value-type rule as IssueDate; no
                ' order between the two is checked here.
                Return Getter("OrderStartDate")
            End Get
            Set
                Setter("OrderStartDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Order End Date
        ''' </summary>
        Public Overridable Property OrderEndDate As Date Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.OrderEndDate
            Get
                Return Getter("OrderEndDate")
            End Get
            Set
                Setter("OrderEndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Consolidation Id
        ''' </summary>
        Public Overridable Property ConsolidationId As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ConsolidationId
            Get
                Return Getter("ConsolidationId")
            End Get
            Set
                Setter("ConsolidationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Added By
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.AddedBy
            Get
                ' No setter is declared, so through this class AddedBy, AddedOn and ConcurrencyId
                ' can only be read; their values come from the base object's storage.
                Return Getter("AddedBy")
            End Get
        End Property

        ''' <summary>
        ''' Added On
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        ''' <summary>
        ''' Concurrency Id
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ConcurrencyId
            Get
                ' ConcurrencyId is read-only like the fields above; it is listed in
                ' PropertyDescriptors, so it still appears among the ordered descriptors if the
                ' Bindable filter keeps it.
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Zone Id
        ''' </summary>
        Public Overridable Property ZoneId As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ZoneId
            Get
                Return Getter("ZoneId")
            End Get
            Set
                Setter("ZoneId", Value)
            End Set
        End Property

        Public Property ZoneIdString As String Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.ZoneIdString
            Get
                Return Getter("ZoneId", True)
            End Get
            Set
                ' Same lookup for ZoneId through the current ZoneId object's list; this is the
                ' last of the five String companions, none of which appear in the
                ' PropertyDescriptors name list.
                Me.ZoneId = Me.ZoneId.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Start Supplement
        ''' </summary>
        Public Overridable Property StartSupplement As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.StartSupplement
            Get
                Return Getter("StartSupplement")
            End Get
            Set
                Setter("StartSupplement", Value)
            End Set
        End Property

        ''' <summary>
        ''' End Supplement
        ''' </summary>
        Public Overridable Property EndSupplement As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.EndSupplement
            Get
                Return Getter("EndSupplement")
            End Get
            Set
                Setter("EndSupplement", Value)
            End Set
        End Property

        ''' <summary>
        ''' Last Grace Issue
        ''' </summary>
        Public Overridable Property LastGraceIssue As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.LastGraceIssue
            Get
                ' LastGraceIssue and LastGraceSupplement are plain Long fields with no link in
                ' this class to GraceUnits or to the issue range.
                Return Getter("LastGraceIssue")
            End Get
            Set
                Setter("LastGraceIssue", Value)
            End Set
        End Property

        ''' <summary>
        ''' Last Grace Supplement
        ''' </summary>
        Public Overridable Property LastGraceSupplement As Long Implements CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords.LastGraceSupplement
            Get
                Return Getter("LastGraceSupplement")
            End Get
            Set
                Setter("LastGraceSupplement", Value)
            End Set
        End Property

        ''' <summary>
        ''' Shadows hides the base class's shared member of the same name, so this ordering applies
        ''' when called as SUB670ProcessedRecords.PropertyDescriptors, not through BusinessObject.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' VB array bounds are inclusive: New String(35) gives 36 slots, indices 0 to 35, one
            ' per typed property. A new property needs a larger bound and a name, or it falls
            ' outside the fixed order.
            Dim names As String() = New String(35) {}
            ' One slot, for the single filter attribute assigned below.
            Dim attribs As Attribute() = New Attribute(0) {}
            ' Array position sets the output order: ReportingJobId comes first,
            ' LastGraceSupplement last.
            names(0) = "ReportingJobId"
            names(1) = "RecordNumber"
            names(2) = "MergeId"
            names(3) = "Subsystem"
            names(4) = "OrganizationId"
            names(5) = "OrganizationUnitId"
            names(6) = "OrderNumber"
            names(7) = "OrderLineNumber"
            names(8) = "ShipMasterCustomerId"
            names(9) = "ShipSubCustomerId"
            names(10) = "ShipAddressId"
            names(11) = "ParentProduct"
            names(12) = "ProductCode"
            names(13) = "RateStructure"
            names(14) = "RateCode"
            names(15) = "OrderQuantity"
            names(16) = "FulfillStatusCode"
            names(17) = "StartIssue"
            names(18) = "EndIssue"
            names(19) = "ShipViaCode"
            names(20) = "IssueSeq"
            names(21) = "SupplementSeq"
            names(22) = "IssueDate"
            names(23) = "IssueDescription"
            names(24) = "GraceUnits"
            names(25) = "OrderStartDate"
            names(26) = "OrderEndDate"
            names(27) = "ConsolidationId"
            names(28) = "AddedBy"
            names(29) = "AddedOn"
            names(30) = "ConcurrencyId"
            names(31) = "ZoneId"
            names(32) = "StartSupplement"
            names(33) = "EndSupplement"
            names(34) = "LastGraceIssue"
            names(35) = "LastGraceSupplement"
            ' Bindable(True) is the only attribute passed to the descriptor lookup as its filter.
            attribs(0) = New BindableAttribute(True)
            ' Descriptors come from the type that GetAPITypeForInterface returns for
            ' ISUB670ProcessedRecords, looked up through the application's TypeCache, rather than
            ' from this class directly.
            Dim props As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISUB670ProcessedRecords)), attribs)
            ' Sort returns a new collection with the descriptors named in the array first, in
            ' array order, followed by any others, such as String companions kept by the filter,
            ' in the collection's default order.
            Return props.Sort(names)

        End Function

    End Class

End Namespace
