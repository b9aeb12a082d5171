' Wraps one row of form-event metadata as a business object. Each data property reads and writes
' through the base Getter and Setter under a fixed property-name string, and the audit and
' concurrency properties can only be read. ContainerType ties the item to the MetadataFormEvents
' collection. The shared PropertyDescriptors gives data binding the bindable properties of
' whatever type App resolves for IMetadataFormEvent, in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo

    ''' <summary>
    ''' Represents a single Metadata Form Event
    ''' </summary>
    <Serializable,
     Description("Metadata Form Event")>
    Public Class MetadataFormEvent
        Inherits BusinessObject
        Implements IMetadataFormEvent

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            ' Passes Nothing for the row, so the object starts with no backing DataRow; the next
            ' overload supplies one.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names MetadataFormEvents as the collection type for this item.
                Return GetType(MetadataFormEvents)
            End Get
        End Property

        Public Overridable Property FormName As String Implements IMetadataFormEvent.FormName
            Get
                Return DirectCast(Getter("FormName"), String)
            End Get
            Set
                Setter("FormName", Value)
            End Set
        End Property

        Public Overridable Property ParentForm As String Implements IMetadataFormEvent.ParentForm
            Get
                Return DirectCast(Getter("ParentForm"), String)
            End Get
            Set
                Setter("ParentForm", Value)
            End Set
        End Property

        Public Overridable Property FormeventCode As ICode Implements IMetadataFormEvent.FormeventCode
            Get
                Return DirectCast(Getter("FormeventCode"), ICode)
            End Get
            Set
                Setter("FormeventCode", Value)
            End Set
        End Property

        Public Property FormeventCodeString As String
            Get
                ' Calls Getter with True and casts to String to give a text form of the code,
                ' while FormeventCode casts the same property name to ICode.
                Return DirectCast(Getter("FormeventCode", True), String)
            End Get
            Set
                ' Looks Value up through the List of the current FormeventCode object and stores
                ' the resulting code object through the FormeventCode setter, so it depends on
                ' FormeventCode already holding a code.
                FormeventCode = FormeventCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property EventScript As String Implements IMetadataFormEvent.EventScript
            Get
                Return DirectCast(Getter("EventScript"), String)
            End Get
            Set
                Setter("EventScript", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy through ConcurrencyId have getters only, and nothing in this class writes them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IMetadataFormEvent.AddedBy
            Get
                Return DirectCast(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements IMetadataFormEvent.AddedOn
            Get
                Return DirectCast(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IMetadataFormEvent.ChangedBy
            Get
                Return DirectCast(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IMetadataFormEvent.ChangedOn
            Get
                Return DirectCast(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IMetadataFormEvent.ConcurrencyId
            Get
                ' CLng converts any numeric value Getter returns, whereas DirectCast to Long would
                ' throw unless the boxed value were exactly a Long.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Overridable Property SubmittedFlag As Boolean Implements IMetadataFormEvent.SubmittedFlag
            Get
                Return DirectCast(Getter("SubmittedFlag"), Boolean)
            End Get
            Set
                Setter("SubmittedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base shared method, so a call made through this type's name gets this list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim pdc As PropertyDescriptorCollection
            Dim sa(0) As System.Attribute

            ' Ten slots, indexes 0 to 9, one for each property name in display order.
            Dim sProperties(9) As String

            sProperties(0) = "FormName"
            sProperties(1) = "ParentForm"
            sProperties(2) = "FormeventCode"
            sProperties(3) = "EventScript"
            sProperties(4) = "AddedBy"
            sProperties(5) = "AddedOn"
            sProperties(6) = "ChangedBy"
            sProperties(7) = "ChangedOn"
            sProperties(8) = "ConcurrencyId"
            sProperties(9) = "SubmittedFlag"


            ' Only properties marked Bindable(True) are requested.
            sa(0) = New BindableAttribute(True)

            ' Descriptors come from the type App maps to IMetadataFormEvent, which need not be
            ' this class.
            pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMetadataFormEvent)), sa)

            ' PropertyDescriptorCollection.Sort with a name array puts these ten first in the
            ' given order, and any other descriptor follows in alphabetical order.
            Return pdc.Sort(sProperties)
        End Function


    End Class

End Namespace
