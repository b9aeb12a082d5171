' Wraps one customer segment control record as a business object whose values live in the base
' class's store and are reached by field name through Getter and Setter. Each typed property
' converts what Getter returns with CLng, CStr, CInt, CBool, CDate or a cast to ICode, and writes
' pass the value straight to Setter under the same name. Audit and concurrency values have no
' setter, so they can only be read. The segment rule code also has a string view that writes back
' through the code-object property. Two values, the individual profile flag and the qualifier
' description, are kept in plain fields rather than the store, and a shared helper returns the
' bindable property descriptors in a fixed order.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace CustomerInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, which hands the saved state
    ''' to the base class when an instance is deserialized.
    ''' </summary>
    <Serializable()> _
    <Description("Customer Segment Control")> _
    Public Class CustomerSegmentControl
        Inherits BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl

        ''' <summary>
        ''' Each constructor only forwards its arguments to the matching BusinessObject constructor;
        ''' this class adds no setup of its own.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Gives the object a container but passes Nothing as the row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Passes the caller's DataRow with the container so the base class has both.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Called during deserialization; it must keep this exact signature to match the
        ''' Serializable attribute.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Reports the collection type that holds objects of this class, here the generated
        ''' CustomerSegmentControls type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerSegmentControls)
            End Get
        End Property

        '*' CustomerSegmentControlId
        <Description("Customer Segment Control Id")>
        Public Overridable Property CustomerSegmentControlId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.CustomerSegmentControlId
            Get
                ' The string key passed to Getter must match the one given to Setter and the name
                ' listed in PropertyDescriptors, or the property reads a different field.
                Return CLng(Getter("CustomerSegmentControlId"))
            End Get
            Set(ByVal Value As Long)
                ' Value is handed to Setter as given; this class performs no range check on the
                ' Id.
                Setter("CustomerSegmentControlId", Value)
            End Set
        End Property

        '*' OrganizationId
        <Description("Organization Id")>
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.OrganizationId
            Get
                ' CStr converts whatever Getter returns to String.
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        '*' OrganizationUnitId
        <Description("Organization Unit Id")>
        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        '*' UserId
        <Description("User Id")>
        Public Overridable Property UserId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.UserId
            Get
                Return CStr(Getter("UserId"))
            End Get
            Set(ByVal Value As String)
                Setter("UserId", Value)
            End Set
        End Property

        '*' MasterCustomerId
        <Description("Master Customer Id")>
        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        '*' SubCustomerId
        <Description("Sub Customer Id")>
        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.SubCustomerId
            Get
                ' CInt converts the stored value to Integer, unlike the Long used for
                ' CustomerSegmentControlId.
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        '*' SegmentRuleCode
        <Description("Segment Rule Code")>
        Public Overridable Property SegmentRuleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.SegmentRuleCode
            Get
                ' DirectCast does not convert: the stored value must already implement ICode or be
                ' Nothing, otherwise it throws InvalidCastException.
                Return DirectCast(Getter("SegmentRuleCode"), Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("SegmentRuleCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' A second, string-typed view of the same SegmentRuleCode field, with no Description
        ''' attribute and not Overridable.
        ''' </summary>
        Public Property SegmentRuleCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.SegmentRuleCodeString
            Get
                ' Reads the same field as SegmentRuleCode but passes True as Getter's second
                ' argument, then converts with CStr, so this view yields a String where the typed
                ' property yields an ICode.
                Return CStr(Getter("SegmentRuleCode", True))
            End Get
            Set(ByVal Value As String)
                ' The new code is found by calling List on the current SegmentRuleCode object with
                ' the string and converting the match with ToCodeObject; the result is assigned
                ' through the SegmentRuleCode property so the write reaches Setter. The current
                ' SegmentRuleCode must therefore return an object before this setter can run.
                SegmentRuleCode = SegmentRuleCode.List(Value).ToCodeObject
            End Set
        End Property

        '*' SegmentQualifier1
        <Description("Segment Qualifier 1")>
        Public Overridable Property SegmentQualifier1() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.SegmentQualifier1
            Get
                Return CStr(Getter("SegmentQualifier1"))
            End Get
            Set(ByVal Value As String)
                ' The two qualifier strings are stored independently; nothing here relates them to
                ' each other or to SegmentRuleCode.
                Setter("SegmentQualifier1", Value)
            End Set
        End Property

        '*' SegmentQualifier2
        <Description("Segment Qualifier 2")>
        Public Overridable Property SegmentQualifier2() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.SegmentQualifier2
            Get
                Return CStr(Getter("SegmentQualifier2"))
            End Get
            Set(ByVal Value As String)
                Setter("SegmentQualifier2", Value)
            End Set
        End Property

        '*' SegmentControlFlag
        <Description("Segment Control Flag")>
        Public Overridable Property SegmentControlFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.SegmentControlFlag
            Get
                ' CBool converts the stored value to Boolean.
                Return CBool(Getter("SegmentControlFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("SegmentControlFlag", Value)
            End Set
        End Property

        '*' WebSegmentControlFlag
        <Description("Web Segment Control Flag")>
        Public Overridable Property WebSegmentControlFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.WebSegmentControlFlag
            Get
                Return CBool(Getter("WebSegmentControlFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WebSegmentControlFlag", Value)
            End Set
        End Property

        '*' AddedBy
        <Description("Added By")>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.AddedBy
            Get
                ' AddedBy has no setter, so its value only comes from the store through Getter.
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        '*' AddedOn
        <Description("Added On")>
        Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.AddedOn
            Get
                ' CDate converts the stored value to DateTime.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        '*' ChangedBy
        <Description("Changed By")>
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        '*' ChangedOn
        <Description("Changed On")>
        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        '*' ConcurrencyId
        <Description("Concurrency Id")>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.ConcurrencyId
            Get
                ' ConcurrencyId is read-only to callers, so code here cannot change it.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        '*' ReadOnlyFlag
        <Description("Read Only Flag")>
        Public Overridable Property ReadOnlyFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.ReadOnlyFlag
            Get
                Return CBool(Getter("ReadOnlyFlag"))
            End Get
            Set(ByVal Value As Boolean)
                ' Stored through Setter like the other flags; nothing in this class checks it
                ' before the other setters write.
                Setter("ReadOnlyFlag", Value)
            End Set
        End Property

        '*' CanAddMemberFlag
        <Description("Can Add Member Flag")>
        Public Overridable Property CanAddMemberFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.CanAddMemberFlag
            Get
                Return CBool(Getter("CanAddMemberFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CanAddMemberFlag", Value)
            End Set
        End Property

        '*' CanRemoveMemberFlag
        <Description("Can Remove Member Flag")>
        Public Overridable Property CanRemoveMemberFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.CanRemoveMemberFlag
            Get
                Return CBool(Getter("CanRemoveMemberFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CanRemoveMemberFlag", Value)
            End Set
        End Property

        '*' CanPlaceOrderFlag
        <Description("Can Place Order Flag")>
        Public Overridable Property CanPlaceOrderFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.CanPlaceOrderFlag
            Get
                Return CBool(Getter("CanPlaceOrderFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CanPlaceOrderFlag", Value)
            End Set
        End Property

        '*' CanEditSegmentOwnerFlag
        <Description("Can Edit Segment Owner Flag")>
        Public Overridable Property CanEditSegmentOwnerFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.CanEditSegmentOwnerFlag
            Get
                Return CBool(Getter("CanEditSegmentOwnerFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("CanEditSegmentOwnerFlag", Value)
            End Set
        End Property

        '*' BeginDate
        <Description("Begin Date")>
        Public Overridable Property BeginDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.BeginDate
            Get
                Return CDate(Getter("BeginDate"))
            End Get
            Set(ByVal Value As DateTime)
                ' Dates are stored as given; this class does not compare BeginDate with EndDate.
                Setter("BeginDate", Value)
            End Set
        End Property

        '*' EndDate
        <Description("End Date")>
        Public Overridable Property EndDate() As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.EndDate
            Get
                Return CDate(Getter("EndDate"))
            End Get
            Set(ByVal Value As DateTime)
                Setter("EndDate", Value)
            End Set
        End Property

        '*' CanAssignGroupManager
        <Description("Can Assign Group Manager")>
        Public Overridable Property CanAssignGroupManager() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.CanAssignGroupManager
            Get
                Return CBool(Getter("CanAssignGroupManager"))
            End Get
            Set(ByVal Value As Boolean)
                ' Unlike its neighbours, this flag's name does not end in Flag, and the same
                ' spelling must be used in the Getter and Setter keys and in the
                ' PropertyDescriptors list.
                Setter("CanAssignGroupManager", Value)
            End Set
        End Property

        '*' CanEditIndividualProfileFlag
        Friend _CanEditIndividualProfileFlag As Boolean
        <Description("Can Edit Individual Profile Flag")>
        Public Overridable Property CanEditIndividualProfileFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.CanEditIndividualProfileFlag
            Get
                ' This value lives in the Friend field rather than the Getter store, so it starts
                ' as False and is not part of the data that Getter and Setter read and write.
                Return _CanEditIndividualProfileFlag
            End Get
            Set(ByVal Value As Boolean)
                ' Setting it changes only the field, so code that works on the store through
                ' Getter and Setter does not see it.
                _CanEditIndividualProfileFlag = Value
            End Set
        End Property

        '*' QualifierDescription
        Friend _QualifierDescription As String = String.Empty
        <Description("Qualifier Description")>
        Public Overridable ReadOnly Property QualifierDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentControl.QualifierDescription
            Get
                ' Starts as String.Empty; callers cannot set it through the property, but the
                ' Friend field lets code in the same assembly assign it.
                Return _QualifierDescription
            End Get
        End Property

        ''' <summary>
        ''' Builds the descriptors for the type that App maps to ICustomerSegmentControl, keeping
        ''' only those that match the Bindable(True) filter, and returns them in the order given by
        ''' Members.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Fixes the display order for 24 property names; SegmentRuleCodeString,
            ' CanEditIndividualProfileFlag and QualifierDescription are not in this list, so a new
            ' property needs its name added here to take a set position.
            Dim Members() As String = {"CustomerSegmentControlId", "OrganizationId", "OrganizationUnitId", "UserId", "MasterCustomerId", "SubCustomerId", _
                "SegmentRuleCode", "SegmentQualifier1", "SegmentQualifier2", "SegmentControlFlag", "WebSegmentControlFlag", "AddedBy", "AddedOn", _
                "ChangedBy", "ChangedOn", "ConcurrencyId", "ReadOnlyFlag", "CanAddMemberFlag", "CanRemoveMemberFlag", "CanPlaceOrderFlag", "CanEditSegmentOwnerFlag", _
                "BeginDate", "EndDate", "CanAssignGroupManager"}
            Dim attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
            ' The API type comes from App.GetAPITypeForInterface, so the descriptors describe the
            ' type mapped to the interface, which may not be this class itself.
            Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentControl)), attributes)
            ' PropertyDescriptorCollection.Sort puts properties named in Members first, in that
            ' array's order, sorts any remaining ones alphabetically after them, and returns a new
            ' collection.
            Return pdc.Sort(Members)
        End Function
    End Class

End Namespace
