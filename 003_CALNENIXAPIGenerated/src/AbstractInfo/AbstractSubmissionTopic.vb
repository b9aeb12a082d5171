' Represents one topic attached to an abstract submission. Each data property reads or writes a
' named field through the inherited Getter and Setter, so the values are held by the
' BusinessObject base, which may be seeded from a DataRow. The constructors only forward to the
' base, whether the object is built alone, inside a collection, from a row, from a schema or
' during deserialization. ContainerType ties the item to its collection type, and
' PropertyDescriptors supplies the bindable properties in a fixed display order.
Imports System.Data
Imports System.Runtime.Serialization
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo


Namespace AbstractInfo

	<Serializable()> _
	<System.ComponentModel.Description("Abstract Submission Topic")> _
	Public Class AbstractSubmissionTopic
		Inherits BusinessObject
		Implements IAbstractSubmissionTopic
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container as IBusinessObjectCollection)
            ' Passes Nothing for the row, so the base receives only the owning collection.
            MyBase.New(Container, Nothing)
        End Sub

		Public Sub New(ByVal Container as IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

		Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

		Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

		Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Names AbstractSubmissionTopics as the collection type that holds instances of
                ' this class.
                Return GetType(AbstractSubmissionTopics)
            End Get
        End Property

		' AbstractSubmissionId
		Public Overridable Property AbstractSubmissionId As Long Implements IAbstractSubmissionTopic.AbstractSubmissionId
			Get
				Return CType(Getter("AbstractSubmissionId"), Long)
			End Get
			Set (value As Long)
				Setter("AbstractSubmissionId", Value)
			End Set
		End Property
		' TopicCode
		Public Overridable Property TopicCode As ICode Implements IAbstractSubmissionTopic.TopicCode
			Get
				Return CType(Getter("TopicCode"), ICode)
			End Get
			Set (value As ICode)
				Setter("TopicCode", Value)
			End Set
		End Property
		Public Property TopicCodeString() As String
			Get
				' Reads the same TopicCode field as the typed property, but through the
				' two-argument Getter overload, and casts the result to String.
				Return CType(Getter("TopicCode", True), String)
			End Get
			Set (ByVal Value As String)
				' Reads the current TopicCode first and uses its List to look up Value, so a
				' TopicCode must already be set before this setter is called. The lookup result is
				' converted back to a code object and stored through the typed property.
				TopicCode = TopicCode.List(Value).ToCodeObject
			End Set
		End Property
		' PrimaryTopicFlag
		Public Overridable Property PrimaryTopicFlag As Boolean Implements IAbstractSubmissionTopic.PrimaryTopicFlag
			Get
				Return CType(Getter("PrimaryTopicFlag"), Boolean)
			End Get
			Set (value As Boolean)
				Setter("PrimaryTopicFlag", Value)
			End Set
		End Property
		' AddedOn
		Public Overridable ReadOnly Property AddedOn As DateTime Implements IAbstractSubmissionTopic.AddedOn
			Get
				' The audit and concurrency fields below have no setters, so their values come
				' only from the base's stored data.
				Return CType(Getter("AddedOn"), DateTime)
			End Get
		End Property
		' AddedBy
		Public Overridable ReadOnly Property AddedBy As String Implements IAbstractSubmissionTopic.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property
		' ChangedOn
		Public Overridable ReadOnly Property ChangedOn As DateTime Implements IAbstractSubmissionTopic.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), DateTime)
			End Get
		End Property
		' ChangedBy
		Public Overridable ReadOnly Property ChangedBy As String Implements IAbstractSubmissionTopic.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property
		' ConcurrencyId
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAbstractSubmissionTopic.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property
		' AbstractSubmissionInfo
		Public Overridable ReadOnly Property AbstractSubmissionInfo As IAbstractSubmission Implements IAbstractSubmissionTopic.AbstractSubmissionInfo
			Get
				Return CType(Getter("AbstractSubmissionInfo"), IAbstractSubmission)
			End Get
		End Property
		' Topic
		Public Overridable Property Topic As String Implements IAbstractSubmissionTopic.Topic
			Get
				Return CType(Getter("Topic"), String)
			End Get
			Set (value As String)
				Setter("Topic", Value)
			End Set
		End Property
		''' <summary>
		''' Shadows the base member of the same name. It fetches the Bindable(True) properties of
		''' the API type mapped to IAbstractSubmissionTopic, then sorts them so the listed names
		''' come first in this order. AbstractSubmissionInfo and TopicCodeString are not in the
		''' list.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() as System.ComponentModel.PropertyDescriptorCollection
            return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAbstractSubmissionTopic)), _
                New Attribute() {
                    New System.ComponentModel.BindableAttribute(True)
                    }).Sort(New [String]() {
				"AbstractSubmissionId", _
				"TopicCode", _
				"PrimaryTopicFlag", _
				"AddedOn", _
				"AddedBy", _
				"ChangedOn", _
				"ChangedBy", _
				"ConcurrencyId", _
				"Topic"
                })
        End Function
	End Class

End Namespace
