Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core

Namespace ApplicationInfo
    ''' <summary>
    '''   Application Message Text
    ''' </summary>
    <Serializable> _
    <Description("Application Message Text")>
    Public Class ApplicationMessageText
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' A collection without a data row passes Nothing as the row.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Business Methods "

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Ties each item back to its typed list class.
                Return GetType(ApplicationMessageTextList)
            End Get
        End Property

        ''' <summary>
        '''   Subsystem
        ''' </summary>
        '''  This value property displays the subsystem.
        Public Overridable Property Subsystem As String Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.Subsystem
            Get
                Return CType(Me.Getter("Subsystem"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("Subsystem", Value)
            End Set
        End Property

        ''' <summary>
        '''   Message ID
        ''' </summary>
        '''  This value property displays the message ID.
        Public Overridable Property MessageId As Long Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.MessageId
            Get
                ' If Getter returns Nothing, CType yields 0 here rather than failing.
                Return CType(Me.Getter("MessageId"), Long)
            End Get
            Set(ByVal Value As Long)
                Me.Setter("MessageId", Value)
            End Set
        End Property

        ''' <summary>
        '''   Language
        ''' </summary>
        '''  This value property displays the language.
        Public Overridable Property Language As String Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.Language
            Get
                Return CType(Me.Getter("Language"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("Language", Value)
            End Set
        End Property

        ''' <summary>
        '''   Message Text
        ''' </summary>
        '''  This value property displays the message text.
        Public Overridable Property MessageText As String Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.MessageText
            Get
                Return CType(Me.Getter("MessageText"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("MessageText", Value)
            End Set
        End Property

        ''' <summary>
        '''   Added by
        ''' </summary>
        '''  This value property displays the name of the person who added the record.
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.AddedBy
            Get
                ' The audit and concurrency properties have no setter, so this class never assigns
                ' them.
                Return CType(Me.Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        '''   Added on
        ''' </summary>
        '''  This value property displays the date the record was added.
        Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.AddedOn
            Get
                ' If Getter returns Nothing, CType yields Date's default value rather than
                ' failing.
                Return CType(Me.Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        '''   Modified by
        ''' </summary>
        '''  This value property displays the name of the person who last modified the record.
        Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.ChangedBy
            Get
                Return CType(Me.Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        '''   Modified on
        ''' </summary>
        '''  This value property displays the date the record was last modified.
        Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.ChangedOn
            Get
                Return CType(Me.Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        '''   Concurrency ID
        ''' </summary>
        '''  This value property displays the concurrency ID.
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ApplicationInfo.IApplicationMessageText.ConcurrencyId
            Get
                Return CType(Me.Getter("ConcurrencyId"), Long)
            End Get
        End Property

#End Region

#Region " System Methods "

        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Names(8) declares 9 slots, indexes 0 to 8, one per property. Adding a property means
            ' raising this bound.
            Dim Names(8) As String
            Dim Attributes(0) As Attribute
            Names(0) = "Subsystem"
            Names(1) = "MessageId"
            Names(2) = "Language"
            Names(3) = "MessageText"
            Names(4) = "AddedBy"
            Names(5) = "AddedOn"
            Names(6) = "ChangedBy"
            Names(7) = "ChangedOn"
            Names(8) = "ConcurrencyId"
            ' Only properties carrying Bindable(True) are returned, so a property without that
            ' attribute is left out of data binding.
            Attributes(0) = New BindableAttribute(True)
            Dim props As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationMessageText)), Attributes)
            ' Sort puts the listed names first, in this order, which matches the schema column
            ' order. Any property not listed follows, sorted alphabetically.
            Return props.Sort(Names)
        End Function

#End Region

    End Class

End Namespace
