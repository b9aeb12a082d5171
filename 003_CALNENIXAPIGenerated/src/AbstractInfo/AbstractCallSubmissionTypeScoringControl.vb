' Represents one scoring-control record for an abstract call and submission type as a bindable
' business object, with every value stored in and read from the base BusinessObject through Getter
' and Setter under a column name. Typed properties convert the raw stored value with CLng, CStr,
' CBool, CDate or CType on each read. Three code-valued fields each have a paired String property
' that reads the same column and resolves a string back to a code object. Audit values come only
' from the stored data, since they expose no setter. The shared PropertyDescriptors function gives
' binding code a fixed column order.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AbstractInfo
    <Description("Abstract Call Submission Type Scoring Control"), [Serializable]>
    Public Class AbstractCallSubmissionTypeScoringControl
        Inherits BusinessObject
        Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl

        ' Default constructor
        Public Sub New()
            ' The parameterless form hands everything to the base constructor, so no container,
            ' row or schema is attached here.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaching to a container without data passes Nothing as the row, leaving the base to
        ''' supply an empty record.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Row is the data source that Getter and Setter work against for this instance.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor: the stored state is handed to the base as is, matching the
        ''' Serializable attribute on the class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Ties this item type to its collection type, so code that builds containers from
                ' an item can find AbstractCallSubmissionTypeScoringControls.
                Return GetType(AbstractCallSubmissionTypeScoringControls)
            End Get
        End Property

        ''' <summary>
        ''' RequiredAttribute treats a boxed Long or Boolean as present whatever its value, so on
        ''' the numeric and flag properties it only records intent, while on String properties a
        ''' null or blank value fails validation.
        ''' </summary>
        <Required>
        Public Overridable Property AbstractCallSubmissionTypeScoringControlId As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.AbstractCallSubmissionTypeScoringControlId
            Get
                ' If Getter yields Nothing, CLng turns it into 0, so an unset id reads as 0.
                Return CLng(Getter("AbstractCallSubmissionTypeScoringControlId"))
            End Get
            Set(ByVal Value As Long)
                Setter("AbstractCallSubmissionTypeScoringControlId", Value)
            End Set
        End Property

        <Required>
        Public Overridable Property OrganizationId As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        <Required>
        Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        <Required>
        Public Overridable Property AbstractCallCode As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.AbstractCallCode
            Get
                Return CStr(Getter("AbstractCallCode"))
            End Get
            Set(ByVal Value As String)
                Setter("AbstractCallCode", Value)
            End Set
        End Property

        <Required>
        Public Overridable Property SubmissionTypeCode As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.SubmissionTypeCode
            Get
                Return CStr(Getter("SubmissionTypeCode"))
            End Get
            Set(ByVal Value As String)
                Setter("SubmissionTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The code object and its String twin share the "AnswerTypeCode" column, so a change
        ''' through either is seen by the other.
        ''' </summary>
        Public Overridable Property AnswerTypeCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.AnswerTypeCode
            Get
                Return CType(Getter("AnswerTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AnswerTypeCode", Value)
            End Set
        End Property

        Public Property AnswerTypeCodeString As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.AnswerTypeCodeString
            Get
                ' The extra True argument to Getter is the only difference from the ICode getter,
                ' and the result is returned as a string.
                Return CStr(Getter("AnswerTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' The string is resolved through the List member of the code object currently
                ' held, and ToCodeObject's result is then stored through the ICode setter, so the
                ' property must already hold a code object before a string is assigned.
                AnswerTypeCode = AnswerTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        <Required>
        Public Overridable Property SubmissionScoringCriterionSequence As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.SubmissionScoringCriterionSequence
            Get
                ' The sequence is stored as an Integer, while the ids and MaxCharacterCount use
                ' Long.
                Return CInt(Getter("SubmissionScoringCriterionSequence"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SubmissionScoringCriterionSequence", Value)
            End Set
        End Property

        <Required>
        Public Overridable Property SubmissionScoringCriterionDescription As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.SubmissionScoringCriterionDescription
            Get
                Return CStr(Getter("SubmissionScoringCriterionDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("SubmissionScoringCriterionDescription", Value)
            End Set
        End Property

        Public Overridable Property ScoringCriterionCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.ScoringCriterionCode
            Get
                Return CType(Getter("ScoringCriterionCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ScoringCriterionCode", Value)
            End Set
        End Property

        Public Property ScoringCriterionCodeString As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.ScoringCriterionCodeString
            Get
                Return CStr(Getter("ScoringCriterionCode", True))
            End Get
            Set(ByVal Value As String)
                ' Same lookup pattern as AnswerTypeCodeString, here resolving against the current
                ' ScoringCriterionCode object.
                ScoringCriterionCode = ScoringCriterionCode.List(Value).ToCodeObject()
            End Set
        End Property

        <Required>
        Public Overridable Property AllowCommentsFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.AllowCommentsFlag
            Get
                ' If Getter yields Nothing, CBool turns it into False, so an unset flag reads as
                ' off.
                Return CBool(Getter("AllowCommentsFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllowCommentsFlag", Value)
            End Set
        End Property

        Public Overridable Property Comments As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.Comments
            Get
                ' CStr leaves Nothing as Nothing, so unset text comes back as Nothing rather than
                ' an empty string.
                Return CStr(Getter("Comments"))
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties implement IMetadata and have no setters, so their values can only
        ''' come from the underlying record.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As DateTime Implements IMetadata.AddedOn
            Get
                ' If Getter yields Nothing, CDate gives the default DateTime of 1 January of year
                ' 1.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy As String Implements IMetadata.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As DateTime Implements IMetadata.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IMetadata.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IMetadata.ConcurrencyId
            Get
                ' ConcurrencyId is read-only here, so this class never changes it itself.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Overridable Property ScoringAnswerCode As ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.ScoringAnswerCode
            Get
                Return CType(Getter("ScoringAnswerCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ScoringAnswerCode", Value)
            End Set
        End Property

        Public Property ScoringAnswerCodeString As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.ScoringAnswerCodeString
            Get
                Return CStr(Getter("ScoringAnswerCode", True))
            End Get
            Set(ByVal Value As String)
                ' Same lookup pattern as the other String twins, against the current
                ' ScoringAnswerCode object.
                ScoringAnswerCode = ScoringAnswerCode.List(Value).ToCodeObject()
            End Set
        End Property

        <Required>
        Public Overridable Property AnswerRequiredFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.AnswerRequiredFlag
            Get
                Return CBool(Getter("AnswerRequiredFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AnswerRequiredFlag", Value)
            End Set
        End Property

        <Required>
        Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.ActiveFlag
            Get
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        Public Overridable Property MaxCharacterCount As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.MaxCharacterCount
            Get
                ' Not marked Required, so unlike the flags above it may be left unset; a Nothing
                ' value reads as 0 through CLng.
                Return CLng(Getter("MaxCharacterCount"))
            End Get
            Set(ByVal Value As Long)
                Setter("MaxCharacterCount", Value)
            End Set
        End Property

        Public Overridable Property AllowMultipleAnswersFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl.AllowMultipleAnswersFlag
            Get
                Return CBool(Getter("AllowMultipleAnswersFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllowMultipleAnswersFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' Shadows hides the base class's shared PropertyDescriptors, so callers get this list only
        ''' when they name this type.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' This array fixes the binding order, with the key and ownership columns first and the
            ' audit columns in the middle. For example, "AnswerTypeCode" sits sixth, so a bound
            ' grid shows it in that position.
            Dim props() As String = {"AbstractCallSubmissionTypeScoringControlId", "OrganizationId", "OrganizationUnitId", "AbstractCallCode", "SubmissionTypeCode", "AnswerTypeCode", "SubmissionScoringCriterionSequence", "SubmissionScoringCriterionDescription", "ScoringCriterionCode", "AllowCommentsFlag", "Comments", "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId", "ScoringAnswerCode", "AnswerRequiredFlag", "ActiveFlag", "MaxCharacterCount", "AllowMultipleAnswersFlag"}
            ' Only properties marked bindable are kept in the descriptor lookup.
            Dim attrs() As Attribute = {New BindableAttribute(True)}
            ' Descriptors are taken from the concrete API type that App maps to the interface, not
            ' from this class directly, and are looked up through App.TypeCache.
            Dim descriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl)), attrs)
            ' PropertyDescriptorCollection.Sort places the listed names first, in array order, and
            ' puts any other returned descriptors after them in the default order, returning a new
            ' collection.
            Return descriptors.Sort(props)
        End Function

    End Class
End Namespace
