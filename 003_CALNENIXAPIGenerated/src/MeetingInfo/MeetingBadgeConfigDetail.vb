' Holds one badge configuration detail as a business object whose properties all read and write
' named fields through the inherited Getter and Setter, so field storage lives in the
' BusinessObject base class and this class only names fields and converts their values. Each
' code-valued field has an ICode property plus a String twin that reads the field's text form and
' writes by looking the text up through the current code object. Audit fields and ConcurrencyId
' are exposed read-only. PropertyDescriptors gives data binding a bindable descriptor set ordered
' by a fixed field list.
Option Strict Off
Option Explicit On
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo
    <Serializable(),
        Description("Meeting Badge Config Detail")> _
    Public Class MeetingBadgeConfigDetail
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail
#Region " Contructors "

        ''' <summary>
        ''' Creates the object through the base default constructor, with no container, row or
        ''' schema passed.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the object joins the given container without any
            ' DataRow behind it.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow inside its container.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Has the signature the runtime uses to deserialize an ISerializable type; all the work is
        ''' passed to the base constructor.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Names MeetingBadgeConfigDetails as the collection type that holds objects of this class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(MeetingBadgeConfigDetails)
            End Get
        End Property
        Public Overridable Property MeetingBadgeConfigDetailId As Long Implements IMeetingBadgeConfigDetail.MeetingBadgeConfigDetailId
            Get
                ' CType to Long turns a Nothing from Getter into 0, so a missing id reads as 0
                ' rather than failing.
                Return CType(Getter("MeetingBadgeConfigDetailId"), Long)
            End Get
            Set(value As Long)
                Setter("MeetingBadgeConfigDetailId", value)
            End Set
        End Property
        ''' <summary>
        ''' Links this detail to its master configuration by id; nothing here checks that the master
        ''' exists.
        ''' </summary>
        Public Overridable Property MeetingBadgeConfigMasterId As Long Implements IMeetingBadgeConfigDetail.MeetingBadgeConfigMasterId
            Get
                Return CType(Getter("MeetingBadgeConfigMasterId"), Long)
            End Get
            Set(value As Long)
                Setter("MeetingBadgeConfigMasterId", value)
            End Set
        End Property
        Public Overridable Property BadgeFieldCode As CALNENIX.API.Core.ICode Implements IMeetingBadgeConfigDetail.BadgeFieldCode
            Get
                Return CType(Getter("BadgeFieldCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("BadgeFieldCode", value)
            End Set
        End Property
        ''' <summary>
        ''' Not Overridable, but the setter assigns through the Overridable BadgeFieldCode, so an
        ''' override of that setter also runs here; the getter reads the field directly and skips
        ''' any such override.
        ''' </summary>
        Public Property BadgeFieldCodeString As String Implements IMeetingBadgeConfigDetail.BadgeFieldCodeString
            Get
                ' Reads the same "BadgeFieldCode" field with True as Getter's second argument and
                ' converts the result with CStr, giving the string view of the code.
                Return CStr(Getter("BadgeFieldCode", True))
            End Get
            Set(value As String)
                ' Calls List with the text on the current BadgeFieldCode and turns the match into
                ' a code with ToCodeObject, so the lookup depends on the code object already held.
                BadgeFieldCode = BadgeFieldCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property LineNumberCode As CALNENIX.API.Core.ICode Implements IMeetingBadgeConfigDetail.LineNumberCode
            Get
                Return CType(Getter("LineNumberCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("LineNumberCode", value)
            End Set
        End Property
        Public Property LineNumberCodeString As String Implements IMeetingBadgeConfigDetail.LineNumberCodeString
            Get
                Return CStr(Getter("LineNumberCode", True))
            End Get
            Set(value As String)
                ' Same text-to-code lookup as BadgeFieldCodeString, done through the current
                ' LineNumberCode object.
                LineNumberCode = LineNumberCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property PositionCode As CALNENIX.API.Core.ICode Implements IMeetingBadgeConfigDetail.PositionCode
            Get
                Return CType(Getter("PositionCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("PositionCode", value)
            End Set
        End Property
        Public Property PositionCodeString As String Implements IMeetingBadgeConfigDetail.PositionCodeString
            Get
                Return CStr(Getter("PositionCode", True))
            End Get
            Set(value As String)
                ' Same text-to-code lookup, done through the current PositionCode object.
                PositionCode = PositionCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property Delimiter As String Implements IMeetingBadgeConfigDetail.Delimiter
            Get
                ' CStr passes a Nothing from Getter through as Nothing, not as an empty string.
                Return CStr(Getter("Delimiter"))
            End Get
            Set(value As String)
                Setter("Delimiter", value)
            End Set
        End Property
        Public Overridable Property RequiredFlag As Boolean Implements IMeetingBadgeConfigDetail.RequiredFlag
            Get
                ' CBool turns a Nothing from Getter into False, so an unset flag reads as False.
                Return CBool(Getter("RequiredFlag"))
            End Get
            Set(value As Boolean)
                Setter("RequiredFlag", value)
            End Set
        End Property
        Public Overridable Property DisplayOnWeb As Boolean Implements IMeetingBadgeConfigDetail.DisplayOnWeb
            Get
                Return CBool(Getter("DisplayOnWeb"))
            End Get
            Set(value As Boolean)
                Setter("DisplayOnWeb", value)
            End Set
        End Property
        Public Overridable Property DisplayForInternationalOnlyFlag As Boolean Implements IMeetingBadgeConfigDetail.DisplayForInternationalOnlyFlag
            Get
                Return CBool(Getter("DisplayForInternationalOnlyFlag"))
            End Get
            Set(value As Boolean)
                Setter("DisplayForInternationalOnlyFlag", value)
            End Set
        End Property
        Public Overridable Property FontSizeCode As CALNENIX.API.Core.ICode Implements IMeetingBadgeConfigDetail.FontSizeCode
            Get
                Return CType(Getter("FontSizeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("FontSizeCode", value)
            End Set
        End Property
        Public Property FontSizeCodeString As String Implements IMeetingBadgeConfigDetail.FontSizeCodeString
            Get
                Return CStr(Getter("FontSizeCode", True))
            End Get
            Set(value As String)
                ' Same text-to-code lookup, done through the current FontSizeCode object.
                FontSizeCode = FontSizeCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property FontTypeCode As CALNENIX.API.Core.ICode Implements IMeetingBadgeConfigDetail.FontTypeCode
            Get
                Return CType(Getter("FontTypeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                Setter("FontTypeCode", value)
            End Set
        End Property
        Public Property FontTypeCodeString As String Implements IMeetingBadgeConfigDetail.FontTypeCodeString
            Get
                Return CStr(Getter("FontTypeCode", True))
            End Get
            Set(value As String)
                ' Same text-to-code lookup, done through the current FontTypeCode object.
                FontTypeCode = FontTypeCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property BoldFlag As Boolean Implements IMeetingBadgeConfigDetail.BoldFlag
            Get
                Return CBool(Getter("BoldFlag"))
            End Get
            Set(value As Boolean)
                Setter("BoldFlag", value)
            End Set
        End Property
        Public Overridable Property ItalicsFlag As Boolean Implements IMeetingBadgeConfigDetail.ItalicsFlag
            Get
                Return CBool(Getter("ItalicsFlag"))
            End Get
            Set(value As Boolean)
                Setter("ItalicsFlag", value)
            End Set
        End Property
        ''' <summary>
        ''' The audit fields have no setter in this class, so callers can read them but cannot
        ''' change them through this type.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IMeetingBadgeConfigDetail.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn As DateTime Implements IMeetingBadgeConfigDetail.AddedOn
            Get
                ' CDate turns a Nothing from Getter into DateTime.MinValue.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy As String Implements IMeetingBadgeConfigDetail.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn As DateTime Implements IMeetingBadgeConfigDetail.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property
        ''' <summary>
        ''' Read-only like the audit fields; its value comes from whatever populates the underlying
        ''' field.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IMeetingBadgeConfigDetail.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property
        Public Overridable Property FieldCaptionOnScreen As String Implements IMeetingBadgeConfigDetail.FieldCaptionOnScreen
            Get
                Return CStr(Getter("FieldCaptionOnScreen"))
            End Get
            Set(value As String)
                Setter("FieldCaptionOnScreen", value)
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Builds the descriptor list that data binding uses: it fetches the bindable properties of
        ''' the API type mapped to the interface, then reorders them.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Sets the order of the sorted result; names missing here, such as the String twins,
            ' follow the listed ones in name order if the lookup returns them.
            Dim properties() As String = {
            "MeetingBadgeConfigDetailId",
            "MeetingBadgeConfigMasterId",
            "BadgeFieldCode",
            "LineNumberCode",
            "PositionCode",
            "Delimiter",
            "RequiredFlag",
            "DisplayOnWeb",
            "DisplayForInternationalOnlyFlag",
            "FontSizeCode",
            "FontTypeCode",
            "BoldFlag",
            "ItalicsFlag",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId",
            "FieldCaptionOnScreen"
        }

            ' Used as the filter, so only properties marked BindableAttribute(True) are returned.
            Dim attributes() As System.Attribute = {
            New BindableAttribute(True)
        }

            Dim result As System.ComponentModel.PropertyDescriptorCollection
            ' Descriptors come from the type App resolves for IMeetingBadgeConfigDetail rather
            ' than from GetType(MeetingBadgeConfigDetail) directly.
            result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail)), attributes)
            ' Sort returns a new collection ordered by the names array; the collection fetched
            ' from the cache is not reordered in place.
            Return result.Sort(properties)
        End Function
    End Class
End Namespace
