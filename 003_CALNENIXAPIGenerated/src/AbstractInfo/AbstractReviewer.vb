' Wraps one abstract-reviewer record as a serializable business object whose properties hold no
' fields of their own and read and write through the base class's Getter and Setter, keyed by
' property name. The constructors hand a container, a data row, a schema or serialization data
' straight to BusinessObject. ContainerType links each instance to the AbstractReviewers
' collection type. Audit, concurrency and related-object properties are read-only here, so only
' the base can fill them. PropertyDescriptors gives data binding the bindable properties in a
' fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AbstractInfo
Imports keyValue = System.Collections.Generic.KeyValuePair(Of System.String, System.Object)
Namespace AbstractInfo
<Serializable()> <System.ComponentModel.Description("Abstract Reviewer")> _
Public Class AbstractReviewer
    Inherits BusinessObject
    Implements IAbstractReviewer
    
    ''' <summary>
    ''' Friend, so only code in the same assembly can assign it; it starts as an empty string until
    ''' that code sets it, and MasterSubId returns it as is.
    ''' </summary>
    Friend _MasterSubId As String = String.Empty
    ''' <summary>
    ''' Calls the base with no container, row or schema, so the base alone decides the object's
    ''' starting state.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so the object is tied to a container without any row values.
        MyBase.New(Container, Nothing)
    End Sub
    
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' Ties the object to a container and a row, so the base can supply property values from
        ' that row.
        MyBase.New(Container, Row)
    End Sub
    
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    
    ''' <summary>
    ''' Has the signature used for custom deserialization and leaves all state restoration to the
    ''' base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type that holds these objects, so code working through the base
            ' can find or create the matching container.
            Return GetType(AbstractReviewers)
        End Get
    End Property
    
    ''' <summary>
    ''' Property values are stored by the base object under the property name, not in fields. A getter
    ''' and its setter must use the same key, or writes will not be read back.
    ''' </summary>
    Public Overridable Property OrganizationId() As System.String Implements IAbstractReviewer.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set
            Setter("OrganizationId", value)
        End Set
    End Property
    
    Public Overridable Property OrganizationUnitId() As System.String Implements IAbstractReviewer.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set
            Setter("OrganizationUnitId", value)
        End Set
    End Property
    
    Public Overridable Property MasterCustomerId() As System.String Implements IAbstractReviewer.MasterCustomerId
        Get
            Return Getter("MasterCustomerId")
        End Get
        Set
            Setter("MasterCustomerId", value)
        End Set
    End Property
    
    ''' <summary>
    ''' The declared type is Int32, so Getter's result is converted on return and a stored value
    ''' that cannot convert fails when read, not when written.
    ''' </summary>
    Public Overridable Property SubCustomerId() As System.Int32 Implements IAbstractReviewer.SubCustomerId
        Get
            Return Getter("SubCustomerId")
        End Get
        Set
            Setter("SubCustomerId", value)
        End Set
    End Property
    
    Public Overridable Property Comments() As System.String Implements IAbstractReviewer.Comments
        Get
            Return Getter("Comments")
        End Get
        Set
            Setter("Comments", value)
        End Set
    End Property
    
    Public Overridable Property CommitteeMemberId() As System.Int64 Implements IAbstractReviewer.CommitteeMemberId
        Get
            Return Getter("CommitteeMemberId")
        End Get
        Set
            Setter("CommitteeMemberId", value)
        End Set
    End Property
    
    Public Overridable Property SourceCommitteeMasterCustomer() As System.String Implements IAbstractReviewer.SourceCommitteeMasterCustomer
        Get
            Return Getter("SourceCommitteeMasterCustomer")
        End Get
        Set
            Setter("SourceCommitteeMasterCustomer", value)
        End Set
    End Property
    
    Public Overridable Property SourceCommitteeSubCustomer() As System.Int32 Implements IAbstractReviewer.SourceCommitteeSubCustomer
        Get
            Return Getter("SourceCommitteeSubCustomer")
        End Get
        Set
            Setter("SourceCommitteeSubCustomer", value)
        End Set
    End Property
    
    ''' <summary>
    ''' No Set block exists, so this value and the other audit values below come only from what the
    ''' base loads.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IAbstractReviewer.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property
    
    Public Overridable ReadOnly Property AddedBy() As System.String Implements IAbstractReviewer.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property
    
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IAbstractReviewer.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property
    
    Public Overridable ReadOnly Property ChangedBy() As System.String Implements IAbstractReviewer.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property
    
    ''' <summary>
    ''' Read-only like the audit values, so callers cannot change it; only the base supplies it.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements IAbstractReviewer.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property
    
    ''' <summary>
    ''' Related objects use the same name-keyed store and are returned as interface types, so the
    ''' base decides what object is stored under each key.
    ''' </summary>
    Public Overridable ReadOnly Property AbstractReviewerTerms() As IAbstractReviewerTerms Implements IAbstractReviewer.AbstractReviewerTerms
        Get
            Return Getter("AbstractReviewerTerms")
        End Get
    End Property
    
    Public Overridable ReadOnly Property CommitteeMemberInfo() As CALNENIX.API.CommitteeInfo.ICommitteeMember Implements IAbstractReviewer.CommitteeMemberInfo
        Get
            Return Getter("CommitteeMemberInfo")
        End Get
    End Property
    
    Public Overridable ReadOnly Property CommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements IAbstractReviewer.CommitteeInfo
        Get
            Return Getter("CommitteeInfo")
        End Get
    End Property
    
    Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements IAbstractReviewer.CustomerInfo
        Get
            Return Getter("CustomerInfo")
        End Get
    End Property
    
    Public Overridable ReadOnly Property AbstractReviewerExpertiseList() As IAbstractReviewerExpertiseList Implements IAbstractReviewer.AbstractReviewerExpertiseList
        Get
            Return Getter("AbstractReviewerExpertiseList")
        End Get
    End Property
    
    Public Overridable ReadOnly Property AbstractCallSubmissionTypeReviewers() As IAbstractCallSubmissionTypeReviewers Implements IAbstractReviewer.AbstractCallSubmissionTypeReviewers
        Get
            Return Getter("AbstractCallSubmissionTypeReviewers")
        End Get
    End Property
    
    Public Overridable ReadOnly Property MasterSubId() As String Implements IAbstractReviewer.MasterSubId
        Get
            ' Not backed by Getter, so it is absent from the property store and from the
            ' bindable field list.
            Return Me._MasterSubId
        End Get
    End Property
    
    ''' <summary>
    ''' Builds the descriptor list that data binding uses for this type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim props As System.ComponentModel.PropertyDescriptorCollection = Nothing
        ' Sets the column order; a property renamed without changing this array loses its place.
        Dim names As String() = {"OrganizationId", "OrganizationUnitId", "MasterCustomerId", "SubCustomerId", _
                "Comments", "CommitteeMemberId", "SourceCommitteeMasterCustomer", "SourceCommitteeSubCustomer", _
                "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId"}
        Dim attrs() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
        ' Describes the concrete API type mapped to IAbstractReviewer rather than this class, so a
        ' mapped subclass's properties appear; the attribute filter keeps only properties marked
        ' Bindable(True).
        props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAbstractReviewer)), attrs)
        ' Sort returns a new collection, so its result must be returned; OrganizationId comes
        ' first and ConcurrencyId thirteenth, and any bindable property not listed follows after
        ' the names in the array.
        Return props.Sort(names)
    End Function
    
End Class
End Namespace
