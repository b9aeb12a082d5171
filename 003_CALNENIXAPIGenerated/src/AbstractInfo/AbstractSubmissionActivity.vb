' Holds one activity record of an abstract submission as a business object whose field values are
' kept by the BusinessObject base and reached through Getter and Setter, keyed by field name. Each
' typed property converts the stored object with CLng, CInt, CDate, CStr or CType. Code fields
' come in pairs: an ICode property and a String property over the same field. The String setter
' looks the text up in the current code's List and stores the resulting code object through the
' ICode property. The Added, Changed and ConcurrencyId properties have only getters, and the
' shared PropertyDescriptors returns the bindable properties in a fixed order for data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Interfaces

Namespace AbstractInfo
''' <summary>
''' Abstract Submission Activity
''' </summary>
<Serializable()>
<Description("Abstract Submission Activity")>
Public Class AbstractSubmissionActivity
    Inherits BusinessObject
    Implements IAbstractSubmissionActivity

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor; all initial state is left to the BusinessObject base.
    ''' </summary>
    Public Sub New()
        Call MyBase.New()
    End Sub

    ''' <summary>
    ''' Makes an item that belongs to a collection, passing Nothing for the row so the base starts
    ''' it without existing data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        Call MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Forwards both the owning collection and an existing DataRow unchanged to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        Call MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the item from a schema alone, with no container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        Call MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; it goes with the Serializable attribute and hands
    ''' SerializationInfo and StreamingContext straight to the base.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports the collection type meant to hold these items, so the base can tell which container
    ''' class pairs with this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(AbstractSubmissionActivities)
        End Get
    End Property

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' An identifier for AbstractSubmissionActivity
    ''' </summary>
    Public Overridable Property AbstractSubmissionActivityId As Long Implements IAbstractSubmissionActivity.AbstractSubmissionActivityId
        Get
            ' Every getter reads by field-name string, so a name must match the one its Setter
            ' uses and the PropertyDescriptors list. A Nothing value converts to 0 through CLng.
            Return CLng(Getter("AbstractSubmissionActivityId"))
        End Get
        Set(Value As Long)
            ' Setter stores the value under the field name; the base decides what happens next,
            ' such as marking the object changed.
            Setter("AbstractSubmissionActivityId", Value)
        End Set
    End Property
    ''' <summary>
    ''' An identifier of an Abstract corresponding to the activity
    ''' </summary>
    Public Overridable Property AbstractSubmissionId As Long Implements IAbstractSubmissionActivity.AbstractSubmissionId
        Get
            Return CLng(Getter("AbstractSubmissionId"))
        End Get
        Set(Value As Long)
            Setter("AbstractSubmissionId", Value)
        End Set
    End Property
    ''' <summary>
    ''' A type of the activity
    ''' </summary>
    Public Overridable Property ReviewProcessEventCode As ICode Implements IAbstractSubmissionActivity.ReviewProcessEventCode
        Get
            ' CType fails with InvalidCastException if the stored object does not implement ICode;
            ' Nothing passes through as Nothing.
            Return CType(Getter("ReviewProcessEventCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("ReviewProcessEventCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' A string value for ReviewProcessEventCode code
    ''' </summary>
    Public Property ReviewProcessEventCodeString As String Implements IAbstractSubmissionActivity.ReviewProcessEventCodeString
        Get
            ' Reads the same field as ReviewProcessEventCode, but passes True to Getter. CStr then
            ' turns the result into text, so the ICode view and the string view share one stored
            ' value.
            Return CStr(Getter("ReviewProcessEventCode", True))
        End Get
        Set(Value As String)
            ' Needs ReviewProcessEventCode to already hold a code object, because that object's
            ' List performs the lookup of Value. The converted result goes through the ICode
            ' property, so storage still passes through Setter.
            Me.ReviewProcessEventCode = Me.ReviewProcessEventCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>
    ''' A date of the activity
    ''' </summary>
    Public Overridable Property ReviewProcessEventDate As Date Implements IAbstractSubmissionActivity.ReviewProcessEventDate
        Get
            ' CDate turns Nothing into the default Date value.
            Return CDate(Getter("ReviewProcessEventDate"))
        End Get
        Set(Value As Date)
            Setter("ReviewProcessEventDate", Value)
        End Set
    End Property
    ''' <summary>
    ''' Comments for the activity
    ''' </summary>
    Public Overridable Property Comments As String Implements IAbstractSubmissionActivity.Comments
        Get
            ' CStr keeps Nothing as Nothing rather than an empty string.
            Return CStr(Getter("Comments"))
        End Get
        Set(Value As String)
            Setter("Comments", Value)
        End Set
    End Property
    ''' <summary>
    ''' A date when record was added
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements IAbstractSubmissionActivity.AddedOn
        Get
            ' There is no setter, so this value can only come from the base's stored data, for
            ' example a loaded row.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property
    ''' <summary>
    ''' An identifier of the user who added a record
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IAbstractSubmissionActivity.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property
    ''' <summary>
    ''' A date when record was changed
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements IAbstractSubmissionActivity.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property
    ''' <summary>
    ''' An identifier of the user who changed a record
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements IAbstractSubmissionActivity.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property
    ''' <summary>
    ''' An identifier for concurrency
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAbstractSubmissionActivity.ConcurrencyId
        Get
            ' Read-only here; it is one of the names listed for property descriptors, but it
            ' cannot be changed through this class.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property
    ''' <summary>
    ''' A sequence number of the Review Process step
    ''' </summary>
    Public Overridable Property ReviewProcessSequence As Integer Implements IAbstractSubmissionActivity.ReviewProcessSequence
        Get
            ' CInt narrows the stored value to Integer; a value outside the Integer range throws
            ' OverflowException.
            Return CInt(Getter("ReviewProcessSequence"))
        End Get
        Set(Value As Integer)
            Setter("ReviewProcessSequence", Value)
        End Set
    End Property
    ''' <summary>
    ''' An identifier of the master customer for a reviewer
    ''' </summary>
    Public Overridable Property ReviewerMasterCustomerId As String Implements IAbstractSubmissionActivity.ReviewerMasterCustomerId
        Get
            Return CStr(Getter("ReviewerMasterCustomerId"))
        End Get
        Set(Value As String)
            Setter("ReviewerMasterCustomerId", Value)
        End Set
    End Property
    ''' <summary>
    ''' An identifier of the sub customer for a reviewer
    ''' </summary>
    Public Overridable Property ReviewerSubCustomerId As Integer Implements IAbstractSubmissionActivity.ReviewerSubCustomerId
        Get
            ' Same Integer conversion as ReviewProcessSequence.
            Return CInt(Getter("ReviewerSubCustomerId"))
        End Get
        Set(Value As Integer)
            Setter("ReviewerSubCustomerId", Value)
        End Set
    End Property
    ''' <summary>
    ''' Previous External abstract status before status change
    ''' </summary>
    Public Overridable Property PreviousExternalStatusCode As ICode Implements IAbstractSubmissionActivity.PreviousExternalStatusCode
        Get
            Return CType(Getter("PreviousExternalStatusCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("PreviousExternalStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' A string value for Previous External status code 
    ''' </summary>
    Public Property PreviousExternalStatusCodeString As String Implements IAbstractSubmissionActivity.PreviousExternalStatusCodeString
        Get
            ' Uses the same True-flag read as ReviewProcessEventCodeString, over the
            ' PreviousExternalStatusCode field.
            Return CStr(Getter("PreviousExternalStatusCode", True))
        End Get
        Set(Value As String)
            ' Same lookup pattern as ReviewProcessEventCodeString; PreviousExternalStatusCode must
            ' be non-Nothing before a string can be assigned.
            Me.PreviousExternalStatusCode = PreviousExternalStatusCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>
    ''' New External abstract status after status change
    ''' </summary>
    Public Overridable Property NewExternalStatusCode As ICode Implements IAbstractSubmissionActivity.NewExternalStatusCode
        Get
            Return CType(Getter("NewExternalStatusCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("NewExternalStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' A string value for New External status code 
    ''' </summary>
    Public Property NewExternalStatusCodeString As String Implements IAbstractSubmissionActivity.NewExternalStatusCodeString
        Get
            Return CStr(Getter("NewExternalStatusCode", True))
        End Get
        Set(Value As String)
            ' Looks up through the List of the current NewExternalStatusCode, then assigns the
            ' resulting code back to that property.
            Me.NewExternalStatusCode = NewExternalStatusCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>
    ''' Previous Internal abstract status before status change
    ''' </summary>
    Public Overridable Property PreviousInternalStatusCode As ICode Implements IAbstractSubmissionActivity.PreviousInternalStatusCode
        Get
            Return CType(Getter("PreviousInternalStatusCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("PreviousInternalStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' A string value for Previous Internal status code 
    ''' </summary>
    Public Property PreviousInternalStatusCodeString As String Implements IAbstractSubmissionActivity.PreviousInternalStatusCodeString
        Get
            Return CStr(Getter("PreviousInternalStatusCode", True))
        End Get
        Set(Value As String)
            ' Looks up through the List of the current PreviousInternalStatusCode, then assigns
            ' the resulting code back to that property.
            Me.PreviousInternalStatusCode = PreviousInternalStatusCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>
    ''' New Internal abstract status after status change
    ''' </summary>
    Public Overridable Property NewInternalStatusCode As ICode Implements IAbstractSubmissionActivity.NewInternalStatusCode
        Get
            Return CType(Getter("NewInternalStatusCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("NewInternalStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' A string value for New Internal status code 
    ''' </summary>
    Public Property NewInternalStatusCodeString As String Implements IAbstractSubmissionActivity.NewInternalStatusCodeString
        Get
            Return CStr(Getter("NewInternalStatusCode", True))
        End Get
        Set(Value As String)
            ' Looks up through the List of the current NewInternalStatusCode, then assigns the
            ' resulting code back to that property.
            Me.NewInternalStatusCode = NewInternalStatusCode.List(Value).ToCodeObject()
        End Set
    End Property
    ''' <summary>
    ''' New assignment status after status change
    ''' </summary>
    Public Overridable Property NewAssignmentStatusCode As ICode Implements IAbstractSubmissionActivity.NewAssignmentStatusCode
        Get
            Return CType(Getter("NewAssignmentStatusCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("NewAssignmentStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' A string value for New assignment status code 
    ''' </summary>
    Public Property NewAssignmentStatusCodeString As String Implements IAbstractSubmissionActivity.NewAssignmentStatusCodeString
        Get
            Return CStr(Getter("NewAssignmentStatusCode", True))
        End Get
        Set(Value As String)
            ' Looks up through the List of the current NewAssignmentStatusCode, then assigns the
            ' resulting code back to that property.
            Me.NewAssignmentStatusCode = NewAssignmentStatusCode.List(Value).ToCodeObject()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Shadows hides any shared PropertyDescriptors on the base, so a call through this class gets
    ''' this list and ordering.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' New String(17) gives 18 slots, indexes 0 through 17, one per stored field name. The
        ' *String companion properties are not listed, so Sort leaves them in the unnamed
        ' remainder.
        Dim _PropertyNames As String() = New String(17) {}
        _PropertyNames(0) = "AbstractSubmissionActivityId"
        _PropertyNames(1) = "AbstractSubmissionId"
        _PropertyNames(2) = "ReviewProcessEventCode"
        _PropertyNames(3) = "ReviewProcessEventDate"
        _PropertyNames(4) = "Comments"
        _PropertyNames(5) = "AddedOn"
        _PropertyNames(6) = "AddedBy"
        _PropertyNames(7) = "ChangedOn"
        _PropertyNames(8) = "ChangedBy"
        _PropertyNames(9) = "ConcurrencyId"
        _PropertyNames(10) = "ReviewProcessSequence"
        _PropertyNames(11) = "ReviewerMasterCustomerId"
        _PropertyNames(12) = "ReviewerSubCustomerId"
        _PropertyNames(13) = "PreviousExternalStatusCode"
        _PropertyNames(14) = "NewExternalStatusCode"
        _PropertyNames(15) = "PreviousInternalStatusCode"
        _PropertyNames(16) = "NewInternalStatusCode"
        _PropertyNames(17) = "NewAssignmentStatusCode"
        ' A one-element attribute filter holding BindableAttribute(True), so only properties
        ' marked bindable are returned.
        Dim arr(-1) As Attribute
        arr = New Attribute(0) {}
        arr(0) = New BindableAttribute(True)
        ' Resolves the API type mapped to IAbstractSubmissionActivity, then asks the application's
        ' type cache for that type's properties matching the filter.
        Dim _PropertyDescriptorCollection As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IAbstractSubmissionActivity)), arr)
        ' PropertyDescriptorCollection.Sort with a names array puts matching properties first, in
        ' array order: AbstractSubmissionActivityId at position 0, AbstractSubmissionId at
        ' position 1, and so on. The remaining properties follow, sorted by name.
        Return _PropertyDescriptorCollection.Sort(_PropertyNames)
    End Function
End Class
End Namespace
