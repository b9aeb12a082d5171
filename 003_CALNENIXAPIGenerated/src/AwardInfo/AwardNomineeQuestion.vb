' Represents one nominee's response to an award nomination question as a serializable business
' object. Most values are kept in the BusinessObject base and read and written through Getter and
' Setter, keyed by property name. QuestionDescription and two flags come from Friend fields
' instead, and since they have no public setter, only code in the same assembly can assign them.
' Instances belong to an AwardNomineeQuestions container. They can be built empty, from a
' container with or without a DataRow, from a schema, or by deserialization. PropertyDescriptors
' gives data binding a fixed column order.
Option Strict On
Option Explicit On
Option Infer On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API




Namespace AwardInfo

    <Serializable>
    <Description("Award Nominee Question")>
	Public Class AwardNomineeQuestion
		Inherits BusinessObject
		Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion


#Region " Internal Properties (for code performance) "


		''' <summary>
		''' Starts as String.Empty, so QuestionDescription returns an empty string rather than
		''' Nothing when nothing has assigned it.
		''' </summary>
		Friend _QuestionDescription As String = String.Empty
		''' <summary>
		''' Stays False until code in the assembly sets it, because the public IsLastRecord property
		''' is read-only.
		''' </summary>
		Friend _IsLastRecord As Boolean
		''' <summary>
		''' Like _IsLastRecord, it is only readable from outside and defaults to False.
		''' </summary>
		Friend _IsOnlyOneAnswerExists As Boolean

#End Region


#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            ' Passes Nothing for the row, so this differs from the next constructor only in having
            ' no DataRow to load from.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the constructor the .NET serializer calls for a type marked Serializable, and it
        ''' hands the stored state to the base class to restore.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Public Properties "

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names the collection type that holds these objects, so the base class and
                ' callers can tell which container it belongs to.
                Return GetType(AwardNomineeQuestions)
            End Get
        End Property

        Public Overridable Property OrganizationId As String Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.OrganizationId
            Get
                ' Getter returns Object, and Option Strict On requires the explicit CType. The
                ' same pattern applies to every Getter-backed property below.
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property AwardNomineeResponseId As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.AwardNomineeResponseId
            Get
                Return CType(Getter("AwardNomineeResponseId"), Long)
            End Get
            Set
                Setter("AwardNomineeResponseId", Value)
            End Set
        End Property

        Public Overridable Property AwardId As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.AwardId
            Get
                Return CType(Getter("AwardId"), Long)
            End Get
            Set
                Setter("AwardId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This property is in the binding name list but is not declared as implementing an
        ''' IAwardNomineeQuestion member, unlike its neighbours.
        ''' </summary>
        Public Overridable Property AwardNominationQuestionId As Long
            Get
                Return CType(Getter("AwardNominationQuestionId"), Long)
            End Get
            Set
                Setter("AwardNominationQuestionId", Value)
            End Set
        End Property

        Public Overridable Property AwardNomineeNominationId As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.AwardNomineeNominationId
            Get
                Return CType(Getter("AwardNomineeNominationId"), Long)
            End Get
            Set
                Setter("AwardNomineeNominationId", Value)
            End Set
        End Property

        Public Overridable Property Response As String Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.Response
            Get
                Return CType(Getter("Response"), String)
            End Get
            Set
                Setter("Response", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values AddedBy through ConcurrencyId have no setter here, so they can only
        ''' hold what the base store already contains.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As DateTime
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As DateTime
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' This is read from a field rather than through Getter, so it sits outside the property
        ''' store and is absent from the PropertyDescriptors name list.
        ''' </summary>
        Public Overridable ReadOnly Property QuestionDescription As String Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.QuestionDescription
            Get
                Return _QuestionDescription
            End Get
        End Property

        ''' <summary>
        ''' Reads the stored "QuestionInfo" value and casts it to IAwardProgramQuestion.
        ''' </summary>
        Public Overridable ReadOnly Property QuestionInfo As CALNENIX.API.AwardInfo.IAwardProgramQuestion Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.QuestionInfo
            Get
                Return CType(Getter("QuestionInfo"), Global.CALNENIX.API.AwardInfo.IAwardProgramQuestion)
            End Get
        End Property

        Public Overridable Property SortOrder As Integer Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.SortOrder
            Get
                Return CType(Getter("SortOrder"), Integer)
            End Get
            Set
                Setter("SortOrder", Value)
            End Set
        End Property

        Public Overridable Property ResponseDate As Date Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.ResponseDate
            Get
                Return CType(Getter("ResponseDate"), Date)
            End Get
            Set
                Setter("ResponseDate", Value)
            End Set
        End Property

        Public Overridable Property ResponseSubcode As String Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.ResponseSubcode
            Get
                Return CType(Getter("ResponseSubcode"), String)
            End Get
            Set
                Setter("ResponseSubcode", Value)
            End Set
        End Property

        Public Overridable Property ResponseComment As String Implements CALNENIX.API.AwardInfo.IAwardNomineeQuestion.ResponseComment
            Get
                Return CType(Getter("ResponseComment"), String)
            End Get
            Set
                Setter("ResponseComment", Value)
            End Set
        End Property

        ''' <summary>
        ''' IsLastRecord and IsOnlyOneAnswerExists are also field-backed and are left out of the
        ''' binding order below.
        ''' </summary>
        Public Overridable ReadOnly Property IsLastRecord As Boolean
            Get
                Return _IsLastRecord
            End Get
        End Property

        Public Overridable ReadOnly Property IsOnlyOneAnswerExists As Boolean
            Get
                Return _IsOnlyOneAnswerExists
            End Get
        End Property


        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' This array sets the column order for binding. PropertyDescriptorCollection.Sort
            ' places the descriptors named here first, in this order, and any other descriptors
            ' follow them.
            Dim propertynames As String() = New String() {"OrganizationId", "OrganizationUnitId", "AwardNomineeResponseId", "AwardId", "AwardNominationQuestionId", _
                    "AwardNomineeNominationId", "Response", "AddedBy", "AddedOn", "ChangedBy", _
                    "ChangedOn", "ConcurrencyId", "SortOrder", "ResponseDate", "ResponseSubcode", _
                    "ResponseComment"}
            ' Limits the collection to properties whose BindableAttribute matches True.
            Dim attrs As Attribute() = {New BindableAttribute(True)}
            ' Finds the concrete API type registered for IAwardNomineeQuestion, then fetches its
            ' property descriptors from the type cache, filtered by attrs.
            Dim properties As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNomineeQuestion)), attrs)
            ' Sort returns a new ordered collection and leaves the cached one unchanged.
            Return properties.Sort(propertynames)
        End Function


#End Region


	End Class


End Namespace
