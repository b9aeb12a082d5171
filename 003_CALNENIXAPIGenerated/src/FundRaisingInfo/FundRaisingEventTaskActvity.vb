' Represents one fund raising event task activity row. Each property reads and writes a named slot
' through the base Getter and Setter, using names that must match those in
' FundRaisingEventTaskActvities.InitializeSchema. ContainerType ties the object to that collection
' type. The audit and concurrency values are exposed read-only here, although the schema marks
' them PublicReadWrite. PropertyDescriptors returns the bindable properties in a fixed display
' order.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
<Serializable(), Description("Fund Raising Event Task Actvity")> _
Public Class FundRaisingEventTaskActvity
    Inherits BusinessObject
    Implements IFundRaisingEventTaskActvity

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.new(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As System.Data.DataRow)
        ' Builds the object from a collection and a DataRow.
        MyBase.new(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    'Deserialization constructor.
    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region
#Region " Public Properties "
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Points back to the collection class whose schema defines this object's properties.
            Return GetType(FundRaisingEventTaskActvities)
        End Get
    End Property

    ''' <summary>Fund Raising Event Task Activity Id</summary>
    <Description("Fund Raising Event Task Activity Id")> _
    Public Overridable Property FundRaisingEventTaskActivityId() As Long Implements IFundRaisingEventTaskActvity.FundRaisingEventTaskActivityId
        Get
            ' CLng turns a Nothing slot into 0. A Getter result that cannot be converted would
            ' make CLng throw.
            Return CLng(Getter("FundRaisingEventTaskActivityId"))
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingEventTaskActivityId", Value)
        End Set
    End Property

    ''' <summary>Fund Raising Event Task Id</summary>
    <Description("Fund Raising Event Task Id")> _
    Public Overridable Property FundRaisingEventTaskId() As Long Implements IFundRaisingEventTaskActvity.FundRaisingEventTaskId
        Get
            Return CLng(Getter("FundRaisingEventTaskId"))
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingEventTaskId", Value)
        End Set
    End Property

    ''' <summary>Short Description</summary>
    <Description("Short Description")> _
    Public Overridable Property ShortDescription() As String Implements IFundRaisingEventTaskActvity.ShortDescription
        Get
            Return CStr(Getter("ShortDescription"))
        End Get
        Set(ByVal Value As String)
            Setter("ShortDescription", Value)
        End Set
    End Property

    ''' <summary>Activity Type</summary>
    <Description("Activity Type")> _
    Public Overridable Property ActivityTypeCode() As ICode Implements IFundRaisingEventTaskActvity.ActivityTypeCode
        Get
            ' The slot holds a code object, which is exposed as ICode. The schema types this
            ' property as AppCode.
            Return CType(Getter("ActivityTypeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ActivityTypeCode", Value)
        End Set
    End Property

    ''' <summary>Activity Type</summary>
    <Description("Activity Type")> _
    Public Property ActivityTypeCodeString() As String Implements IFundRaisingEventTaskActvity.ActivityTypeCodeString
        Get
            ' Reads the same ActivityTypeCode slot as the property above, with the extra True
            ' argument, and converts the result with CStr.
            Return CStr(Getter("ActivityTypeCode", True))
        End Get
        Set(ByVal Value As String)
            ' The text is looked up through the List of the current ActivityTypeCode value, and
            ' the match is turned back into a code object through ToCodeObject. The setter
            ' therefore relies on ActivityTypeCode already holding an object.
            Me.ActivityTypeCode = Me.ActivityTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>Activity Date</summary>
    <Description("Activity Date")> _
    Public Overridable Property ActivityDate() As Date Implements IFundRaisingEventTaskActvity.ActivityDate
        Get
            ' ActivityDate is optional in the schema. If the slot yields Nothing, CDate returns
            ' the minimum Date value instead of failing.
            Return CDate(Getter("ActivityDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("ActivityDate", Value)
        End Set
    End Property

    ''' <summary>Comments</summary>
    <Description("Comments")> _
    Public Overridable Property Comments() As String Implements IFundRaisingEventTaskActvity.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>Added By</summary>
    <Description("Added By")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventTaskActvity.AddedBy
        Get
            ' No setter is exposed here, so callers of this class can read AddedBy but not assign
            ' it.
            Return CStr(Getter("AddedBy"))
        End Get
    End Property
    ''' <summary>Added On</summary>
    <Description("Added On")> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventTaskActvity.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property
    ''' <summary>Changed By</summary>
    <Description("Changed By")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventTaskActvity.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property
    ''' <summary>Changed On</summary>
    <Description("Changed On")> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventTaskActvity.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property
    ''' <summary>Concurrency Id</summary>
    <Description("Concurrency Id")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventTaskActvity.ConcurrencyId
        Get
            ' The concurrency id is read-only here, and the schema gives it a default of 0.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property
#End Region
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' This sets the display order. ActivityTypeCodeString is not in the list, so if it is
        ' among the returned descriptors it comes after all the named ones.
        Dim sortList() As String = {"FundRaisingEventTaskActivityId", _
                                    "FundRaisingEventTaskId", _
                                    "ShortDescription", _
                                    "ActivityTypeCode", _
                                    "ActivityDate", _
                                    "Comments", _
                                    "AddedBy", _
                                    "AddedOn", _
                                    "ChangedBy", _
                                    "ChangedOn", _
                                    "ConcurrencyId"}
        ' A one-element array whose single BindableAttribute(True) limits the result to properties
        ' marked bindable.
        Dim Attributes(0) As Attribute
        Attributes(0) = New BindableAttribute(True)

        Dim oPropertyDescriptors As PropertyDescriptorCollection = _
                             [Global].App.TypeCache.GetProperties( _
                                 [Global].App.GetAPITypeForInterface( _
                                 GetType(IFundRaisingEventTaskActvity)), _
                                 Attributes)

        ' PropertyDescriptorCollection.Sort puts the listed names first in the order given, and
        ' any remaining properties follow them.
        Return oPropertyDescriptors.Sort(sortList)
    End Function
End Class
End Namespace
