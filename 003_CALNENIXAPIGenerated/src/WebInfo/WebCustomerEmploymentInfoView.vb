' Presents one customer employment and relationship record as a read-only business object whose
' every value comes from the base class. Each property passes a fixed key to the inherited Getter
' and converts the result with CType, and no setters are declared. The constructors only forward
' to BusinessObject, attaching the object to a container and optional DataRow, a schema, or
' serialized state. ContainerType names the companion collection type. PropertyDescriptors returns
' the bindable property descriptors in a fixed display order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace WebInfo

    ''' <summary>
    ''' Web Customer Employment Info View
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Web Customer Employment Info View")> _
    Public Class WebCustomerEmploymentInfoView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements API.WebInfo.IWebCustomerEmploymentInfoView

        ''' <summary>
        ''' Runs the base parameterless constructor, so the object starts with no container, row or
        ''' schema passed in from here.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Used by the container to create a new object (on the container and parent's data table) 
        ''' that is properly added to the container's list.
        ''' </summary>
        ''' <param name="Container">The object responsible for creating other objects of this type. 
        ''' This must implement IReadOnlyBusinessObjectCollection for obvious reasons.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Calls the same base constructor as the row overload but with Nothing for the row,
            ' leaving the base to decide how an object without an existing DataRow is backed.
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Used by the container to materialize a new object for a datarow (which is expected to be
        ''' a member of the container's associated data table.
        ''' </summary>
        ''' <param name="Container">The object responsible for creating other objects of this type. 
        ''' This must implement IReadOnlyBusinessObjectCollection for obvious reasons.</param>
        ''' <param name="Row">The underlying DataRow for which this object should be created.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' Passes the container and row straight through, so every property read afterwards
            ' resolves against whatever the base keeps from this call.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Used when describing this object. This constructor is typically not used unless used
        ''' by child objects constructing their mirror instance.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            ' Hands only the schema to the base, with no container or row.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor for binary serialization.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            ' During binary deserialization of an ISerializable type, the formatter looks up a
            ' constructor with exactly this signature, so removing or changing it breaks reading
            ' serialized instances whenever the base serializes that way.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Overrides the base member to report the collection type paired with this class, so any
        ''' base logic that relies on ContainerType gets WebCustomerEmploymentInfoViewList.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(WebCustomerEmploymentInfoViewList)
            End Get
        End Property

        ''' <summary>
        ''' Master Customer ID
        ''' </summary>
        Public Overridable ReadOnly Property MasterCustomerId() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.MasterCustomerId
            Get
                ' Every property uses this pattern: a string key passed to Getter, then a CType.
                ' The key is not checked by the compiler, so a misspelled key only fails when the
                ' property is read. If Getter returns Nothing, CType to String gives Nothing.
                Return CType(Getter("MasterCustomerId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Sub Customer ID
        ''' </summary>
        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements API.WebInfo.IWebCustomerEmploymentInfoView.SubCustomerId
            Get
                ' CType of Nothing to Integer yields 0, so a missing value reads the same as a
                ' stored 0.
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
        End Property

        ''' <summary>
        ''' Organization ID
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationId() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.OrganizationId
            Get
                ' Same String pattern; renaming the property does not change the "OrganizationId"
                ' key it reads.
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Organization Unit ID
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Label Name
        ''' </summary>
        Public Overridable ReadOnly Property LabelName() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.LabelName
            Get
                Return CType(Getter("LabelName"), String)
            End Get
        End Property

        ''' <summary>
        ''' Search Name
        ''' </summary>
        Public Overridable ReadOnly Property SearchName() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.SearchName
            Get
                Return CType(Getter("SearchName"), String)
            End Get
        End Property

        ''' <summary>
        ''' Primary Phone
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryPhone() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.PrimaryPhone
            Get
                Return CType(Getter("PrimaryPhone"), String)
            End Get
        End Property

        ''' <summary>
        ''' Primary Fax
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryFax() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.PrimaryFax
            Get
                Return CType(Getter("PrimaryFax"), String)
            End Get
        End Property

        ''' <summary>
        ''' Primary Email
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.PrimaryEmailAddress
            Get
                Return CType(Getter("PrimaryEmailAddress"), String)
            End Get
        End Property

        ''' <summary>
        ''' Allow Email Flag
        ''' </summary>
        Public Overridable ReadOnly Property AllowEmailFlag() As Boolean Implements API.WebInfo.IWebCustomerEmploymentInfoView.AllowEmailFlag
            Get
                ' CType of Nothing to Boolean yields False, so an absent flag reads as not
                ' allowed.
                Return CType(Getter("AllowEmailFlag"), Boolean)
            End Get
        End Property

        ''' <summary>
        ''' Publish Primary Email
        ''' </summary>
        Public Overridable ReadOnly Property PublishPrimaryEmailFlag() As Boolean Implements API.WebInfo.IWebCustomerEmploymentInfoView.PublishPrimaryEmailFlag
            Get
                ' Same Boolean conversion; Nothing reads as False.
                Return CType(Getter("PublishPrimaryEmailFlag"), Boolean)
            End Get
        End Property

        ''' <summary>
        ''' Customer Relationship ID
        ''' </summary>
        Public Overridable ReadOnly Property CustomerRelationshipId() As Long Implements API.WebInfo.IWebCustomerEmploymentInfoView.CustomerRelationshipId
            Get
                ' A Long conversion; Nothing reads as 0, and a value that cannot convert to Long
                ' throws InvalidCastException at read time.
                Return CType(Getter("CustomerRelationshipId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Relationship Type
        ''' </summary>
        Public Overridable ReadOnly Property RelationshipType() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.RelationshipType
            Get
                Return CType(Getter("RelationshipType"), String)
            End Get
        End Property

        ''' <summary>
        ''' Relationship Code
        ''' </summary>
        Public Overridable ReadOnly Property RelationshipCode() As API.Core.ICode Implements API.WebInfo.IWebCustomerEmploymentInfoView.RelationshipCode
            Get
                ' The result is cast to the ICode interface, so Getter must return an object that
                ' implements ICode, or Nothing; any other object throws InvalidCastException here.
                Return CType(Getter("RelationshipCode"), ICode)
            End Get
        End Property

        ''' <summary>
        ''' Reads the same "RelationshipCode" key as RelationshipCode, with True as a second
        ''' argument to Getter, and casts that result to String. This property is not Overridable,
        ''' so a subclass that overrides RelationshipCode does not change what it returns.
        ''' </summary>
        Public ReadOnly Property RelationshipCodeString() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.RelationshipCodeString
            Get
                Return CType(Getter("RelationshipCode", True), String)
            End Get
        End Property

        ''' <summary>
        ''' Reciprocal Code
        ''' </summary>
        Public Overridable ReadOnly Property ReciprocalCode() As API.Core.ICode Implements API.WebInfo.IWebCustomerEmploymentInfoView.ReciprocalCode
            Get
                ' Same ICode cast as RelationshipCode, against the "ReciprocalCode" key.
                Return CType(Getter("ReciprocalCode"), ICode)
            End Get
        End Property

        Public ReadOnly Property ReciprocalCodeString() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.ReciprocalCodeString
            Get
                ' String counterpart of ReciprocalCode, using the same key with the True argument.
                Return CType(Getter("ReciprocalCode", True), String)
            End Get
        End Property

        ''' <summary>
        ''' Reciprocal ID
        ''' </summary>
        Public Overridable ReadOnly Property ReciprocalId() As Long Implements API.WebInfo.IWebCustomerEmploymentInfoView.ReciprocalId
            Get
                ' Long conversion; Nothing reads as 0.
                Return CType(Getter("ReciprocalId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Related Master Customer ID
        ''' </summary>
        Public Overridable ReadOnly Property RelatedMasterCustomerId() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.RelatedMasterCustomerId
            Get
                Return CType(Getter("RelatedMasterCustomerId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Related Sub Customer ID
        ''' </summary>
        Public Overridable ReadOnly Property RelatedSubCustomerId() As Integer Implements API.WebInfo.IWebCustomerEmploymentInfoView.RelatedSubCustomerId
            Get
                ' Integer conversion; Nothing reads as 0, which matches SubCustomerId's handling.
                Return CType(Getter("RelatedSubCustomerId"), Integer)
            End Get
        End Property

        ''' <summary>
        ''' Begin Date
        ''' </summary>
        Public Overridable ReadOnly Property BeginDate() As Date Implements API.WebInfo.IWebCustomerEmploymentInfoView.BeginDate
            Get
                ' CType of Nothing to Date gives Date.MinValue (1/1/0001 00:00:00), so a missing
                ' date does not surface as Nothing.
                Return CType(Getter("BeginDate"), Date)
            End Get
        End Property

        ''' <summary>
        ''' End Date
        ''' </summary>
        Public Overridable ReadOnly Property EndDate() As Date Implements API.WebInfo.IWebCustomerEmploymentInfoView.EndDate
            Get
                ' A missing EndDate also reads as Date.MinValue, which sorts before any real
                ' BeginDate, so date-range comparisons need to treat MinValue as a missing value.
                Return CType(Getter("EndDate"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Primary Employer Flag
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryEmployerFlag() As Boolean Implements API.WebInfo.IWebCustomerEmploymentInfoView.PrimaryEmployerFlag
            Get
                ' Boolean conversion; Nothing reads as False.
                Return CType(Getter("PrimaryEmployerFlag"), Boolean)
            End Get
        End Property

        ''' <summary>
        ''' Job Function Code
        ''' </summary>
        Public Overridable ReadOnly Property JobFunctionCode() As API.Core.ICode Implements API.WebInfo.IWebCustomerEmploymentInfoView.JobFunctionCode
            Get
                ' Same ICode cast as the other code properties, against the "JobFunctionCode" key.
                Return CType(Getter("JobFunctionCode"), ICode)
            End Get
        End Property

        Public ReadOnly Property JobFunctionCodeString() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.JobFunctionCodeString
            Get
                ' String counterpart of JobFunctionCode, using the same key with the True
                ' argument.
                Return CType(Getter("JobFunctionCode", True), String)
            End Get
        End Property

        ''' <summary>
        ''' Supervisor Name
        ''' </summary>
        Public Overridable ReadOnly Property SupervisorName() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.SupervisorName
            Get
                Return CType(Getter("SupervisorName"), String)
            End Get
        End Property

        ''' <summary>
        ''' Address 1
        ''' </summary>
        Public Overridable ReadOnly Property Address1() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.Address1
            Get
                Return CType(Getter("Address1"), String)
            End Get
        End Property

        ''' <summary>
        ''' Address 2
        ''' </summary>
        Public Overridable ReadOnly Property Address2() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.Address2
            Get
                Return CType(Getter("Address2"), String)
            End Get
        End Property

        ''' <summary>
        ''' Address 3
        ''' </summary>
        Public Overridable ReadOnly Property Address3() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.Address3
            Get
                Return CType(Getter("Address3"), String)
            End Get
        End Property

        ''' <summary>
        ''' Address 4
        ''' </summary>
        Public Overridable ReadOnly Property Address4() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.Address4
            Get
                Return CType(Getter("Address4"), String)
            End Get
        End Property

        ''' <summary>
        ''' City
        ''' </summary>
        Public Overridable ReadOnly Property City() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.City
            Get
                Return CType(Getter("City"), String)
            End Get
        End Property

        ''' <summary>
        ''' State
        ''' </summary>
        Public Overridable ReadOnly Property State() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.State
            Get
                Return CType(Getter("State"), String)
            End Get
        End Property

        ''' <summary>
        ''' Postal Code
        ''' </summary>
        Public Overridable ReadOnly Property PostalCode() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.PostalCode
            Get
                Return CType(Getter("PostalCode"), String)
            End Get
        End Property

        ''' <summary>
        ''' Formatted Address
        ''' </summary>
        Public Overridable ReadOnly Property FormattedAddress() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.FormattedAddress
            Get
                ' Returned as stored under the "FormattedAddress" key; nothing here builds it from
                ' Address1 through PostalCode.
                Return CType(Getter("FormattedAddress"), String)
            End Get
        End Property

        ''' <summary>
        ''' Company Name
        ''' </summary>
        Public Overridable ReadOnly Property CompanyName() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.CompanyName
            Get
                Return CType(Getter("CompanyName"), String)
            End Get
        End Property

        ''' <summary>
        ''' Job Title
        ''' </summary>
        Public Overridable ReadOnly Property JobTitle() As String Implements API.WebInfo.IWebCustomerEmploymentInfoView.JobTitle
            Get
                Return CType(Getter("JobTitle"), String)
            End Get
        End Property

        ''' <summary>
        ''' Full Time Flag
        ''' </summary>
        Public Overridable ReadOnly Property FullTimeFlag() As Boolean Implements API.WebInfo.IWebCustomerEmploymentInfoView.FullTimeFlag
            Get
                ' Boolean conversion; Nothing reads as False.
                Return CType(Getter("FullTimeFlag"), Boolean)
            End Get
        End Property

        ''' <summary>
        ''' Shared, so callers can get the descriptor list without an instance. Binding code that
        ''' lays out columns or fields from this list gets the order set below rather than
        ''' declaration order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim props As System.ComponentModel.PropertyDescriptorCollection
            ' In Visual Basic the bound is the upper index, so order(33) holds 34 names, indexes 0
            ' through 33. Adding a property to the order means raising this bound and assigning
            ' the new slot. attribs holds the single filter attribute.
            Dim order(33) As String, attribs(0) As System.Attribute
            ' The names must match property names exactly, because Sort positions descriptors by
            ' name.
            order(0) = "MasterCustomerId"
            order(1) = "SubCustomerId"
            order(2) = "OrganizationId"
            order(3) = "OrganizationUnitId"
            order(4) = "LabelName"
            order(5) = "SearchName"
            order(6) = "PrimaryPhone"
            order(7) = "PrimaryFax"
            order(8) = "PrimaryEmailAddress"
            order(9) = "AllowEmailFlag"
            order(10) = "PublishPrimaryEmailFlag"
            order(11) = "CustomerRelationshipId"
            order(12) = "RelationshipType"
            ' The three String counterparts (RelationshipCodeString, ReciprocalCodeString,
            ' JobFunctionCodeString) are not listed, so their position is left to Sort's default
            ' handling if the lookup returns them.
            order(13) = "RelationshipCode"
            order(14) = "ReciprocalCode"
            order(15) = "ReciprocalId"
            order(16) = "RelatedMasterCustomerId"
            order(17) = "RelatedSubCustomerId"
            order(18) = "BeginDate"
            order(19) = "EndDate"
            order(20) = "PrimaryEmployerFlag"
            order(21) = "JobFunctionCode"
            order(22) = "SupervisorName"
            order(23) = "Address1"
            order(24) = "Address2"
            order(25) = "Address3"
            order(26) = "Address4"
            order(27) = "City"
            order(28) = "State"
            order(29) = "PostalCode"
            order(30) = "FormattedAddress"
            order(31) = "CompanyName"
            order(32) = "JobTitle"
            order(33) = "FullTimeFlag"
            ' A BindableAttribute(True) instance is passed as the attribute filter for the
            ' property lookup below.
            attribs(0) = New System.ComponentModel.BindableAttribute(True)
            ' Descriptors come from the API type that App maps to the interface, not from GetType
            ' of this class directly, so which properties appear depends on that mapping and on
            ' the TypeCache lookup.
            props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.WebInfo.IWebCustomerEmploymentInfoView)), attribs)
            ' PropertyDescriptorCollection.Sort with a name array returns a new collection in
            ' which the named properties come first in array order, then any remaining ones
            ' alphabetically. For example, MasterCustomerId lands at position 0 and FullTimeFlag
            ' at 33. If JobFunctionCodeString and RelationshipCodeString are returned, they follow
            ' after FullTimeFlag in alphabetical order.
            Return props.Sort(order)
        End Function

    End Class

End Namespace
