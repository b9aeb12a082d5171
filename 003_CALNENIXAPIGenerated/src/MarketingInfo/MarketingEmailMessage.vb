' Represents a serializable marketing email message whose stored fields are read and written by
' name through the inherited Getter and Setter, so the base class holds the values and this class
' only casts them to typed properties. ContainerType ties each instance to the
' MarketingEmailMessages collection type. Audit and concurrency values have no setters here.
' MessageTextPreview and EmailAPIPropertyList are backed by Friend fields outside that storage, so
' they can be assigned directly only from within the same assembly. PropertyDescriptors gives data
' binding a fixed display order for the bindable properties.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo

Namespace MarketingInfo

    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below so the object can
    ''' be rebuilt by a formatter; Description gives the type its display name.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("Marketing Email Message")>
    Public Class MarketingEmailMessage
        Inherits BusinessObject
        Implements IMarketingEmailMessage

        Public Sub New()
            MyBase.New()
        End Sub

#Region "Constructors"

        ''' <summary>
        ''' Behaves like the two-argument constructor with no DataRow supplied.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that hands the saved state to the base class to restore.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Reports the collection type that holds these objects, for use by the base class and
        ''' containers.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(MarketingEmailMessages)
            End Get
        End Property

        Public Overridable Property OrganizationId As String Implements IMarketingEmailMessage.OrganizationId
            Get
                ' CType on the raw stored value yields Nothing for a String when nothing is
                ' stored.
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements IMarketingEmailMessage.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property Description As String Implements IMarketingEmailMessage.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set
                Setter("Description", Value)
            End Set
        End Property

        Public Overridable Property EmailSubject As String Implements IMarketingEmailMessage.EmailSubject
            Get
                Return CType(Getter("EmailSubject"), String)
            End Get
            Set
                Setter("EmailSubject", Value)
            End Set
        End Property

        Public Overridable Property EmailBody As String Implements IMarketingEmailMessage.EmailBody
            Get
                Return CType(Getter("EmailBody"), String)
            End Get
            Set
                Setter("EmailBody", Value)
            End Set
        End Property

        Public Overridable Property ActiveFlag As Boolean Implements IMarketingEmailMessage.ActiveFlag
            Get
                ' If the stored value is Nothing, CType to Boolean yields False rather than
                ' failing.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set
                Setter("ActiveFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' This and the following audit properties have no setter, so their values come only from
        ''' what the base class loads.
        ''' </summary>
        Public Overridable Readonly Property AddedBy As String Implements IMarketingEmailMessage.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable Readonly Property AddedOn As Date Implements IMarketingEmailMessage.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable Readonly Property ChangedBy As String Implements IMarketingEmailMessage.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable Readonly Property ChangedOn As Date Implements IMarketingEmailMessage.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit fields, so callers cannot alter this value through this class.
        ''' </summary>
        Public Overridable Readonly Property ConcurrencyId As Long Implements IMarketingEmailMessage.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Child collection read through the same Getter and cast to its interface; it cannot be
        ''' replaced through this property.
        ''' </summary>
        Public Overridable Readonly Property MailMasters As IMarketingMailMasters Implements IMarketingEmailMessage.MailMasters
            Get
                Return CType(Getter("MailMasters"), IMarketingMailMasters)
            End Get
        End Property

        Public Overridable Property EmailMessageCode As String Implements IMarketingEmailMessage.EmailMessageCode
            Get
                Return CType(Getter("EmailMessageCode"), String)
            End Get
            Set
                Setter("EmailMessageCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Starts as String.Empty, so the preview reads as empty rather than Nothing until code in
        ''' the assembly assigns it.
        ''' </summary>
        Friend _MessageTextPreview As String = String.Empty
        Public Overridable ReadOnly Property MessageTextPreview As String Implements IMarketingEmailMessage.MessageTextPreview
            Get
                Return _MessageTextPreview
            End Get
        End Property
        ''' <summary>
        ''' Has no initializer, so the property returns Nothing until code in the assembly assigns
        ''' it.
        ''' </summary>
        Friend _EmailAPIPropertyList As ICodeList
        Public Overridable ReadOnly Property EmailAPIPropertyList As ICodeList Implements IMarketingEmailMessage.EmailAPIPropertyList
            Get
                Return _EmailAPIPropertyList
            End Get
        End Property
        Public Overridable Property EmailBodyAPICompatible As String Implements IMarketingEmailMessage.EmailBodyAPICompatible
            Get
                Return CType(Getter("EmailBodyAPICompatible"), String)
            End Get
            Set
                Setter("EmailBodyAPICompatible", Value)
            End Set
        End Property

        Public Overridable Property EmailFormatCode As ICode Implements IMarketingEmailMessage.EmailFormatCode
            Get
                Return CType(Getter("EmailFormatCode"), ICode)
            End Get
            Set
                Setter("EmailFormatCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Hidden from property grids; it exposes EmailFormatCode as text for simple binding or
        ''' input.
        ''' </summary>
        <Browsable(False)>
        Public Property EmailFormatCodeString As String
            Get
                ' Reads the same EmailFormatCode field through the Getter overload with True, cast
                ' to String.
                Return CType(Getter("EmailFormatCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' The current EmailFormatCode must already hold a code object, because its List is
                ' used to look up Value before the match is converted and stored back.
                EmailFormatCode = EmailFormatCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Every call throws NotImplementedException, so any spelling check has to come from an
        ''' override.
        ''' </summary>
        Public Overridable Sub CheckSpelling() Implements IMarketingEmailMessage.CheckSpelling
            Throw New NotImplementedException(" CheckSpelling is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Fixes the order of the bindable properties; MailMasters, MessageTextPreview and
            ' EmailAPIPropertyList are not listed here.
            Dim Names() As String = {
                   "OrganizationId",
                   "OrganizationUnitId",
                   "Description",
                   "EmailSubject",
                   "EmailBody",
                   "ActiveFlag",
                   "AddedBy",
                   "AddedOn",
                   "ChangedBy",
                   "ChangedOn",
                   "ConcurrencyId",
                   "EmailMessageCode",
                   "EmailBodyAPICompatible",
                   "EmailFormatCode"
                  }

            ' Gets the properties of the API type mapped to IMarketingEmailMessage that carry
            ' Bindable(True), then Sort(Names) puts the names in the array first in that order,
            ' with any others after them alphabetically.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IMarketingEmailMessage)), {New BindableAttribute(True)}).Sort(Names)
        End Function

    End Class

End Namespace
