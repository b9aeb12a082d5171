' Represents one marketing mail/fax comment record as a business object whose fields are read and
' written by column name through the base class's Getter and Setter. Its container is the
' MarketingMailFaxComments collection type. FieldNameString is a text view of the coded FieldName
' value. A shared helper gives data-binding tools the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.MarketingInfo

Namespace MarketingInfo

''' <summary>
''' The Serializable attribute works together with the SerializationInfo constructor below, which
''' hands restoration to the base class.
''' </summary>
<System.Serializable(),  _
Global.System.ComponentModel.Description("Marketing Mail Fax Comment")>  _
Public Class MarketingMailFaxComment
    Inherits BusinessObject
    Implements IMarketingMailFaxComment

    #Region "Constructors"

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' No DataRow is supplied here, so the base class receives Nothing for the row.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    #End Region

    #Region "Properties"

    Public Overridable Property KeyCode as String Implements IMarketingMailFaxComment.KeyCode
    Get 
        Return CStr(Getter("KeyCode"))
    End Get
    Set
        Setter( "KeyCode", value) 
    End Set
	End Property

	''' <summary>
	''' Tells the base class which collection type owns this object, here MarketingMailFaxComments.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            Return GetType(MarketingMailFaxComments)
        End Get
    End Property

    Public Overridable Property OrganizationId As String Implements IMarketingMailFaxComment.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements IMarketingMailFaxComment.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Property FieldNameString As string 
	Get
		' Passes an extra True argument to Getter, unlike the plain FieldName getter, to read the
		' same column as a string.
		Return CStr(Getter("FieldName", true))
	End Get
	Set
		' Uses the list exposed by the current FieldName to turn the text into a code object, so
		' the setter relies on FieldName already being set.
		Me.FieldName = Me.FieldName.List( Value ).ToCodeObject()
	End Set
	End Property
		
    Public Overridable Property FieldName As ICode Implements IMarketingMailFaxComment.FieldName
        Get
            Return CType(Getter("FieldName"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("FieldName", Value)
        End Set
    End Property

    Public Overridable Property FieldValue As String Implements IMarketingMailFaxComment.FieldValue
        Get
            Return CStr(Getter("FieldValue"))
        End Get
        Set(ByVal Value As String)
            Setter("FieldValue", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency properties have getters only, so their values come solely from the
    ''' stored data.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As DateTime
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As DateTime
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable ReadOnly Property KeyCodeInfo As IMarketingMailMaster
        Get
            Return CType(Getter("KeyCodeInfo"), IMarketingMailMaster)
        End Get
    End Property

    ''' <summary>
    ''' Return a set of Property Descriptors.  Typically, these are then sorted in a pre-determined order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A bound of 9 gives ten slots, indexes 0 to 9, one for each name assigned below.
        Dim Sorted(9) As String
        Dim Attributes(0) As Attribute

        Sorted(0) = "OrganizationId"
        Sorted(1) = "OrganizationUnitId"
        Sorted(2) = "FieldName"
        Sorted(3) = "FieldValue"
        Sorted(4) = "AddedBy"
        Sorted(5) = "AddedOn"
        Sorted(6) = "ChangedBy"
        Sorted(7) = "ChangedOn"
        Sorted(8) = "ConcurrencyId"
        Sorted(9) = "KeyCode"

        ' Only properties marked Bindable(True) pass this filter.
        Attributes(0) = New BindableAttribute(true)

        ' Gets the API type registered for the interface and reads its properties from the type
        ' cache.
        Dim Props As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IMarketingMailFaxComment)), Attributes)

        ' Sort places the named properties first, in array order, so OrganizationId leads and
        ' KeyCode comes last among them; any other properties follow in alphabetical order.
        Return Props.Sort(Sorted)
    End Function

    #End Region

End Class

End Namespace
