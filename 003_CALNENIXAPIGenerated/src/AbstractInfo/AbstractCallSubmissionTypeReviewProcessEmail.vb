' Exposes one call-submission-type review-process email record as a typed business object. Each
' field property reads and writes through the inherited Getter and Setter, keyed by column name.
' The constructors all forward to BusinessObject: one wraps an existing DataRow in a container,
' one starts a row-less instance in a container, one builds from a schema, and one restores from
' serialized data. Code-valued fields come in pairs: an ICode property and a String companion that
' reads the code's text and writes by looking that text up in the current code's list.
' PropertyDescriptors supplies bindable descriptors in a fixed order for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Shared

Namespace AbstractInfo
''' <summary>
''' The Description text gives designers and binding tools a readable label, and the Serializable
''' mark lets instances be serialized through the base class.
''' </summary>
<Serializable(), Description("Abstract Call Submission Type Review Process Email")> _
Public Class AbstractCallSubmissionTypeReviewProcessEmail
Inherits BusinessObject
Implements IAbstractCallSubmissionTypeReviewProcessEmail
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object belongs to the container but has no backing DataRow
    ''' yet.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow, so the property reads below come from that row's
    ''' columns.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the serialization constructor form; it lets a serialized instance be rebuilt with
    ''' the base class restoring its state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the base class which collection type holds objects of this kind; the type comes from
    ''' the Generated namespace rather than this one.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeReviewProcessEmails)
        End Get
    End Property

    Public Overridable Property AbstractCallSubmissionTypeReviewProcessEmailId() As Int64 Implements IAbstractCallSubmissionTypeReviewProcessEmail.AbstractCallSubmissionTypeReviewProcessEmailId
        Get
            ' If Getter returns Nothing, CType yields 0 for Int64, so an unset id reads as 0
            ' rather than failing.
            Return CType(Getter("AbstractCallSubmissionTypeReviewProcessEmailId"), Int64)
        End Get
        Set(ByVal Value As Int64)
            Setter("AbstractCallSubmissionTypeReviewProcessEmailId", Value)
        End Set
    End Property


    ''' <summary>
    ''' System Generated ID for sequencing of set.
    ''' </summary>

    Public Overridable Property AbstractCallSubmissionTypeReviewProcessId() As Int64 Implements IAbstractCallSubmissionTypeReviewProcessEmail.AbstractCallSubmissionTypeReviewProcessId
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewProcessId"), Int64)
        End Get
        Set(ByVal Value As Int64)
            Setter("AbstractCallSubmissionTypeReviewProcessId", Value)
        End Set
    End Property


    ''' <summary>
    ''' System Generated ID for sequencing of set.
    ''' </summary>

    Public Overridable Property AbstractReviewProcessEmailBaseId() As Int64 Implements IAbstractCallSubmissionTypeReviewProcessEmail.AbstractReviewProcessEmailBaseId
        Get
            Return CType(Getter("AbstractReviewProcessEmailBaseId"), Int64)
        End Get
        Set(ByVal Value As Int64)
            Setter("AbstractReviewProcessEmailBaseId", Value)
        End Set
    End Property


    ''' <summary>
    ''' The Organization currently working within CALNENIX.
    ''' </summary>

    Public Overridable Property OrganizationId() As String Implements IAbstractCallSubmissionTypeReviewProcessEmail.OrganizationId
        Get
            ' Nothing from Getter stays Nothing here, so callers must allow for a missing
            ' organization.
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property


    ''' <summary>
    ''' The assecom code of the CALNENIX_ORGANIZATION_UNIT table.
    ''' </summary>

    Public Overridable Property OrganizationUnitId() As String Implements IAbstractCallSubmissionTypeReviewProcessEmail.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property


    ''' <summary>
    ''' Must be STAFF or STAFF REVIEWER
    ''' </summary>

    Public Overridable Property StaffOrReviewerCode() As ICode Implements IAbstractCallSubmissionTypeReviewProcessEmail.StaffOrReviewerCode
        Get
            Return CType(Getter("StaffOrReviewerCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("StaffOrReviewerCode", Value)
        End Set
    End Property


    ''' <summary>
    ''' The String companion lets binding or text input work with the code's text form, while the
    ''' ICode property carries the full code object.
    ''' </summary>
    Public Property StaffOrReviewerCodeString() As String
        Get
            ' The True argument asks Getter for the text form of the stored code instead of the
            ' ICode object.
            Return CType(Getter("StaffOrReviewerCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The lookup uses the list of the code already held, so StaffOrReviewerCode must be
            ' set before this setter runs, or reaching .List fails. The looked-up item is turned
            ' into a code object and stored through the ICode setter.
            Me.StaffOrReviewerCode = Me.StaffOrReviewerCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ReviewerRoleCode() As ICode Implements IAbstractCallSubmissionTypeReviewProcessEmail.ReviewerRoleCode
        Get
            Return CType(Getter("ReviewerRoleCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ReviewerRoleCode", Value)
        End Set
    End Property


    Public Property ReviewerRoleCodeString() As String
        Get
            ' Same text-form read as StaffOrReviewerCodeString, applied to the reviewer role.
            Return CType(Getter("ReviewerRoleCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Needs a current ReviewerRoleCode to supply the list; the Value text selects the
            ' entry, which is stored through the ICode property.
            Me.ReviewerRoleCode = Me.ReviewerRoleCode.List.Item(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property NotificationserviceNotificationId() As Int64 Implements IAbstractCallSubmissionTypeReviewProcessEmail.NotificationserviceNotificationId
        Get
            Return CType(Getter("NotificationserviceNotificationId"), Int64)
        End Get
        Set(ByVal Value As Int64)
            Setter("NotificationserviceNotificationId", Value)
        End Set
    End Property


    ''' <summary>
    ''' This field contains the Email's Body.
    ''' </summary>

    Public Overridable Property NotificationEmailBody() As String Implements IAbstractCallSubmissionTypeReviewProcessEmail.NotificationEmailBody
        Get
            Return CType(Getter("NotificationEmailBody"), String)
        End Get
        Set(ByVal Value As String)
            Setter("NotificationEmailBody", Value)
        End Set
    End Property


    Public Overridable Property Comments() As String Implements IAbstractCallSubmissionTypeReviewProcessEmail.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property


    ''' <summary>
    ''' Date of most recent record insertion.
    ''' </summary>

    Public Overridable ReadOnly Property AddedOn() As Date Implements IAbstractCallSubmissionTypeReviewProcessEmail.AddedOn
        Get
            ' There is no setter, so this audit value can only be read through this class. A
            ' Nothing from Getter converts to Date's minimum value.
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property


    ''' <summary>
    ''' Person who inserted most recent record.
    ''' </summary>

    Public Overridable ReadOnly Property AddedBy() As String Implements IAbstractCallSubmissionTypeReviewProcessEmail.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property


    ''' <summary>
    ''' Date of most recent record change.
    ''' </summary>

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IAbstractCallSubmissionTypeReviewProcessEmail.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property


    ''' <summary>
    ''' Person who did most recent record change.
    ''' </summary>

    Public Overridable ReadOnly Property ChangedBy() As String Implements IAbstractCallSubmissionTypeReviewProcessEmail.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property


    ''' <summary>
    ''' Denotes the version of the individual record. Used for managing concurrent access and changes.
    ''' </summary>

    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IAbstractCallSubmissionTypeReviewProcessEmail.ConcurrencyId
        Get
            ' Read-only here, so callers cannot alter the version number they read.
            Return CType(Getter("ConcurrencyId"), Int64)
        End Get
    End Property

    Public Overridable Property StaffRoleCode() As ICode Implements IAbstractCallSubmissionTypeReviewProcessEmail.StaffRoleCode
        Get
            Return CType(Getter("StaffRoleCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("StaffRoleCode", Value)
        End Set
    End Property


    Public Property StaffRoleCodeString() As String
        Get
            ' Returns the staff role code's text form through the same Getter overload used by the
            ' other String companions.
            Return CType(Getter("StaffRoleCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' As with the other String companions, the current StaffRoleCode must exist so its
            ' list can resolve the text.
            Me.StaffRoleCode = Me.StaffRoleCode.List.Item(Value).ToCodeObject
        End Set
    End Property


    Public Overridable ReadOnly Property AbstractReviewProcessEmailBaseInfo() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase Implements IAbstractCallSubmissionTypeReviewProcessEmail.AbstractReviewProcessEmailBaseInfo
        Get
            ' Returns the related base email object through Getter under its own key, with no id
            ' lookup in this class; it is read-only.
            Return CType(Getter("AbstractReviewProcessEmailBaseInfo"), CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase)
        End Get
    End Property

    ''' <summary>
    ''' Gives the parent review process as an interface object; it is read-only, so the link is
    ''' changed only through AbstractCallSubmissionTypeReviewProcessId.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewProcessInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess Implements IAbstractCallSubmissionTypeReviewProcessEmail.AbstractCallSubmissionTypeReviewProcessInfo
        Get
            Return CType(Getter("AbstractCallSubmissionTypeReviewProcessInfo"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess)
        End Get
    End Property

    ''' <summary>
    ''' Builds the descriptor set used for binding. It gets the properties marked bindable for the
    ''' API type mapped from the interface, then sorts them into the order listed below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes() As Attribute
        Dim properties As PropertyDescriptorCollection
        ' An upper bound of 15 gives 16 slots, indexes 0 to 15, one for each field name set below.
        Dim propertyNames(15) As String

        ' One slot holds the single filter attribute used in the GetProperties call.
        ReDim attributes(0)
        propertyNames(0) = "AbstractCallSubmissionTypeReviewProcessEmailId"
        propertyNames(1) = "AbstractCallSubmissionTypeReviewProcessId"
        propertyNames(2) = "AbstractReviewProcessEmailBaseId"
        propertyNames(3) = "OrganizationId"
        propertyNames(4) = "OrganizationUnitId"
        propertyNames(5) = "StaffOrReviewerCode"
        propertyNames(6) = "ReviewerRoleCode"
        propertyNames(7) = "NotificationserviceNotificationId"
        propertyNames(8) = "NotificationEmailBody"
        propertyNames(9) = "Comments"
        propertyNames(10) = "AddedOn"
        propertyNames(11) = "AddedBy"
        propertyNames(12) = "ChangedOn"
        propertyNames(13) = "ChangedBy"
        propertyNames(14) = "ConcurrencyId"
        propertyNames(15) = "StaffRoleCode"
        ' Only properties matching BindableAttribute(True) are requested, so the String companions
        ' and Info properties appear only if the type cache reports them as bindable.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessEmail)), attributes)
        ' Sort places the named descriptors first in array order, for example
        ' AbstractCallSubmissionTypeReviewProcessEmailId first and StaffRoleCode sixteenth, with
        ' any unnamed descriptors after them.
        Return properties.Sort(propertyNames)
    End Function
End Class
End Namespace
