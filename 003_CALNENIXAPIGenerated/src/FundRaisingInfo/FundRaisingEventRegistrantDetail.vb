' Exposes one fund-raising event registrant detail record as a business object. Every property
' reads and writes a named field through the base class Getter and Setter, so the class keeps no
' fields of its own. Each code-typed field has a pair of properties: an ICode property and a
' String property that reads the same field as text and writes by resolving that text through the
' current code's list. Audit stamps, the concurrency id and related records are read-only. A
' shared method returns bindable property descriptors in a fixed order for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below, which hands the stored
''' data back to the base class when an instance is rebuilt.
''' </summary>
<Serializable>
<Description("Fund Raising Event Registrant Detail")> _
Public Class FundRaisingEventRegistrantDetail
    Inherits CALNENIX.API.Core.BusinessObject

    Implements IFundRaisingEventRegistrantDetail

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is tied to a collection without a caller-supplied
    ''' DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow, so the field reads and writes below go through that row's values
    ''' as the base class maps them.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required for ISerializable-style rebuilding; removing it would
    ''' break reading back serialized instances.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports the collection type FundRaisingEventRegistrantDetails, so code working through the
    ''' base class can tell which collection this item belongs to.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(FundRaisingEventRegistrantDetails)
        End Get
    End Property

    ''' <summary>
    ''' Each key string must match the underlying field name exactly, because Getter and Setter look
    ''' fields up by text and a misspelling is not caught when the code compiles.
    ''' </summary>
    Public Overridable Property FundRaisingEventRegistrantDetailId() As Long Implements IFundRaisingEventRegistrantDetail.FundRaisingEventRegistrantDetailId
        Get
            Return Me.Getter(Of Long)("FundRaisingEventRegistrantDetailId")
        End Get
        Set(value As Long)
            Me.Setter("FundRaisingEventRegistrantDetailId", value)
        End Set
    End Property
    Public Overridable Property FundRaisingEventRegistrantId() As Long Implements IFundRaisingEventRegistrantDetail.FundRaisingEventRegistrantId
        Get
            Return Me.Getter(Of Long)("FundRaisingEventRegistrantId")
        End Get
        Set(value As Long)
            Me.Setter("FundRaisingEventRegistrantId", value)
        End Set
    End Property
    Public Overridable Property FundRaisingEventProductId() As Long Implements IFundRaisingEventRegistrantDetail.FundRaisingEventProductId
        Get
            Return Me.Getter(Of Long)("FundRaisingEventProductId")
        End Get
        Set(value As Long)
            Me.Setter("FundRaisingEventProductId", value)
        End Set
    End Property
    Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventRegistrantDetail.FundRaisingEventDetailId
        Get
            Return Me.Getter(Of Long)("FundRaisingEventDetailId")
        End Get
        Set(value As Long)
            Me.Setter("FundRaisingEventDetailId", value)
        End Set
    End Property
    Public Overridable Property ParentFundRaisingEventRegistrantId() As Long Implements IFundRaisingEventRegistrantDetail.ParentFundRaisingEventRegistrantId
        Get
            Return Me.Getter(Of Long)("ParentFundRaisingEventRegistrantId")
        End Get
        Set(value As Long)
            Me.Setter("ParentFundRaisingEventRegistrantId", value)
        End Set
    End Property
    ''' <summary>
    ''' Holds the code object itself; RegistrantTypeCodeString below reads the same field, so a
    ''' write here changes both.
    ''' </summary>
    Public Overridable Property RegistrantTypeCode() As CALNENIX.API.Core.ICode Implements IFundRaisingEventRegistrantDetail.RegistrantTypeCode
        Get
            Return Me.Getter(Of CALNENIX.API.Core.ICode)("RegistrantTypeCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Me.Setter("RegistrantTypeCode", value)
        End Set
    End Property
    Public Property RegistrantTypeCodeString() As String Implements IFundRaisingEventRegistrantDetail.RegistrantTypeCodeString
        Get
            ' The extra True argument separates this text read from the ICode read of the same
            ' "RegistrantTypeCode" field in the property above.
            Return Me.Getter(Of String)("RegistrantTypeCode", True)
        End Get
        Set(value As String)
            ' Resolves the text through the list of the current code object and converts the match
            ' with ToCodeObject. The assignment goes through RegistrantTypeCode, so the normal
            ' Setter path runs. The current code object must not be Nothing, because its List
            ' member is called before anything is assigned.
            Me.RegistrantTypeCode = Me.RegistrantTypeCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ComponentFlag() As Boolean Implements IFundRaisingEventRegistrantDetail.ComponentFlag
        Get
            Return Me.Getter(Of Boolean)("ComponentFlag")
        End Get
        Set(value As Boolean)
            Me.Setter("ComponentFlag", value)
        End Set
    End Property
    ''' <summary>
    ''' Fair market value and billed amount are separate Decimal fields, and nothing here derives
    ''' one from the other.
    ''' </summary>
    Public Overridable Property BilledFairMarketValue() As Decimal Implements IFundRaisingEventRegistrantDetail.BilledFairMarketValue
        Get
            Return Me.Getter(Of Decimal)("BilledFairMarketValue")
        End Get
        Set(value As Decimal)
            Me.Setter("BilledFairMarketValue", value)
        End Set
    End Property
    Public Overridable Property BilledAmount() As Decimal Implements IFundRaisingEventRegistrantDetail.BilledAmount
        Get
            Return Me.Getter(Of Decimal)("BilledAmount")
        End Get
        Set(value As Decimal)
            Me.Setter("BilledAmount", value)
        End Set
    End Property
    Public Overridable Property Quantity() As Long Implements IFundRaisingEventRegistrantDetail.Quantity
        Get
            Return Me.Getter(Of Long)("Quantity")
        End Get
        Set(value As Long)
            Me.Setter("Quantity", value)
        End Set
    End Property
    Public Overridable Property ParentOrderLineNumber() As Integer Implements IFundRaisingEventRegistrantDetail.ParentOrderLineNumber
        Get
            Return Me.Getter(Of Integer)("ParentOrderLineNumber")
        End Get
        Set(value As Integer)
            Me.Setter("ParentOrderLineNumber", value)
        End Set
    End Property
    Public Overridable Property WaitListFlag() As Boolean Implements IFundRaisingEventRegistrantDetail.WaitListFlag
        Get
            Return Me.Getter(Of Boolean)("WaitListFlag")
        End Get
        Set(value As Boolean)
            Me.Setter("WaitListFlag", value)
        End Set
    End Property
    Public Overridable Property RegistrantRelationshipCode() As CALNENIX.API.Core.ICode Implements IFundRaisingEventRegistrantDetail.RegistrantRelationshipCode
        Get
            Return Me.Getter(Of CALNENIX.API.Core.ICode)("RegistrantRelationshipCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Me.Setter("RegistrantRelationshipCode", value)
        End Set
    End Property
    Public Property RegistrantRelationshipCodeString() As String Implements IFundRaisingEventRegistrantDetail.RegistrantRelationshipCodeString
        Get
            ' Same text-form read as RegistrantTypeCodeString, applied to the relationship code
            ' field.
            Return Me.Getter(Of String)("RegistrantRelationshipCode", True)
        End Get
        Set(value As String)
            ' Needs an existing RegistrantRelationshipCode object, whose List resolves the text
            ' before the result is stored through the ICode property.
            Me.RegistrantRelationshipCode = Me.RegistrantRelationshipCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property RegistrantClassCode() As CALNENIX.API.Core.ICode Implements IFundRaisingEventRegistrantDetail.RegistrantClassCode
        Get
            Return Me.Getter(Of CALNENIX.API.Core.ICode)("RegistrantClassCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Me.Setter("RegistrantClassCode", value)
        End Set
    End Property
    Public Property RegistrantClassCodeString() As String Implements IFundRaisingEventRegistrantDetail.RegistrantClassCodeString
        Get
            ' Text-form read of the class code field, matching the two string properties above.
            Return Me.Getter(Of String)("RegistrantClassCode", True)
        End Get
        Set(value As String)
            ' Resolves the text the same way as the other code strings, and likewise calls List on
            ' the current RegistrantClassCode.
            Me.RegistrantClassCode = Me.RegistrantClassCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The audit properties have no setters, so callers can read these values through this class
    ''' but not change them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventRegistrantDetail.AddedBy
        Get
            Return Me.Getter(Of String)("AddedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventRegistrantDetail.AddedOn
        Get
            Return Me.Getter(Of Date)("AddedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventRegistrantDetail.ChangedBy
        Get
            Return Me.Getter(Of String)("ChangedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventRegistrantDetail.ChangedOn
        Get
            Return Me.Getter(Of Date)("ChangedOn")
        End Get
    End Property
    ''' <summary>
    ''' Read-only concurrency value; this class never writes it, and it is exposed only for reading.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventRegistrantDetail.ConcurrencyId
        Get
            Return Me.Getter(Of Long)("ConcurrencyId")
        End Get
    End Property
    ''' <summary>
    ''' The related-record properties return interfaces fetched by field name and have no matching
    ''' setters. Changing a link is done through the Id properties instead.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingEventRegistrantInfo() As IFundRaisingEventRegistrant Implements IFundRaisingEventRegistrantDetail.FundRaisingEventRegistrantInfo
        Get
            Return Me.Getter(Of IFundRaisingEventRegistrant)("FundRaisingEventRegistrantInfo")
        End Get
    End Property
    Public Overridable ReadOnly Property FundRaisingEventProductInfo() As IFundRaisingEventProduct Implements IFundRaisingEventRegistrantDetail.FundRaisingEventProductInfo
        Get
            Return Me.Getter(Of IFundRaisingEventProduct)("FundRaisingEventProductInfo")
        End Get
    End Property
    ''' <summary>
    ''' The field name "FundRaisingFunctionInfo" is typed as IFundRaisingEventMaster, so the
    ''' property name and its type differ. Keep both as they stand when changing either.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingFunctionInfo() As IFundRaisingEventMaster Implements IFundRaisingEventRegistrantDetail.FundRaisingFunctionInfo
        Get
            Return Me.Getter(Of IFundRaisingEventMaster)("FundRaisingFunctionInfo")
        End Get
    End Property
    Public Overridable ReadOnly Property FundRaisingEventInfo() As IFundRaisingEventDetail Implements IFundRaisingEventRegistrantDetail.FundRaisingEventInfo
        Get
            Return Me.Getter(Of IFundRaisingEventDetail)("FundRaisingEventInfo")
        End Get
    End Property
    Public Overridable Property ParentOrderNumber() As String Implements IFundRaisingEventRegistrantDetail.ParentOrderNumber
        Get
            Return Me.Getter(Of String)("ParentOrderNumber")
        End Get
        Set(value As String)
            Me.Setter("ParentOrderNumber", value)
        End Set
    End Property
    Public Overridable Property InHonourOf() As String Implements IFundRaisingEventRegistrantDetail.InHonourOf
        Get
            Return Me.Getter(Of String)("InHonourOf")
        End Get
        Set(value As String)
            Me.Setter("InHonourOf", value)
        End Set
    End Property
    Public Overridable Property FundRaisingEventMasterId() As Long Implements IFundRaisingEventRegistrantDetail.FundRaisingEventMasterId
        Get
            Return Me.Getter(Of Long)("FundRaisingEventMasterId")
        End Get
        Set(value As Long)
            Me.Setter("FundRaisingEventMasterId", value)
        End Set
    End Property

    ''' <summary>
    ''' Builds the descriptors that data-binding code uses, for example to lay out grid columns for
    ''' this record type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Sets the display order of the 22 listed fields. The code fields are listed once, by
        ' their ICode name. Any bindable property not named here, such as a String code variant or
        ' an Info property if it is bindable, is placed after these 22.
        Dim props() As String = {"FundRaisingEventRegistrantDetailId", "FundRaisingEventRegistrantId", "FundRaisingEventProductId", "FundRaisingEventDetailId", "ParentFundRaisingEventRegistrantId", "RegistrantTypeCode", _
                        "ComponentFlag", "BilledFairMarketValue", "BilledAmount", "Quantity", "ParentOrderLineNumber", "WaitListFlag", _
                        "RegistrantRelationshipCode", "RegistrantClassCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", _
                        "ConcurrencyId", "ParentOrderNumber", "InHonourOf", "FundRaisingEventMasterId"}
        ' Only properties marked Bindable(True) are kept, so a property without that attribute
        ' never appears in the result, whatever this list says.
        Dim attrs() As Attribute = {New BindableAttribute(True)}
        ' Looks up the concrete API type registered for the interface, then reads its properties
        ' through the cache with the Bindable filter applied, so the result reflects the
        ' registered implementation rather than this class directly.
        Dim descriptors As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantDetail)), attrs)
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection. The named
        ' properties come first in array order and the rest follow alphabetically, so
        ' FundRaisingEventRegistrantDetailId is first and any unlisted bindable property comes
        ' after FundRaisingEventMasterId.
        Return descriptors.Sort(props)
    End Function

End Class
End Namespace
