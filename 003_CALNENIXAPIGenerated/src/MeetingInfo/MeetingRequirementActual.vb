' Represents one recorded actual for a meeting requirement as a bindable business object. Nearly
' every value lives in the inherited row storage and is read and written by column name through
' Getter and Setter. Each code-valued column is paired with a String property that reads the raw
' stored value and writes by resolving text against the current code's list. The two label names
' are plain fields outside that storage. PropertyDescriptors returns the bindable properties in a
' fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo

Namespace MeetingInfo

    ''' <summary>
    ''' Serializable together with the SerializationInfo constructor below lets instances be
    ''' serialized; the Description attribute supplies the display name.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Meeting Requirement Actual")> _
    Public Class MeetingRequirementActual
        Inherits BusinessObject
        Implements IMeetingRequirementActual

#Region "Declarations"

        ''' <summary>
        ''' Kept as a field rather than a column, so Getter and Setter never touch it; it starts as
        ''' String.Empty, and nothing in this class assigns it, but Friend access lets code
        ''' elsewhere in the assembly fill it.
        ''' </summary>
        Friend _VendorLabelName As String = String.Empty
        Friend _StaffLabelName As String = String.Empty

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The cast fixes the second argument's type so the call binds to the base overload taking
        ''' a DataRow, passing no row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the base class restores the state from info.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Tells the base class which collection type holds these objects.
                Return GetType(MeetingRequirementActuals)
            End Get
        End Property

        Public Overridable Property MeetingRequirementActualId() As Long Implements IMeetingRequirementActual.MeetingRequirementActualId
            Get
                ' CLng converts whatever Getter returns, so a stored value that cannot become a
                ' Long raises an exception here rather than returning a default.
                Return CLng(Getter("MeetingRequirementActualId"))
            End Get
            Set(ByVal Value As Long)
                Setter("MeetingRequirementActualId", Value)
            End Set
        End Property

        Public Overridable Property ProductId() As Long Implements IMeetingRequirementActual.ProductId
            Get
                Return CLng(Getter("ProductId"))
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property RequirementCode() As ICode Implements IMeetingRequirementActual.RequirementCode
            Get
                ' CType fails if the stored value is not an ICode, and returns Nothing if the
                ' stored value is Nothing.
                Return CType(Getter("RequirementCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RequirementCode", Value)
            End Set
        End Property

        Public Property RequirementCodeString() As String Implements IMeetingRequirementActual.RequirementCodeString
            Get
                ' The True argument makes Getter return the column's raw value rather than the
                ' code object, and CStr turns that value into text.
                Return CStr(Getter("RequirementCode", True))
            End Get
            Set(ByVal Value As String)
                ' The lookup calls List on the current RequirementCode, so the property must
                ' already hold a code object before a string is assigned; otherwise this throws
                ' NullReferenceException. The matched entry replaces the whole code through the
                ' ICode setter.
                RequirementCode = RequirementCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property RequirementSubcode() As ICode Implements IMeetingRequirementActual.RequirementSubcode
            Get
                Return CType(Getter("RequirementSubcode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RequirementSubcode", Value)
            End Set
        End Property

        Public Property RequirementSubcodeString() As String Implements IMeetingRequirementActual.RequirementSubcodeString
            Get
                Return CStr(Getter("RequirementSubcode", True))
            End Get
            Set(ByVal Value As String)
                ' Same pattern as RequirementCodeString: RequirementSubcode must be non-Nothing
                ' before this setter runs, because the list comes from the existing code object.
                RequirementSubcode = RequirementSubcode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' The vendor is identified by this master string together with VendorSubCustomer; both
        ''' columns are set independently, so callers must keep the pair consistent.
        ''' </summary>
        Public Overridable Property VendorMasterCustomer() As String Implements IMeetingRequirementActual.VendorMasterCustomer
            Get
                Return CStr(Getter("VendorMasterCustomer"))
            End Get
            Set(ByVal Value As String)
                Setter("VendorMasterCustomer", Value)
            End Set
        End Property

        Public Overridable Property VendorSubCustomer() As Integer Implements IMeetingRequirementActual.VendorSubCustomer
            Get
                Return CInt(Getter("VendorSubCustomer"))
            End Get
            Set(ByVal Value As Integer)
                Setter("VendorSubCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' CDate throws if the stored value cannot convert to a Date; nothing here checks that
        ''' StartDate precedes EndDate.
        ''' </summary>
        Public Overridable Property StartDate() As Date Implements IMeetingRequirementActual.StartDate
            Get
                Return CDate(Getter("StartDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("StartDate", Value)
            End Set
        End Property

        Public Overridable Property EndDate() As Date Implements IMeetingRequirementActual.EndDate
            Get
                Return CDate(Getter("EndDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("EndDate", Value)
            End Set
        End Property

        Public Overridable Property UsedQuantity() As Long Implements IMeetingRequirementActual.UsedQuantity
            Get
                Return CLng(Getter("UsedQuantity"))
            End Get
            Set(ByVal Value As Long)
                Setter("UsedQuantity", Value)
            End Set
        End Property

        Public Overridable Property Cost() As Decimal Implements IMeetingRequirementActual.Cost
            Get
                Return CDec(Getter("Cost"))
            End Get
            Set(ByVal Value As Decimal)
                Setter("Cost", Value)
            End Set
        End Property

        Public Overridable Property RequirementStatusCode() As ICode Implements IMeetingRequirementActual.RequirementStatusCode
            Get
                Return CType(Getter("RequirementStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RequirementStatusCode", Value)
            End Set
        End Property

        Public Property RequirementStatusCodeString() As String Implements IMeetingRequirementActual.RequirementStatusCodeString
            Get
                Return CStr(Getter("RequirementStatusCode", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the text against the list of the status code currently held, so a
                ' status code must already be present.
                RequirementStatusCode = RequirementStatusCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Staff is keyed by the master and sub pair like the vendor, with StaffName stored as its
        ''' own column.
        ''' </summary>
        Public Overridable Property StaffMasterCustomer() As String Implements IMeetingRequirementActual.StaffMasterCustomer
            Get
                Return CStr(Getter("StaffMasterCustomer"))
            End Get
            Set(ByVal Value As String)
                Setter("StaffMasterCustomer", Value)
            End Set
        End Property

        Public Overridable Property StaffSubCustomer() As Integer Implements IMeetingRequirementActual.StaffSubCustomer
            Get
                Return CInt(Getter("StaffSubCustomer"))
            End Get
            Set(ByVal Value As Integer)
                Setter("StaffSubCustomer", Value)
            End Set
        End Property

        Public Overridable Property StaffName() As String Implements IMeetingRequirementActual.StaffName
            Get
                Return CStr(Getter("StaffName"))
            End Get
            Set(ByVal Value As String)
                Setter("StaffName", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements IMeetingRequirementActual.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit columns have no setters, so callers cannot change them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IMeetingRequirementActual.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IMeetingRequirementActual.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IMeetingRequirementActual.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IMeetingRequirementActual.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only here; callers cannot set it through this object.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMeetingRequirementActual.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Returns the field, not a column, so it stays an empty string unless something in the
        ''' assembly assigns _VendorLabelName.
        ''' </summary>
        Public Overridable ReadOnly Property VendorLabelName() As String Implements IMeetingRequirementActual.VendorLabelName
            Get
                Return _VendorLabelName
            End Get
        End Property

        Public Overridable ReadOnly Property StaffLabelName() As String Implements IMeetingRequirementActual.StaffLabelName
            Get
                Return _StaffLabelName
            End Get
        End Property

        Public Overridable ReadOnly Property VendorInfo() As ICustomer Implements IMeetingRequirementActual.VendorInfo
            Get
                ' The related vendor, staff and product objects are fetched by name through Getter
                ' and cast; a stored object of the wrong type makes CType throw.
                Return CType(Getter("VendorInfo"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property StaffInfo() As ICustomer Implements IMeetingRequirementActual.StaffInfo
            Get
                Return CType(Getter("StaffInfo"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductInfo() As IProduct Implements IMeetingRequirementActual.ProductInfo
            Get
                Return CType(Getter("ProductInfo"), IProduct)
            End Get
        End Property

        Public Overridable Property CurrencyCode() As ICode Implements IMeetingRequirementActual.CurrencyCode
            Get
                Return CType(Getter("CurrencyCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CurrencyCode", Value)
            End Set
        End Property

        Public Property CurrencyCodeString() As String Implements IMeetingRequirementActual.CurrencyCodeString
            Get
                Return CStr(Getter("CurrencyCode", True))
            End Get
            Set(ByVal Value As String)
                ' The lookup runs on the current CurrencyCode, so it must be non-Nothing before a
                ' string is assigned.
                CurrencyCode = CurrencyCode.List(Value).ToCodeObject()
            End Set
        End Property

#End Region

#Region "Type Specific"

        ''' <summary>
        ''' Builds the descriptor set that binding uses: it gets the properties of the API type
        ''' mapped to IMeetingRequirementActual that carry Bindable(True), then orders them by the
        ''' name list.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim attributes As Attribute()
            Dim properties As System.ComponentModel.PropertyDescriptorCollection
            ' In VB the 20 is the upper bound, so the array holds 21 names, indices 0 to 20;
            ' adding a column to the order means raising this bound and adding an assignment.
            Dim sortOrder(20) As String
            ' The bound 0 gives one slot, which holds the single Bindable filter attribute.
            attributes = New Attribute(0) {}
            ' The order follows the column order: key first, then details, status and staff, then
            ' audit fields, with CurrencyCode last. Descriptors not named here, such as the String
            ' companions and label names if they are bindable, come after the listed ones.
            sortOrder(0) = "MeetingRequirementActualId"
            sortOrder(1) = "ProductId"
            sortOrder(2) = "RequirementCode"
            sortOrder(3) = "RequirementSubcode"
            sortOrder(4) = "VendorMasterCustomer"
            sortOrder(5) = "VendorSubCustomer"
            sortOrder(6) = "StartDate"
            sortOrder(7) = "EndDate"
            sortOrder(8) = "UsedQuantity"
            sortOrder(9) = "Cost"
            sortOrder(10) = "RequirementStatusCode"
            sortOrder(11) = "StaffMasterCustomer"
            sortOrder(12) = "StaffSubCustomer"
            sortOrder(13) = "StaffName"
            sortOrder(14) = "Comments"
            sortOrder(15) = "AddedBy"
            sortOrder(16) = "AddedOn"
            sortOrder(17) = "ChangedBy"
            sortOrder(18) = "ChangedOn"
            sortOrder(19) = "ConcurrencyId"
            sortOrder(20) = "CurrencyCode"
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' The concrete type comes from App.GetAPITypeForInterface rather than from this class
            ' directly, and TypeCache supplies the descriptors filtered by the attribute array.
            properties = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IMeetingRequirementActual)), attributes)
            ' PropertyDescriptorCollection.Sort returns a new sorted collection and leaves the
            ' cached one unchanged, so its result must be the value returned.
            Return properties.Sort(sortOrder)
        End Function

#End Region

    End Class

End Namespace
