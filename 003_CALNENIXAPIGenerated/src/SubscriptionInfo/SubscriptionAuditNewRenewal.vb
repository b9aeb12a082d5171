' Exposes one subscription audit new-or-renewal record as a bindable business object whose typed
' properties read and write named fields through the inherited Getter and Setter. Each accessor's
' field name string must match the name used in PropertyDescriptors. An instance is built through
' a base constructor from a container collection, a container plus a data row, a schema, or
' serialization data. Each code-valued field has a typed ICode property mapped to the interface
' and a hidden String twin that sends assignments back through the typed setter. The audit columns
' and ConcurrencyId can only be read, and the shared PropertyDescriptors function returns the
' bindable properties in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports System.ComponentModel

Namespace SubscriptionInfo
    ''' <summary>
    ''' A class representing the business object.
    ''' </summary>
    <Serializable(),
        Description("Subscription Audit New Renewal")>
    Public Class SubscriptionAuditNewRenewal
        Inherits BusinessObject
        Implements ISubscriptionAuditNewRenewal

        ''' <summary>
        ''' Constructor - creates new instance from scratch
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="Container">The container instance</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Calls the same base overload as the row constructor but passes Nothing for the row,
            ' so the object has its container and no row to take values from.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="Container">The container instance</param>
        ''' <param name="Row">The data row, providing the data</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection,
            ByVal Row As DataRow)
            ' The row named in the parameter doc is handed to the base class, and the Getter calls
            ' below read its values by the field names they pass.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="Schema">The schema instance for this business object class</param>
        Public Sub New(ByVal Schema As ISchema)
            ' Builds the object from a schema alone, without a container or a row.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="info">The serialization info</param>
        ''' <param name="context">The streaming context</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Has the constructor shape that .NET formatter-based serialization uses for custom
            ' deserialization, and it leaves all restoring to the base constructor.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' ContainerType - Getter only, overrides base
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Reports the collection type for items of this class as a Type, not an instance,
                ' so it must be changed along with any rename of SubscriptionAuditNewRenewals.
                Return GetType(SubscriptionAuditNewRenewals)
            End Get
        End Property


#Region "PropertyDescriptors"
        ' SubAuditNewRenewalId - type: long
        <Bindable(True)>
        Public Overridable Property SubAuditNewRenewalId() As Long Implements ISubscriptionAuditNewRenewal.SubAuditNewRenewalId
            Get
                ' Field names are plain strings checked only at run time, so renaming this
                ' property without changing the string, or the reverse, breaks the link between
                ' the property, its stored value and its entry in PropertyDescriptors.
                Return Getter(Of Long)("SubAuditNewRenewalId")
            End Get
            Set(value As Long)
                ' Each setter passes the value to the base Setter under the same key its getter
                ' reads, so reads and writes of a property stay paired on one field.
                Setter("SubAuditNewRenewalId", value)
            End Set
        End Property

        ' OrganizationId - type: string
        <Bindable(True)>
        Public Overridable Property OrganizationId() As String Implements ISubscriptionAuditNewRenewal.OrganizationId
            Get
                Return Getter(Of String)("OrganizationId")
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property

        ' AuditAgencyCode - type: code
        <Bindable(True)>
        Public Overridable Property AuditAgencyCode() As CALNENIX.API.Core.ICode Implements ISubscriptionAuditNewRenewal.AuditAgencyCode
            Get
                ' The typed ICode property is the one mapped to ISubscriptionAuditNewRenewal, and
                ' AuditAgencyCodeString below reads and writes this same AuditAgencyCode field.
                Return Getter(Of CALNENIX.API.Core.ICode)("AuditAgencyCode")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("AuditAgencyCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Bindable code representation
        ''' </summary> 
        <System.ComponentModel.Browsable(False)>
        Public Property AuditAgencyCodeString() As String
            Get
                ' Reads the AuditAgencyCode field as text by passing True as the second Getter
                ' argument, so both properties work on one field name rather than two.
                Return Getter(Of String)("AuditAgencyCode", True)
            End Get
            Set(value As String)
                ' Calls List on the code object the typed property currently returns, turns the
                ' result into a code with ToCodeObject, and stores it through the typed property.
                ' Setting this string therefore reads AuditAgencyCode, looks the text up in that
                ' code's list, and ends in the same Setter call as a direct ICode assignment.
                AuditAgencyCode = AuditAgencyCode.List(value).ToCodeObject()
            End Set
        End Property

        ' OrganizationUnitId - type: string
        <Bindable(True)>
        Public Overridable Property OrganizationUnitId() As String Implements ISubscriptionAuditNewRenewal.OrganizationUnitId
            Get
                Return Getter(Of String)("OrganizationUnitId")
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property

        ' ParentProduct - type: string
        <Bindable(True)>
        Public Overridable Property ParentProduct() As String Implements ISubscriptionAuditNewRenewal.ParentProduct
            Get
                Return Getter(Of String)("ParentProduct")
            End Get
            Set(value As String)
                Setter("ParentProduct", value)
            End Set
        End Property

        ' ProductCode - type: string
        <Bindable(True)>
        Public Overridable Property ProductCode() As String Implements ISubscriptionAuditNewRenewal.ProductCode
            Get
                Return Getter(Of String)("ProductCode")
            End Get
            Set(value As String)
                Setter("ProductCode", value)
            End Set
        End Property

        ' IssueDate - type: datetime
        <Bindable(True)>
        Public Overridable Property IssueDate() As Date Implements ISubscriptionAuditNewRenewal.IssueDate
            Get
                ' Dates come back as the value type Date through Getter(Of Date), so callers get a
                ' Date structure rather than a reference.
                Return Getter(Of Date)("IssueDate")
            End Get
            Set(value As Date)
                Setter("IssueDate", value)
            End Set
        End Property

        ' OrderNumber - type: string
        <Bindable(True)>
        Public Overridable Property OrderNumber() As String Implements ISubscriptionAuditNewRenewal.OrderNumber
            Get
                Return Getter(Of String)("OrderNumber")
            End Get
            Set(value As String)
                Setter("OrderNumber", value)
            End Set
        End Property

        ' OrderLineNumber - type: decimal
        <Bindable(True)>
        Public Overridable Property OrderLineNumber() As Decimal Implements ISubscriptionAuditNewRenewal.OrderLineNumber
            Get
                ' OrderLineNumber is typed Decimal, not an integer type, so fractional line
                ' numbers pass through Getter and Setter unchanged.
                Return Getter(Of Decimal)("OrderLineNumber")
            End Get
            Set(value As Decimal)
                Setter("OrderLineNumber", value)
            End Set
        End Property

        ' OrderDate - type: datetime
        <Bindable(True)>
        Public Overridable Property OrderDate() As Date Implements ISubscriptionAuditNewRenewal.OrderDate
            Get
                Return Getter(Of Date)("OrderDate")
            End Get
            Set(value As Date)
                Setter("OrderDate", value)
            End Set
        End Property

        ' RenewalDate - type: datetime
        <Bindable(True)>
        Public Overridable Property RenewalDate() As Date Implements ISubscriptionAuditNewRenewal.RenewalDate
            Get
                Return Getter(Of Date)("RenewalDate")
            End Get
            Set(value As Date)
                Setter("RenewalDate", value)
            End Set
        End Property

        ' CycleBeginDate - type: datetime
        <Bindable(True)>
        Public Overridable Property CycleBeginDate() As Date Implements ISubscriptionAuditNewRenewal.CycleBeginDate
            Get
                Return Getter(Of Date)("CycleBeginDate")
            End Get
            Set(value As Date)
                Setter("CycleBeginDate", value)
            End Set
        End Property

        ' CycleEndDate - type: datetime
        <Bindable(True)>
        Public Overridable Property CycleEndDate() As Date Implements ISubscriptionAuditNewRenewal.CycleEndDate
            Get
                ' CycleBeginDate and CycleEndDate have separate setters, and nothing in this class
                ' checks that the end date falls after the begin date.
                Return Getter(Of Date)("CycleEndDate")
            End Get
            Set(value As Date)
                Setter("CycleEndDate", value)
            End Set
        End Property

        ' NewRenewalFlag - type: boolean
        <Bindable(True)>
        Public Overridable Property NewRenewalFlag() As Boolean Implements ISubscriptionAuditNewRenewal.NewRenewalFlag
            Get
                ' The new-or-renewal distinction is held in one Boolean, and this class does not
                ' define which value means which.
                Return Getter(Of Boolean)("NewRenewalFlag")
            End Get
            Set(value As Boolean)
                Setter("NewRenewalFlag", value)
            End Set
        End Property

        ' OrderQuantity - type: long
        <Bindable(True)>
        Public Overridable Property OrderQuantity() As Long Implements ISubscriptionAuditNewRenewal.OrderQuantity
            Get
                ' OrderQuantity is a Long, so quantities are whole numbers, unlike the Decimal
                ' Price, Length and Issues fields.
                Return Getter(Of Long)("OrderQuantity")
            End Get
            Set(value As Long)
                Setter("OrderQuantity", value)
            End Set
        End Property

        ' MembershipSubCode - type: code
        <Bindable(True)>
        Public Overridable Property MembershipSubCode() As CALNENIX.API.Core.ICode Implements ISubscriptionAuditNewRenewal.MembershipSubCode
            Get
                Return Getter(Of CALNENIX.API.Core.ICode)("MembershipSubCode")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("MembershipSubCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Bindable code representation
        ''' </summary> 
        <System.ComponentModel.Browsable(False)>
        Public Property MembershipSubCodeString() As String
            Get
                ' Same text read as AuditAgencyCodeString: True as the second argument on the
                ' MembershipSubCode field key.
                Return Getter(Of String)("MembershipSubCode", True)
            End Get
            Set(value As String)
                ' Follows the AuditAgencyCodeString pattern: the list comes from the current
                ' MembershipSubCode object, and the result is written through the typed setter.
                MembershipSubCode = MembershipSubCode.List(value).ToCodeObject()
            End Set
        End Property

        ' RateStructure - type: string
        <Bindable(True)>
        Public Overridable Property RateStructure() As String Implements ISubscriptionAuditNewRenewal.RateStructure
            Get
                Return Getter(Of String)("RateStructure")
            End Get
            Set(value As String)
                Setter("RateStructure", value)
            End Set
        End Property

        ' RateCode - type: code
        <Bindable(True)>
        Public Overridable Property RateCode() As CALNENIX.API.Core.ICode Implements ISubscriptionAuditNewRenewal.RateCode
            Get
                Return Getter(Of CALNENIX.API.Core.ICode)("RateCode")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("RateCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Bindable code representation
        ''' </summary> 
        <System.ComponentModel.Browsable(False)>
        Public Property RateCodeString() As String
            Get
                Return Getter(Of String)("RateCode", True)
            End Get
            Set(value As String)
                ' Looks the text up through the current RateCode object's list and assigns the
                ' code through the typed RateCode property, so both views stay on one field.
                RateCode = RateCode.List(value).ToCodeObject()
            End Set
        End Property

        ' Price - type: decimal
        <Bindable(True)>
        Public Overridable Property Price() As Decimal Implements ISubscriptionAuditNewRenewal.Price
            Get
                ' No range or sign check is made here, so any Decimal the caller sets, including
                ' zero or a negative value, goes straight to Setter.
                Return Getter(Of Decimal)("Price")
            End Get
            Set(value As Decimal)
                Setter("Price", value)
            End Set
        End Property

        ' Length - type: decimal
        <Bindable(True)>
        Public Overridable Property Length() As Decimal Implements ISubscriptionAuditNewRenewal.Length
            Get
                Return Getter(Of Decimal)("Length")
            End Get
            Set(value As Decimal)
                Setter("Length", value)
            End Set
        End Property

        ' Issues - type: decimal
        <Bindable(True)>
        Public Overridable Property Issues() As Decimal Implements ISubscriptionAuditNewRenewal.Issues
            Get
                Return Getter(Of Decimal)("Issues")
            End Get
            Set(value As Decimal)
                Setter("Issues", value)
            End Set
        End Property

        ' QualificationCode - type: code
        <Bindable(True)>
        Public Overridable Property QualificationCode() As CALNENIX.API.Core.ICode Implements ISubscriptionAuditNewRenewal.QualificationCode
            Get
                Return Getter(Of CALNENIX.API.Core.ICode)("QualificationCode")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("QualificationCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Bindable code representation
        ''' </summary> 
        <System.ComponentModel.Browsable(False)>
        Public Property QualificationCodeString() As String
            Get
                Return Getter(Of String)("QualificationCode", True)
            End Get
            Set(value As String)
                ' Looks the text up through the list of the QualificationCode object currently
                ' held, then stores the resulting code through the typed setter.
                QualificationCode = QualificationCode.List(value).ToCodeObject()
            End Set
        End Property

        ' HowOrderedCode - type: code
        <Bindable(True)>
        Public Overridable Property HowOrderedCode() As CALNENIX.API.Core.ICode Implements ISubscriptionAuditNewRenewal.HowOrderedCode
            Get
                Return Getter(Of CALNENIX.API.Core.ICode)("HowOrderedCode")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("HowOrderedCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Bindable code representation
        ''' </summary> 
        <System.ComponentModel.Browsable(False)>
        Public Property HowOrderedCodeString() As String
            Get
                Return Getter(Of String)("HowOrderedCode", True)
            End Get
            Set(value As String)
                ' Follows the same lookup as the other String code twins, using the current
                ' HowOrderedCode object's list.
                HowOrderedCode = HowOrderedCode.List(value).ToCodeObject()
            End Set
        End Property

        ' IncentiveCode - type: code
        <Bindable(True)>
        Public Overridable Property IncentiveCode() As CALNENIX.API.Core.ICode Implements ISubscriptionAuditNewRenewal.IncentiveCode
            Get
                Return Getter(Of CALNENIX.API.Core.ICode)("IncentiveCode")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("IncentiveCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Bindable code representation
        ''' </summary> 
        <System.ComponentModel.Browsable(False)>
        Public Property IncentiveCodeString() As String
            Get
                Return Getter(Of String)("IncentiveCode", True)
            End Get
            Set(value As String)
                ' Follows the same lookup for IncentiveCode. This is the last hidden String twin,
                ' and like the others it has no Bindable attribute.
                IncentiveCode = IncentiveCode.List(value).ToCodeObject()
            End Set
        End Property

        ' AddedBy - type: string
        <Bindable(True)>
        Public Overridable ReadOnly Property AddedBy() As String
            Get
                ' AddedBy, AddedOn, ChangedBy and ChangedOn have getters only and no Implements
                ' clause, so they can be read from this class but not assigned through it or
                ' reached through ISubscriptionAuditNewRenewal.
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        ' AddedOn - type: datetime
        <Bindable(True)>
        Public Overridable ReadOnly Property AddedOn() As Date
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property

        ' ChangedBy - type: string
        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        ' ChangedOn - type: datetime
        <Bindable(True)>
        Public Overridable ReadOnly Property ChangedOn() As Date
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property

        ' ConcurrencyId - type: long
        <Bindable(True)>
        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                ' ConcurrencyId has no setter, so its value is only what Getter returns for that
                ' field name.
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        ' One to N Relationship
        <Bindable(True), DesignerHidden()>
        Public Overridable ReadOnly Property Details() As ISubscriptionAuditNewRenewalDetails
            Get
                ' Uses the untyped Getter and converts with CType, so a stored object that is not
                ' ISubscriptionAuditNewRenewalDetails raises InvalidCastException, while Nothing
                ' passes through as Nothing.
                Return CType(Getter("Details"), ISubscriptionAuditNewRenewalDetails)
            End Get
        End Property

#End Region


        ''' <summary>
        ''' Builds the descriptor set for the type App maps to the interface, which need not be this
        ''' class, and returns it in a fixed column order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The attribute array asks for properties marked Bindable(True), and the String code
            ' twins carry no Bindable attribute. Sort puts the listed names first in array order,
            ' and any other descriptor, such as Details if it is returned, follows in the
            ' collection's default order. A property added to the class needs its name added here
            ' to get a set position.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISubscriptionAuditNewRenewal)),
                New Attribute() {New BindableAttribute(True)}
                ).Sort(New String() {
                "SubAuditNewRenewalId",
                "OrganizationId",
                "AuditAgencyCode",
                "OrganizationUnitId",
                "ParentProduct",
                "ProductCode",
                "IssueDate",
                "OrderNumber",
                "OrderLineNumber",
                "OrderDate",
                "RenewalDate",
                "CycleBeginDate",
                "CycleEndDate",
                "NewRenewalFlag",
                "OrderQuantity",
                "MembershipSubCode",
                "RateStructure",
                "RateCode",
                "Price",
                "Length",
                "Issues",
                "QualificationCode",
                "HowOrderedCode",
                "IncentiveCode",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId"})
        End Function

    End Class

End Namespace
