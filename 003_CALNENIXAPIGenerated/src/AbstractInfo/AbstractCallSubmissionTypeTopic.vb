Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace AbstractInfo

''' <summary>
''' The Abstract Call Submission Type Topic object.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("Abstract Call Submission Type Topic")> _
Public Class AbstractCallSubmissionTypeTopic
	Inherits BusinessObject
	Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic
 
	#Region "Custom Code"
	
	#End Region
	
	#Region "Declarations"

	#End Region

	#Region "Constructors"
    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' This chains with a Nothing row, so both container constructors reach the same base
        ' constructor.
        Me.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' Call the mybase.New routine.
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Deserialization looks for this signature to rebuild the object. It hands the stored
        ' state to the base class, so keep it while the class is Serializable.
        MyBase.New(info, context)
	End Sub


	#End Region

	#Region "Properties"
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' This must name the collection class that holds these items. Another type would pair
			' the item with the wrong container.
			Return GetType(AbstractCallSubmissionTypeTopics)
		End Get
	End Property
	
	''' <summary>
    ''' Gets or sets the Abstract Call Submission Type Topic Id
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the system generated unique Abstract Call Submission Type Topic ID.
    ''' </remarks>
    Public Overridable Property AbstractCallSubmissionTypeTopicId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.AbstractCallSubmissionTypeTopicId
        Get
            ' Each Getter and Setter key must equal a property Name in
            ' AbstractCallSubmissionTypeTopics.InitializeSchema. A renamed key no longer matches
            ' its schema entry.
            Return Getter("AbstractCallSubmissionTypeTopicId")
        End Get
        Set
            ' The schema marks this ID auto-numbered, generated up front and read-only on update,
            ' with values from 0 to 999999999999.
            Setter("AbstractCallSubmissionTypeTopicId", Value)
        End Set
    End Property
    
	''' <summary>
    ''' Gets or sets the Organization Id
    ''' </summary>
    ''' <remarks>
    ''' This value property identifies the organization that owns the abstract call submission type for which the topic is being created.
    ''' </remarks>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set
            ' Schema rules for this field: required, at most 8 characters, uppercase, and
            ' read-only on both insert and update.
            Setter("OrganizationId", Value)
        End Set
    End Property
    
	''' <summary>
    ''' Gets or sets the Organization Unit Id
    ''' </summary>
    ''' <remarks>
    ''' This value property identifies the organization unit that owns the abstract call submission type for which the topic is being created.
    ''' </remarks>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
    
	''' <summary>
    ''' Gets or sets the Abstract Call Code
    ''' </summary>
    ''' <remarks>
    ''' This value property identifies the call for papers or call for participation related to the call submission type for which the topic is being created.
    ''' </remarks>
    Public Overridable Property AbstractCallCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.AbstractCallCode
        Get
            Return Getter("AbstractCallCode")
        End Get
        Set
            ' Unlike the organization fields this code has no uppercase rule, so its case is kept
            ' as set. The limit is 24 characters.
            Setter("AbstractCallCode", Value)
        End Set
    End Property
    
	''' <summary>
    ''' Gets or sets the Submission Type Code
    ''' </summary>
    ''' <remarks>
    ''' This value property identifies the call submission type for which the topic is being created.
    ''' </remarks>
    Public Overridable Property SubmissionTypeCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.SubmissionTypeCode
        Get
            Return Getter("SubmissionTypeCode")
        End Get
        Set
            Setter("SubmissionTypeCode", Value)
        End Set
    End Property
    
	''' <summary>
    ''' Gets the Added On
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the date the record was created.
    ''' </remarks>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.AddedOn
        Get
            ' The audit fields and ConcurrencyId have no setter here. Their values are only read
            ' back through Getter.
            Return Getter("AddedOn")
        End Get
        
    End Property
    
	''' <summary>
    ''' Gets the Added By
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the user ID of the person who created the record.
    ''' </remarks>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
        
    End Property
    
	''' <summary>
    ''' Gets the Changed On
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the date the record was last modified.
    ''' </remarks>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
        
    End Property
    
	''' <summary>
    ''' Gets the Changed By
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the user ID of the person who last modified the record.
    ''' </remarks>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
        
    End Property
    
	''' <summary>
    ''' Gets the Concurrency Id
    ''' </summary>
    ''' <remarks>
    ''' This value property displays the concurrency ID.
    ''' </remarks>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
        
    End Property
    
	''' <summary>
    ''' Gets or sets the Topic Code
    ''' </summary>
    ''' <remarks>
    ''' This code property displays the topic code.
    ''' </remarks>
    Public Overridable Property TopicCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic.TopicCode
        Get
            Return Getter("TopicCode")
        End Get
        Set
            ' The schema makes this writable on insert only. It is one of the five columns of the
            ' unique constraint, so two records under the same call and submission type cannot
            ' share a topic code.
            Setter("TopicCode", Value)
        End Set
    End Property
    
	#End Region

	#Region "Object-Level Methods"
	
	''' <summary>
    ''' Returns the property descriptors for the public properties of this class.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Only properties marked Bindable(True) are returned. Sort puts the listed names first in
        ' this order, so a new bindable property must be added here to get a fixed position.
        Return App.TypeCache.GetProperties(
        	App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic)),
            New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(
            {"AbstractCallSubmissionTypeTopicId",
             "OrganizationId",
             "OrganizationUnitId",
             "AbstractCallCode",
             "SubmissionTypeCode",
             "AddedOn",
             "AddedBy",
             "ChangedOn",
             "ChangedBy",
             "ConcurrencyId",
             "TopicCode"})
    End Function
	
	
	#End Region

	#Region "Events"

    #End Region

End Class
    
End Namespace
