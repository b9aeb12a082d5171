Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core

Namespace TranscriptInfo
''' <summary>
''' One TRN_EXAM_CE record. Values are read and written through Getter and Setter by property name,
''' so each name must match a Name in the collection's schema.
''' </summary>
<Serializable()> _
<Description("Transcript Exam CE")> _
Public Class TranscriptExamCE
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE

#Region " Class Setup Data "

#Region " Base Class Shadowed Properties "

    ''' <summary>
    ''' Ties this item to TranscriptExamCEs, the type that defines its schema.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(TranscriptExamCEs)
        End Get
    End Property
#End Region

#End Region

#Region " Constructors "

    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

        ' Passes no DataRow, so the item starts with no loaded row.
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

#Region " Public Members "

    '-----------------------------------------
    'Add the 'OrganizationId' member
    'begin property OrganizationId

    '''<summary>
    ''' This value property displays the organization ID.
    '''</summary>
    <Description("This value property displays the organization ID.")> _
    Public Overridable Property OrganizationId() As System.String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.OrganizationId
        Get
            ' The "OrganizationId" string must match the schema Name exactly. Renaming either one
            ' breaks the mapping.
            Return CType(Me.Getter("OrganizationId"), System.String)
        End Get
        Set(ByVal Value As System.String)
            Me.Setter("OrganizationId", Value)
        End Set
    End Property
    'end property OrganizationId

    '-----------------------------------------
    'Add the 'OrganizationUnitId' member
    'begin property OrganizationUnitId

    '''<summary>
    ''' This value propety displays the Org Unit ID.
    '''</summary>
    <Description("This value propety displays the Org Unit ID.")> _
    Public Overridable Property OrganizationUnitId() As System.String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.OrganizationUnitId
        Get
            Return CType(Me.Getter("OrganizationUnitId"), System.String)
        End Get
        Set(ByVal Value As System.String)
            Me.Setter("OrganizationUnitId", Value)
        End Set
    End Property
    'end property OrganizationUnitId

    '-----------------------------------------
    'Add the 'ExamCode' member
    'begin property ExamCode

    Public Overridable Property ExamCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.ExamCode
        Get
            Return CType(Me.Getter("ExamCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("ExamCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Hidden from grids. It exposes ExamCode as plain text for string-based binding.
    ''' </summary>
    <Browsable(False)> _
    Public Property ExamCodeString() As String
        Get
            ' The second Getter argument requests the string form of the code instead of the ICode
            ' object.
            Return CType(Me.Getter("ExamCode", True), String)
        End Get
        Set(ByVal value As String)
            ' The text is resolved through the code list of the current ExamCode value, which
            ' supplies the list to look in.
            ExamCode = ExamCode.List(value).ToCodeObject
        End Set
    End Property
    'end property ExamCode

    '-----------------------------------------
    'Add the 'CECreditTypeCode' member
    'begin property CECreditTypeCode

    Public Overridable Property CECreditTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.CECreditTypeCode
        Get
            Return CType(Me.Getter("CECreditTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Me.Setter("CECreditTypeCode", Value)
        End Set
    End Property
    <Browsable(False)> _
    Public Property CECreditTypeCodeString() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.CECreditTypeCodeString
        Get
            Return CType(Me.Getter("CECreditTypeCode", True), String)
        End Get
        Set(ByVal value As String)
            ' Resolved the same way as ExamCodeString, through the current CECreditTypeCode's
            ' list.
            CECreditTypeCode = CECreditTypeCode.List(value).ToCodeObject
        End Set
    End Property
    'end property CECreditTypeCode

    '-----------------------------------------
    'Add the 'CECredits' member
    'begin property CECredits

    '''<summary>
    ''' This value property displays the CE credits.
    '''</summary>
    <Description("This value property displays the CE credits.")> _
    Public Overridable Property CECredits() As System.Decimal Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.CECredits
        Get
            Return CType(Me.Getter("CECredits"), System.Decimal)
        End Get
        Set(ByVal Value As System.Decimal)
            Me.Setter("CECredits", Value)
        End Set
    End Property
    'end property CECredits

    '-----------------------------------------
    'Add the 'AddedBy' member
    'begin property AddedBy

    '''<summary>
    ''' This value property displays the name of the person who added the record.
    '''</summary>
    <Description("This value property displays the name of the person who added the record.")> _
    Public Overridable ReadOnly Property AddedBy() As System.String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.AddedBy
        Get
            ' The audit fields and ConcurrencyId are read-only here. This class offers no way to
            ' assign them.
            Return CType(Me.Getter("AddedBy"), System.String)
        End Get
    End Property
    'end property AddedBy

    '-----------------------------------------
    'Add the 'AddedOn' member
    'begin property AddedOn

    '''<summary>
    ''' This value property displays the date the record was added.
    '''</summary>
    <Description("This value property displays the date the record was added.")> _
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.AddedOn
        Get
            Return CType(Me.Getter("AddedOn"), System.DateTime)
        End Get
    End Property
    'end property AddedOn

    '-----------------------------------------
    'Add the 'ChangedBy' member
    'begin property ChangedBy

    '''<summary>
    ''' This value property displays the name of the person who last modified the record.
    '''</summary>
    <Description("This value property displays the name of the person who last modified the record.")> _
    Public Overridable ReadOnly Property ChangedBy() As System.String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.ChangedBy
        Get
            Return CType(Me.Getter("ChangedBy"), System.String)
        End Get
    End Property
    'end property ChangedBy

    '-----------------------------------------
    'Add the 'ChangedOn' member
    'begin property ChangedOn

    '''<summary>
    ''' This value property displays the date the record was last modified.
    '''</summary>
    <Description("This value property displays the date the record was last modified.")> _
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.ChangedOn
        Get
            Return CType(Me.Getter("ChangedOn"), System.DateTime)
        End Get
    End Property
    'end property ChangedOn

    '-----------------------------------------
    'Add the 'ConcurrencyId' member
    'begin property ConcurrencyId

    '''<summary>
    ''' This value property displays the concurrency ID.
    '''</summary>
    <Description("This value property displays the concurrency ID.")> _
    Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCE.ConcurrencyId
        Get
            Return CType(Me.Getter("ConcurrencyId"), System.Int64)
        End Get
    End Property
    'end property ConcurrencyId

#End Region

#Region " Shared members "

    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' An upper bound of 9 gives 10 slots, indexes 0 to 9, one per property. Adding a property
        ' requires raising the bound.
        Dim colNames(9) As String
        colNames(0) = "OrganizationId"
        colNames(1) = "OrganizationUnitId"
        colNames(2) = "ExamCode"
        colNames(3) = "CECreditTypeCode"
        colNames(4) = "CECredits"
        colNames(5) = "AddedBy"
        colNames(6) = "AddedOn"
        colNames(7) = "ChangedBy"
        colNames(8) = "ChangedOn"
        colNames(9) = "ConcurrencyId"

        ' Only properties marked Bindable(True) are returned.
        Dim attr As Attribute() = New Attribute(0) {}
        attr(0) = New BindableAttribute(True)
        Dim col As System.ComponentModel.PropertyDescriptorCollection
        col = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamCE)), attr)

        ' Sort places the listed names first, in array order: key fields, then credits, then audit
        ' fields. Any other properties follow alphabetically.
        Return col.Sort(colNames)

    End Function

#End Region

End Class
End Namespace
