' Holds one fund raising event committee as a business object whose fields all live in the
' BusinessObject base, read and written through Getter and Setter keyed by the property name. The
' code-valued fields (class, type, status) each have a String companion that reads the text form
' of the stored code and writes by looking the text up in the current code's List. Audit,
' concurrency and related-object properties (members, event details, tasks) are read-only here, so
' their values can only come from the base store. The constructors forward to the base for empty,
' collection-owned, row-backed, schema-based and deserialized creation. ContainerType names the
' owning collection class, and PropertyDescriptors returns bindable properties in a fixed order
' for UI binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Interfaces

Namespace FundRaisingInfo
''' <summary>
''' Marked serializable, which pairs with the info/context constructor further down that exists only
''' outside the Compact configuration.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("Fund Raising Event Committee")> _
Public Class FundRaisingEventCommittee
    Inherits BusinessObject
    Implements IFundRaisingEventCommittee


#Region " properties "

    ''' <summary>
    ''' Fund Raising Event Committee Id
    ''' </summary>
    ''' <value>long</value>
    ''' <returns>long</returns>
    ''' <remarks>0</remarks>
    Public Overridable Property FundRaisingEventCommitteeId() As Long Implements IFundRaisingEventCommittee.FundRaisingEventCommitteeId
        Get
            ' The key string is the same name the Setter below uses and that PropertyDescriptors
            ' sorts by, so a rename has to change all three together.
            Return Getter(  "FundRaisingEventCommitteeId")
        End Get
        Set(ByVal Value As Long)
            ' The value goes into the shared base store, not into a field of this class.
            Setter(  "FundRaisingEventCommitteeId", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Fund Raising Event Detail Id
    ''' </summary>
    ''' <value>long</value>
    ''' <returns>long</returns>
    ''' <remarks>0</remarks>
    Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventCommittee.FundRaisingEventDetailId
        Get
            Return Getter(  "FundRaisingEventDetailId")
        End Get
        Set(ByVal Value As Long)
            Setter(  "FundRaisingEventDetailId", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Committee Name
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Overridable Property CommitteeName() As String Implements IFundRaisingEventCommittee.CommitteeName
        Get
            Return Getter(  "CommitteeName")
        End Get
        Set(ByVal Value As String)
            Setter(  "CommitteeName", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Committee Class
    ''' </summary>
    ''' <value>code</value>
    ''' <returns>code</returns>
    ''' <remarks></remarks>
    Public Overridable Property CommitteeClass() As Core.ICode Implements IFundRaisingEventCommittee.CommitteeClass
        Get
            Return  Getter(  "CommitteeClass")
        End Get
        Set(ByVal Value As Core.ICode)
            Setter(  "CommitteeClass", Value)
        End Set
    End Property
    Public Property CommitteeClassString() As String
        Get
            ' Reads the same stored CommitteeClass entry, with the extra True argument passed to
            ' Getter to get the String this property returns.
            Return Getter( "CommitteeClass", True)
        End Get
        Set(ByVal Value As String)
            ' The text is looked up in the List of the code currently held in CommitteeClass, and
            ' the match is turned back into a code object. CommitteeClass must therefore not be
            ' Nothing when this setter runs, or the List call fails with a NullReferenceException.
            Me.CommitteeClass = Me.CommitteeClass.List(Value).ToCodeObject
        End Set
    End Property
        
    ''' <summary>
    ''' Committee Type
    ''' </summary>
    ''' <value>code</value>
    ''' <returns>code</returns>
    ''' <remarks></remarks>
    Public Overridable Property CommitteeTypeCode() As Core.ICode Implements IFundRaisingEventCommittee.CommitteeTypeCode
        Get
            Return  Getter(  "CommitteeTypeCode")
        End Get
        Set(ByVal Value As Core.ICode)
            Setter(  "CommitteeTypeCode", Value)
        End Set
    End Property
    Public Property CommitteeTypeCodeString() As String
        Get
            ' Same pattern as CommitteeClassString: the True argument asks Getter for the String
            ' form of the stored type code.
            Return Getter( "CommitteeTypeCode", True)
        End Get
        Set(ByVal Value As String)
            ' Relies on CommitteeTypeCode already holding a code, because its List supplies the
            ' lookup for the new text.
            Me.CommitteeTypeCode = Me.CommitteeTypeCode.List(Value).ToCodeObject
        End Set
    End Property
        
    ''' <summary>
    ''' Committee Status
    ''' </summary>
    ''' <value>code</value>
    ''' <returns>code</returns>
    ''' <remarks></remarks>
    Public Overridable Property CommitteeStatusCode() As Core.ICode Implements IFundRaisingEventCommittee.CommitteeStatusCode
        Get
            Return  Getter(  "CommitteeStatusCode")
        End Get
        Set(ByVal Value As Core.ICode)
            Setter(  "CommitteeStatusCode", Value)
        End Set
    End Property
    Public Property CommitteeStatusCodeString() As String
        Get
            Return Getter( "CommitteeStatusCode", True)
        End Get
        Set(ByVal Value As String)
            ' Relies on CommitteeStatusCode already holding a code, because its List supplies the
            ' lookup for the new text.
            Me.CommitteeStatusCode = Me.CommitteeStatusCode.List(Value).ToCodeObject
        End Set
    End Property
        
    ''' <summary>
    ''' UserName of user adding record to system
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventCommittee.AddedBy
        Get
            ' There is no setter, so this audit value, like the others below, can only be filled
            ' through the base object, for example from a loaded row.
            Return Getter(  "AddedBy")
        End Get
    End Property
    
    ''' <summary>
    ''' Date record added to system
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventCommittee.AddedOn
        Get
            Return Getter(  "AddedOn")
        End Get
    End Property
    
    ''' <summary>
    ''' UserName of user making last change to record
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventCommittee.ChangedBy
        Get
            Return Getter(  "ChangedBy")
        End Get
    End Property
    
    ''' <summary>
    ''' Date record last changed
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventCommittee.ChangedOn
        Get
            Return Getter(  "ChangedOn")
        End Get
    End Property
    
    ''' <summary>
    ''' Concurrency ID
    ''' </summary>
    ''' <value>long</value>
    ''' <returns>long</returns>
    ''' <remarks>0</remarks>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventCommittee.ConcurrencyId
        Get
            ' Read-only here. Its value reaches callers only through the base store.
            Return Getter(  "ConcurrencyId")
        End Get
    End Property
    
    ''' <summary>
    ''' Member committee collection
    ''' </summary>
    ''' <value>FundRaisingEventCommitteeMembers</value>
    ''' <returns>FundRaisingEventCommitteeMembers</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property EventCommitteeMembers() As IFundRaisingEventCommitteeMembers Implements IFundRaisingEventCommittee.EventCommitteeMembers
        Get
            ' The member collection is returned as stored. Callers change its contents rather than
            ' replace it, since there is no setter.
            Return  Getter(  "EventCommitteeMembers")
        End Get
    End Property
    
    ''' <summary>
    ''' Event Details
    ''' </summary>
    ''' <value>Event</value>
    ''' <returns>Event</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property EventDetails() As IFundRaisingEventDetail Implements IFundRaisingEventCommittee.EventDetails
        Get
            ' The parent event details object, exposed read-only alongside the writable
            ' FundRaisingEventDetailId.
            Return  Getter(  "EventDetails")
        End Get
    End Property
    
    ''' <summary>
    ''' Committee Task List
    ''' </summary>
    ''' <value>FundRaisingEventTasks</value>
    ''' <returns>FundRaisingEventTasks</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property Tasks() As IFundRaisingEventTasks Implements IFundRaisingEventCommittee.Tasks
        Get
            Return  Getter(  "Tasks")
        End Get
    End Property
    
    ''' <summary>
    ''' Comment
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>Null</remarks>
    Public Overridable Property Comments() As String Implements IFundRaisingEventCommittee.Comments
        Get
            Return Getter(  "Comments")
        End Get
        Set(ByVal Value As String)
            Setter(  "Comments", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' National
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Overridable Property NationalFlag() As Boolean Implements IFundRaisingEventCommittee.NationalFlag
        Get
            ' Stored under its own name like the other fields and listed last in the descriptor
            ' sort order.
            Return Getter(  "NationalFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter(  "NationalFlag", Value)
        End Set
    End Property
    


#End Region


#Region " Overrides "

    Sub New()
        ' Creates an object with no container and no row.
        MyBase.New()
    End Sub

    Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so this matches the two-argument form without a backing
        ' DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' Binds the object to an owning collection and the DataRow that holds its values.
        MyBase.New(Container, Row)
    End Sub

    Sub New(ByVal Schema As Core.ISchema)
        ' Builds the object from a schema instead of a container.
        MyBase.New(Schema)
    End Sub

#If CONFIG <> "Compact" Then
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
                ByVal context As Runtime.Serialization.StreamingContext)
        ' Deserialization constructor. It is compiled only when CONFIG is not "Compact", matching
        ' the Serializable attribute on the class.
        MyBase.New(info, context)
    End Sub
#End If

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Tells the base class that FundRaisingEventCommittees is the collection type that
            ' holds these objects.
            Return GetType(FundRaisingEventCommittees)
        End Get
    End Property


#End Region


#Region " Property Descriptors "

    ''' <summary>
    ''' Get the Property Desciptors.  Property Descriptors are used by the UI 
    ''' to decorate the properties of an object.
    ''' Get the ReadWrite versions of the properties
    ''' </summary>
    ''' <returns>Property Descriptors</returns>
    ''' <remarks>Useful for UI binding</remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Props As System.ComponentModel.PropertyDescriptorCollection
        ' VB array bounds are inclusive, so sort(12) has 13 slots, one per name below. Adding a
        ' property to the order means raising this bound too.
        Dim sort(12) As String
        ' A one-element attribute array, used as the filter passed to GetProperties.
        Dim att(0) As System.Attribute

        ' The names follow the declaration order of the scalar properties. The collection-valued
        ' EventCommitteeMembers, EventDetails and Tasks are not named.
        sort(0) = "FundRaisingEventCommitteeId"
        sort(1) = "FundRaisingEventDetailId"
        sort(2) = "CommitteeName"
        sort(3) = "CommitteeClass"
        sort(4) = "CommitteeTypeCode"
        sort(5) = "CommitteeStatusCode"
        sort(6) = "AddedBy"
        sort(7) = "AddedOn"
        sort(8) = "ChangedBy"
        sort(9) = "ChangedOn"
        sort(10) = "ConcurrencyId"
        sort(11) = "Comments"
        sort(12) = "NationalFlag"

        ' Bindable(True) is the only attribute in the filter handed to the type cache.
        att(0) = New System.ComponentModel.BindableAttribute(True)
        ' The interface type is first mapped to its concrete API type, and the descriptors are
        ' read from that type.
        Props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventCommittee)), att)

        ' PropertyDescriptorCollection.Sort places the named descriptors first in array order,
        ' then any others alphabetically, and returns a new collection.
        Return Props.Sort(sort)
    End Function

#End Region

End Class

End Namespace
