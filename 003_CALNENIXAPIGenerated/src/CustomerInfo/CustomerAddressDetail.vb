' Represents one customer address detail as a business object, where nearly every property reads
' and writes a named field through the inherited Getter and Setter. The field name string in each
' accessor is what binds a property to its stored value. A few values are held in Friend fields
' that only code in the same assembly can set, and are exposed read-only or as plain fields: the
' corporate relationship flag, the address labels, the linked flag and the address type code list.
' The operation members, such as LinkAddress and MakeAddressBad, throw NotImplementedException and
' are Overridable, so callers get working behavior only from a subclass. The shared
' PropertyDescriptors function returns the bindable properties in a fixed display order.
Option Explicit On
Option Infer Off
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo.eConstants
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Shared
Imports CALNENIX.Extensions
Imports CALNENIX.Validator
Namespace CustomerInfo

''' <summary>
''' Serializable lets instances pass through .NET serialization; the constructor that takes
''' SerializationInfo and StreamingContext rebuilds an instance by handing both to the base class.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("Customer Address Detail")> _
Public Class CustomerAddressDetail
    Inherits BusinessObject
    Implements API.CustomerInfo.ICustomerAddressDetail
    ''' <summary>
    ''' This plain field backs CreateCorporateRelationshipFlag instead of going through Getter and
    ''' Setter, so it is False on a new instance until that property or assembly code sets it.
    ''' </summary>
    Friend _CreateCorporateRelationshipFlag As Boolean
    ''' <summary>
    ''' All five constructors forward their arguments unchanged to BusinessObject and add no setup
    ''' of their own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so this instance starts with a container but no DataRow; the
        ' two-argument form below supplies one.
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.new(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As API.Core.ISchema)
        MyBase.new(Schema)
    End Sub
    ''' <summary>
    ''' Serialization constructor; restoring state is left entirely to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Reports CustomerAddressDetails, the plural collection type, to base-class code that
            ' asks for ContainerType.
            Return GetType(CustomerAddressDetails)
        End Get
    End Property
#Region "Interface"
    ''' <summary>
    ''' Each accessor passes its own property name as the field key to Getter or Setter. If a
    ''' property is renamed without changing the string, or the string is mistyped, the property
    ''' points at a different or missing field.
    ''' </summary>
    Public Overridable Property MasterCustomerId() As String _
                                    Implements API.CustomerInfo.ICustomerAddressDetail.MasterCustomerId
        Get
            Return Getter("MasterCustomerId")
        End Get
        Set(ByVal value As String)
            Setter("MasterCustomerId", value)
        End Set
    End Property
    Public Overridable Property SubCustomerId() As Int32 _
                                    Implements API.CustomerInfo.ICustomerAddressDetail.SubCustomerId
        Get
            Return Getter("SubCustomerId")
        End Get
        Set(ByVal value As Int32)
            Setter("SubCustomerId", value)
        End Set
    End Property
    Public Overridable Property CustomerAddressId() As Int64 Implements API.CustomerInfo.ICustomerAddressDetail.CustomerAddressId
        Get
            Return Getter("CustomerAddressId")
        End Get
        Set(ByVal value As Int64)
            Setter("CustomerAddressId", value)
        End Set
    End Property
    ''' <summary>
    ''' Stores the code object itself; AddressTypeCodeString below reads and writes the same
    ''' AddressTypeCode field in string form.
    ''' </summary>
    Public Overridable Property AddressTypeCode() As ICode _
                                    Implements API.CustomerInfo.ICustomerAddressDetail.AddressTypeCode
        Get
            Return Getter("AddressTypeCode")
        End Get
        Set(ByVal value As ICode)
            Setter("AddressTypeCode", value)
        End Set
    End Property
    Public Property AddressTypeCodeString() As String _
                                     Implements API.CustomerInfo.ICustomerAddressDetail.AddressTypeCodeString
        Get
            ' Reads the same AddressTypeCode field as AddressTypeCode, passing True as the extra
            ' Getter argument, so both properties reflect one stored value.
            Return Getter("AddressTypeCode", True)
        End Get
        Set(ByVal value As String)
            ' Turns text into a code in three steps: take the List of the current AddressTypeCode
            ' object, look up value in it, then call ToCodeObject. The result goes back through
            ' the AddressTypeCode setter. A code object must therefore already be present before
            ' this setter is used.
            AddressTypeCode = AddressTypeCode.List(value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' Bindable(True) marks PrioritySeq for data binding; PropertyDescriptors filters on this same
    ''' attribute when it builds its list.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property PrioritySeq() As Int32 Implements API.CustomerInfo.ICustomerAddressDetail.PrioritySeq
        Get
            Return Getter("PrioritySeq")
        End Get
        Set(ByVal value As Int32)
            Setter("PrioritySeq", value)
        End Set
    End Property
    Public Overridable Property LabelName() As String Implements API.CustomerInfo.ICustomerAddressDetail.LabelName
        Get
            Return Getter("LabelName")
        End Get
        Set(ByVal value As String)
            Setter("LabelName", value)
        End Set
    End Property
    Public Overridable Property CompanyName() As String Implements API.CustomerInfo.ICustomerAddressDetail.CompanyName
        Get
            Return Getter("CompanyName")
        End Get
        Set(ByVal value As String)
            Setter("CompanyName", value)
        End Set
    End Property
    Public Overridable Property AttentionLine() As String Implements API.CustomerInfo.ICustomerAddressDetail.AttentionLine
        Get
            Return Getter("AttentionLine")
        End Get
        Set(ByVal value As String)
            Setter("AttentionLine", value)
        End Set
    End Property
    Public Overridable Property PersonalLine() As String Implements API.CustomerInfo.ICustomerAddressDetail.PersonalLine
        Get
            Return Getter("PersonalLine")
        End Get
        Set(ByVal value As String)
            Setter("PersonalLine", value)
        End Set
    End Property
    Public Overridable Property JobTitle() As String Implements API.CustomerInfo.ICustomerAddressDetail.JobTitle
        Get
            Return Getter("JobTitle")
        End Get
        Set(ByVal value As String)
            Setter("JobTitle", value)
        End Set
    End Property
    Public Overridable Property MailStop() As String Implements API.CustomerInfo.ICustomerAddressDetail.MailStop
        Get
            Return Getter("MailStop")
        End Get
        Set(ByVal value As String)
            Setter("MailStop", value)
        End Set
    End Property
    ''' <summary>
    ''' Stored and returned as given; BuildFormattedDetail is the member named for producing this
    ''' text, but it throws in this class, so the value comes only from a caller or the stored
    ''' field.
    ''' </summary>
    Public Overridable Property FormattedDetail() As String _
                                     Implements API.CustomerInfo.ICustomerAddressDetail.FormattedDetail
        Get
            Return Getter("FormattedDetail")
        End Get
        Set(ByVal value As String)
            Setter("FormattedDetail", value)
        End Set
    End Property
    ''' <summary>
    ''' Each flag is an independent Boolean field; nothing in this class makes APFlag, ShipToFlag,
    ''' BillToFlag, DirectoryFlag or ConfidentialFlag depend on one another.
    ''' </summary>
    Public Overridable Property APFlag() As Boolean Implements API.CustomerInfo.ICustomerAddressDetail.APFlag
        Get
            Return Getter("APFlag")
        End Get
        Set(ByVal value As Boolean)
            Setter("APFlag", value)
        End Set
    End Property
    Public Overridable Property ShipToFlag() As Boolean Implements API.CustomerInfo.ICustomerAddressDetail.ShipToFlag
        Get
            Return Getter("ShipToFlag")
        End Get
        Set(ByVal value As Boolean)
            Setter("ShipToFlag", value)
        End Set
    End Property
    Public Overridable Property BillToFlag() As Boolean Implements API.CustomerInfo.ICustomerAddressDetail.BillToFlag
        Get
            Return Getter("BillToFlag")
        End Get
        Set(ByVal value As Boolean)
            Setter("BillToFlag", value)
        End Set
    End Property
    Public Overridable Property DirectoryFlag() As Boolean Implements API.CustomerInfo.ICustomerAddressDetail.DirectoryFlag
        Get
            Return Getter("DirectoryFlag")
        End Get
        Set(ByVal value As Boolean)
            Setter("DirectoryFlag", value)
        End Set
    End Property
    Public Overridable Property ConfidentialFlag() As Boolean Implements API.CustomerInfo.ICustomerAddressDetail.ConfidentialFlag
        Get
            Return Getter("ConfidentialFlag")
        End Get
        Set(ByVal value As Boolean)
            Setter("ConfidentialFlag", value)
        End Set
    End Property
    Public Overridable Property DirectoryPriority() As Int64 _
                                    Implements API.CustomerInfo.ICustomerAddressDetail.DirectoryPriority
        Get
            Return Getter("DirectoryPriority")
        End Get
        Set(ByVal value As Int64)
            Setter("DirectoryPriority", value)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as AddressTypeCode: the code object lives here, and AddressStatusCodeString is
    ''' its string view over the same field.
    ''' </summary>
    Public Overridable Property AddressStatusCode() As ICode _
                                    Implements API.CustomerInfo.ICustomerAddressDetail.AddressStatusCode
        Get
            Return Getter("AddressStatusCode")
        End Get
        Set(ByVal value As ICode)
            Setter("AddressStatusCode", value)
        End Set
    End Property
    Public Property AddressStatusCodeString() As String _
                                     Implements API.CustomerInfo.ICustomerAddressDetail.AddressStatusCodeString
        Get
            Return Getter("AddressStatusCode", True)
        End Get
        Set(ByVal value As String)
            ' Uses the same lookup as AddressTypeCodeString, with the list taken from the current
            ' AddressStatusCode, so that code object must exist before a string is assigned.
            AddressStatusCode = AddressStatusCode.List(value).ToCodeObject
        End Set
    End Property
    ''' <summary>
    ''' This date is a separate field; setting AddressStatusCode or AddressStatusCodeString does not
    ''' change it in this class.
    ''' </summary>
    Public Overridable Property AddressStatusChangeDate() As DateTime _
                                     Implements API.CustomerInfo.ICustomerAddressDetail.AddressStatusChangeDate
        Get
            Return Getter("AddressStatusChangeDate")
        End Get
        Set(ByVal value As DateTime)
            Setter("AddressStatusChangeDate", value)
        End Set
    End Property
    Public Overridable Property RecurFlag() As Boolean Implements API.CustomerInfo.ICustomerAddressDetail.RecurFlag
        Get
            Return Getter("RecurFlag")
        End Get
        Set(ByVal value As Boolean)
            Setter("RecurFlag", value)
        End Set
    End Property
    ''' <summary>
    ''' Each seasonal date is stored as given; neither setter compares it with the other date or
    ''' with RecurFlag.
    ''' </summary>
    Public Overridable Property SeasonalStartDate() As DateTime _
                                    Implements API.CustomerInfo.ICustomerAddressDetail.SeasonalStartDate
        Get
            Return Getter("SeasonalStartDate")
        End Get
        Set(ByVal value As DateTime)
            Setter("SeasonalStartDate", value)
        End Set
    End Property
    Public Overridable Property SeasonalEndDate() As DateTime _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.SeasonalEndDate
        Get
            Return Getter("SeasonalEndDate")
        End Get
        Set(ByVal value As DateTime)
            Setter("SeasonalEndDate", value)
        End Set
    End Property
    Public Overridable Property OneTimeUseFlag() As Boolean _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.OneTimeUseFlag
        Get
            Return Getter("OneTimeUseFlag")
        End Get
        Set(ByVal value As Boolean)
            Setter("OneTimeUseFlag", value)
        End Set
    End Property
    ''' <summary>
    ''' This is a separate field from OneTimeUseFlag; setting one leaves the other unchanged.
    ''' </summary>
    Public Overridable Property OneTimeUseOrderNumber() As String _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.OneTimeUseOrderNumber
        Get
            Return Getter("OneTimeUseOrderNumber")
        End Get
        Set(ByVal value As String)
            Setter("OneTimeUseOrderNumber", value)
        End Set
    End Property
    ''' <summary>
    ''' AddedBy through ConcurrencyId have no setters, so their values can enter only through the
    ''' stored fields that Getter reads, never through a property of this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As DateTime _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As DateTime _
                                  Implements API.CustomerInfo.ICustomerAddressDetail.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 _
                                       Implements API.CustomerInfo.ICustomerAddressDetail.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property
    ''' <summary>
    ''' Histories, OrderAddressHistories and Address are related objects read through Getter by name
    ''' like plain fields; none of them appears in the SortedProps list used by PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property Histories() As API.CustomerInfo.ICustomerAddressHistories _
                                       Implements API.CustomerInfo.ICustomerAddressDetail.Histories
        Get
            Return Getter("Histories")
        End Get
    End Property
    Public Overridable ReadOnly Property OrderAddressHistories() As API.OrderInfo.IOrderAddressHistories _
                                         Implements API.CustomerInfo.ICustomerAddressDetail.OrderAddressHistories
        Get
            Return Getter("OrderAddressHistories")
        End Get
    End Property
    Public Overridable ReadOnly Property Address() As API.CustomerInfo.ICustomerAddress _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.Address
        Get
            Return Getter("Address")
        End Get
    End Property
    ''' <summary>
    ''' AttentionMasterCustomer and AttentionSubCustomer form a String and Integer pair with the
    ''' same types as MasterCustomerId and SubCustomerId; CompanyMasterCustomer and
    ''' CompanySubCustomer follow the same shape.
    ''' </summary>
    Public Overridable Property AttentionMasterCustomer As String _
                               Implements API.CustomerInfo.ICustomerAddressDetail.AttentionMasterCustomer
        Get
            Return Getter("AttentionMasterCustomer")
        End Get
        Set(ByVal value As String)
            Setter("AttentionMasterCustomer", value)
        End Set
    End Property
    Public Overridable Property AttentionSubCustomer As Integer _
                                  Implements API.CustomerInfo.ICustomerAddressDetail.AttentionSubCustomer
        Get
            Return Getter("AttentionSubCustomer")
        End Get
        Set(ByVal value As Integer)
            Setter("AttentionSubCustomer", value)
        End Set
    End Property
    Public Overridable Property CompanyMasterCustomer As String _
                               Implements API.CustomerInfo.ICustomerAddressDetail.CompanyMasterCustomer
        Get
            Return Getter("CompanyMasterCustomer")
        End Get
        Set(ByVal value As String)
            Setter("CompanyMasterCustomer", value)
        End Set
    End Property
    Public Overridable Property CompanySubCustomer As Integer _
                                  Implements API.CustomerInfo.ICustomerAddressDetail.CompanySubCustomer
        Get
            Return Getter("CompanySubCustomer")
        End Get
        Set(ByVal value As Integer)
            Setter("CompanySubCustomer", value)
        End Set
    End Property
    ''' <summary>
    ''' AttentionCustomer is read-only and fetched by name; assigning AttentionMasterCustomer or
    ''' AttentionSubCustomer does not touch this property in this class.
    ''' </summary>
    Public Overridable ReadOnly Property AttentionCustomer As API.CustomerInfo.ICustomer _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.AttentionCustomer
        Get
            Return Getter("AttentionCustomer")
        End Get
    End Property
    ''' <summary>
    ''' Reads and writes the Friend field directly, so changes here bypass Setter entirely.
    ''' </summary>
    Public Overridable Property CreateCorporateRelationshipFlag() As Boolean _
                               Implements API.CustomerInfo.ICustomerAddressDetail.CreateCorporateRelationshipFlag
        Get
            Return _CreateCorporateRelationshipFlag
        End Get
        Set(ByVal Value As Boolean)
            _CreateCorporateRelationshipFlag = Value
        End Set
    End Property
    Public Overridable ReadOnly Property CustomerInformation As API.CustomerInfo.ICustomer _
                                   Implements API.CustomerInfo.ICustomerAddressDetail.CustomerInformation
        Get
            Return Getter("CustomerInformation")
        End Get
    End Property
    ''' <summary>
    ''' The label fields start as String.Empty and their ReadOnly properties just return them, so a
    ''' label stays empty until code in this assembly assigns the Friend field.
    ''' </summary>
    Friend _AddressLabel As String = String.Empty
    Public Overridable ReadOnly Property AddressLabel As String _
                               Implements API.CustomerInfo.ICustomerAddressDetail.AddressLabel
        Get
            Return _AddressLabel
        End Get
    End Property
    ''' <summary>
    ''' False by default; nothing in this class sets it, including LinkAddress and DelinkAddress,
    ''' which throw.
    ''' </summary>
    Friend _IsAddressLinked As Boolean
    Public Overridable ReadOnly Property IsAddressLinked As Boolean _
                               Implements API.CustomerInfo.ICustomerAddressDetail.IsAddressLinked
        Get
            Return _IsAddressLinked
        End Get
    End Property
    Public Overridable ReadOnly Property CompanyCustomer As API.CustomerInfo.ICustomer _
                               Implements API.CustomerInfo.ICustomerAddressDetail.CompanyCustomer
        Get
            Return Getter("CompanyCustomer")
        End Get
    End Property
    ''' <summary>
    ''' Another label variant using the same Friend-field pattern, defaulting to String.Empty.
    ''' </summary>
    Friend _AddressLabelWithHTMLLineBrakes As String = String.Empty
    Public Overridable ReadOnly Property AddressLabelWithHTMLLineBrakes As String _
                                Implements API.CustomerInfo.ICustomerAddressDetail.AddressLabelWithHTMLLineBrakes
        Get
            Return _AddressLabelWithHTMLLineBrakes
        End Get
    End Property
    Public Overridable Property ManualBadStatusFlag() As Boolean _
                                  Implements API.CustomerInfo.ICustomerAddressDetail.ManualBadStatusFlag
        Get
             Return Getter("ManualBadStatusFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("ManualBadStatusFlag", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same Friend-field pattern, with an empty default until assembly code fills it.
    ''' </summary>
    Friend _AddressLabelWithoutAddressTypeCode As String = String.Empty
    Public Overridable ReadOnly Property AddressLabelWithoutAddressTypeCode As String _
                               Implements API.CustomerInfo.ICustomerAddressDetail.AddressLabelWithoutAddressTypeCode
        Get
            Return _AddressLabelWithoutAddressTypeCode
        End Get
    End Property
    Public Overridable Property WebMobileDirectory() As Boolean _
                                  Implements API.CustomerInfo.ICustomerAddressDetail.WebMobileDirectory
        Get
            Return Getter("WebMobileDirectory")
        End Get
        Set(ByVal Value As Boolean)
            Setter("WebMobileDirectory", Value)
        End Set
    End Property
    ''' <summary>
    ''' This field has no initializer, so AddressTypeCodeList returns Nothing until assembly code
    ''' assigns it. It is separate from the List that AddressTypeCodeString takes from the current
    ''' code object.
    ''' </summary>
    Friend _AddressTypeCodeList As ICodeList
    Public Overridable ReadOnly Property AddressTypeCodeList As ICodeList _
                               Implements API.CustomerInfo.ICustomerAddressDetail.AddressTypeCodeList
        Get
            Return _AddressTypeCodeList
        End Get
    End Property
    ''' <summary>
    ''' Same Friend-field pattern, defaulting to String.Empty.
    ''' </summary>
    Friend _AddressLabelWithoutAddressTypeCodeAndStreet As String = String.Empty
    Public Overridable ReadOnly Property AddressLabelWithoutAddressTypeCodeAndStreet As String _
                           Implements API.CustomerInfo.ICustomerAddressDetail.AddressLabelWithoutAddressTypeCodeAndStreet
        Get
            Return _AddressLabelWithoutAddressTypeCodeAndStreet
        End Get
    End Property
    ''' <summary>
    ''' Same Friend-field pattern, defaulting to String.Empty.
    ''' </summary>
    Friend _AddressLabelWithAddressID As String = String.Empty
    Public Overridable ReadOnly Property AddressLabelWithAddressID As String _
                                Implements API.CustomerInfo.ICustomerAddressDetail.AddressLabelWithAddressID
        Get
            Return _AddressLabelWithAddressID
        End Get
    End Property
    ''' <summary>
    ''' Each operation member from here on throws NotImplementedException without reading its
    ''' arguments. Because each is Overridable, a subclass must override it before a caller can use
    ''' it.
    ''' </summary>
    Public Overridable Function LinkAddress(ByVal MasterCustomerID As String, _
                                            ByVal SubCustomerID As Integer, _
                                            ByVal RecordType As String, _
                                            ByVal LabelName As String, _
                                            ByVal AddressStatusCode As String, _
                                            ByVal CusAddressID As Long) As Boolean _
                                            Implements API.CustomerInfo.ICustomerAddressDetail.LinkAddress
        Throw New System.NotImplementedException(" LinkAddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Being Protected, this member can be called only by this class and subclasses, yet it still
    ''' implements the interface member.
    ''' </summary>
    Protected Overridable Sub BuildFormattedDetail() _
                         Implements API.CustomerInfo.ICustomerAddressDetail.BuildFormattedDetail
        Throw New System.NotImplementedException(" BuildFormattedDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    Public Overridable Function DelinkAddress() As Boolean _
                               Implements API.CustomerInfo.ICustomerAddressDetail.DelinkAddress
        Throw New System.NotImplementedException(" DelinkAddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Protected Friend makes this member callable from subclasses and from any code in the same
    ''' assembly.
    ''' </summary>
    Protected Friend Overridable Sub LogAddressChangeInformation() _
                               Implements API.CustomerInfo.ICustomerAddressDetail.LogAddressChangeInformation
        Throw New System.NotImplementedException(" LogAddressChangeInformation is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    Public Overridable Function MakeAddressPrimary() As Boolean _
                               Implements API.CustomerInfo.ICustomerAddressDetail.MakeAddressPrimary
        Throw New System.NotImplementedException(" MakeAddressPrimary is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    Public Overridable Function MakeAddressBad() As Boolean _
                               Implements API.CustomerInfo.ICustomerAddressDetail.MakeAddressBad
        Throw New System.NotImplementedException(" MakeAddressBad is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' SetAddressDeletionMark and IsAddressMarkedForDeletion work as a pair, so overriding one
    ''' without the other leaves the mark either unsettable or unreadable.
    ''' </summary>
    Public Overridable Sub SetAddressDeletionMark(ByVal MarkForDeletion As Boolean) _
                               Implements API.CustomerInfo.ICustomerAddressDetail.SetAddressDeletionMark
        Throw New System.NotImplementedException(" SetAddressDeletionMark is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    Public Overridable Function IsAddressMarkedForDeletion() As Boolean _
                               Implements API.CustomerInfo.ICustomerAddressDetail.IsAddressMarkedForDeletion
        Throw New System.NotImplementedException(" IsAddressMarkedForDeletion is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    Public Overridable Sub ImposeRequiredAndMaxLength() Implements API.CustomerInfo.ICustomerAddressDetail.ImposeRequiredAndMaxLength
        Throw New System.NotImplementedException(" ImposeRequiredAndMaxLength is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
#End Region
    ''' <summary>
    ''' Builds the property list used for binding in two steps: keep only the properties that carry
    ''' Bindable(True) on the API type resolved for ICustomerAddressDetail, then put them in a fixed
    ''' order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' AttributeArray(0) declares one element, because VB array declarations give the upper
        ' bound, not the length.
        Dim AttributeArray(0) As System.Attribute
        AttributeArray(0) = New System.ComponentModel.BindableAttribute(True)
        ' App.TypeCache.GetProperties receives the type resolved from the interface together with
        ' the attribute array that acts as the filter.
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection = _
                          App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerAddressDetail)), AttributeArray)

        ' The upper bound of 35 gives 36 slots, indexes 0 through 35, one for each name below.
        ' Adding a name means raising the bound, otherwise the assignment past it throws
        ' IndexOutOfRangeException.
        Dim SortedProps(35) As String
        SortedProps(0) = "MasterCustomerId"
        SortedProps(1) = "SubCustomerId"
        SortedProps(2) = "CustomerAddressId"
        SortedProps(3) = "AddressTypeCode"
        SortedProps(4) = "PrioritySeq"
        SortedProps(5) = "LabelName"
        SortedProps(6) = "CompanyName"
        SortedProps(7) = "AttentionLine"
        SortedProps(8) = "PersonalLine"
        SortedProps(9) = "JobTitle"
        SortedProps(10) = "MailStop"
        SortedProps(11) = "FormattedDetail"
        SortedProps(12) = "APFlag"
        SortedProps(13) = "ShipToFlag"
        SortedProps(14) = "BillToFlag"
        SortedProps(15) = "DirectoryFlag"
        SortedProps(16) = "ConfidentialFlag"
        SortedProps(17) = "DirectoryPriority"
        SortedProps(18) = "AddressStatusCode"
        SortedProps(19) = "AddressStatusChangeDate"
        SortedProps(20) = "RecurFlag"
        SortedProps(21) = "SeasonalStartDate"
        SortedProps(22) = "SeasonalEndDate"
        SortedProps(23) = "OneTimeUseFlag"
        SortedProps(24) = "OneTimeUseOrderNumber"
        SortedProps(25) = "AddedBy"
        SortedProps(26) = "AddedOn"
        SortedProps(27) = "ChangedBy"
        SortedProps(28) = "ChangedOn"
        SortedProps(29) = "ConcurrencyId"
        SortedProps(30) = "AttentionMasterCustomer"
        SortedProps(31) = "AttentionSubCustomer"
        SortedProps(32) = "CompanyMasterCustomer"
        SortedProps(33) = "CompanySubCustomer"
        SortedProps(34) = "ManualBadStatusFlag"
        SortedProps(35) = "WebMobileDirectory"
        ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
        ' first, in this array order, followed by the remaining properties in alphabetical order.
        ' For example, MasterCustomerId comes first, WebMobileDirectory is 36th, and any property
        ' outside the list, such as Histories if the filter returns it, comes after.
        Return pdc.Sort(SortedProps)

    End Function
End Class
End Namespace
