' Represents one stage row of a moves plan as a bindable business object, with each typed property
' passing its own name to the base class Getter and Setter. Those name strings must match the Name
' values declared in the schema that FundRaisingProspectMovesPlanStages builds. ContainerType ties
' each item back to that collection class. Audit and concurrency fields are exposed read-only.
' PropertyDescriptors supplies an ordered list of bindable properties, which the collection's own
' PropertyDescriptors looks for by reflection.
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
<Serializable()> _
<System.ComponentModel.Description("Fund Raising Prospect Moves Plan Stage")> _
Public Class FundRaisingProspectMovesPlanStage
    Inherits CALNENIX.API.Core.BusinessObject
    Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage

    '## Custom Code Start - Add Extended Error Handling Statements Here ##

    '## Custom Code End ##

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Container-only overload passes Nothing as the row, for an item created without a DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; hands the SerializationInfo and context to the base class
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection class that holds items of this type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(FundRaisingProspectMovesPlanStages)
        End Get
    End Property

    ''' <summary>
    ''' Primary key; it is Decimal because the schema declares it a DecimalValuePropertyInfo with
    ''' MaxValue 999999999999, which is twelve digits and beyond the Integer range.
    ''' </summary>
    Public Overridable Property FundRaisingProspectMovesPlanStageId() As Decimal Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.FundRaisingProspectMovesPlanStageId
        Get
            ' The string key must equal the schema Name exactly, so renaming a property means
            ' changing this string, the Setter key, the schema entry and the sort list in
            ' PropertyDescriptors together.
            Return CDec(Getter("FundRaisingProspectMovesPlanStageId"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("FundRaisingProspectMovesPlanStageId", Value)
        End Set
    End Property

    Public Overridable Property FundRaisingProspectMovesPlanId() As Long Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.FundRaisingProspectMovesPlanId
        Get
            Return CLng(Getter("FundRaisingProspectMovesPlanId"))
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingProspectMovesPlanId", Value)
        End Set
    End Property

    Public Overridable Property MovesStageCode() As Core.ICode Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.MovesStageCode
        Get
            Return CType(Getter("MovesStageCode"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("MovesStageCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' String view of the stage code, not part of the interface.
    ''' </summary>
    Public Property MovesStageCodeString() As String
        Get
            ' Reads through the Getter overload that takes True, then converts the result with
            ' CStr.
            Return CStr(Getter("MovesStageCode", True))
        End Get
        Set(ByVal Value As String)
            ' The code list is reached through the current MovesStageCode value, so a code object
            ' must already be assigned before a string can be set; the string is looked up in that
            ' list and turned into a code object.
            MovesStageCode = MovesStageCode.List.Item(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property MovesStageDate() As Date Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.MovesStageDate
        Get
            Return CDate(Getter("MovesStageDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("MovesStageDate", Value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields from here through ConcurrencyId have no setter, so callers can read them
    ''' but not assign them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedBy() As String Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable Property SolicitorMasterCustomerId() As String Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.SolicitorMasterCustomerId
        Get
            Return CStr(Getter("SolicitorMasterCustomerId"))
        End Get
        Set(ByVal Value As String)
            Setter("SolicitorMasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SolicitorSubCustomerID() As Integer Implements API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage.SolicitorSubCustomerID
        Get
            Return CInt(Getter("SolicitorSubCustomerID"))
        End Get
        Set(ByVal Value As Integer)
            Setter("SolicitorSubCustomerID", Value)
        End Set
    End Property

    ''' <summary>
    ''' Builds the binding property list in a fixed order instead of declaration or reflection
    ''' order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' One-element attribute filter, so only properties carrying Bindable(True) are requested.
        Dim oAttributes(0) As Attribute
        ' Twelve slots, indexes 0 to 11, one for each interface property; a new property needs the
        ' array bound raised and its name added here.
        Dim sSortedProperties(11) As String

        sSortedProperties(0) = "FundRaisingProspectMovesPlanStageId"
        sSortedProperties(1) = "FundRaisingProspectMovesPlanId"
        sSortedProperties(2) = "MovesStageCode"
        sSortedProperties(3) = "MovesStageDate"
        sSortedProperties(4) = "Comments"
        sSortedProperties(5) = "AddedOn"
        sSortedProperties(6) = "AddedBy"
        sSortedProperties(7) = "ChangedOn"
        sSortedProperties(8) = "ChangedBy"
        sSortedProperties(9) = "ConcurrencyId"
        sSortedProperties(10) = "SolicitorMasterCustomerId"
        sSortedProperties(11) = "SolicitorSubCustomerID"

        oAttributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Resolves the concrete type mapped to the interface, fetches its bindable properties from
        ' the type cache, and sorts them by the names above, so MovesStageCode comes third even
        ' though the schema declares it last.
        PropertyDescriptors = [Global].APP.TypeCache.GetProperties([Global].APP.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage)), oAttributes).Sort(sSortedProperties)

    End Function

End Class
End Namespace
