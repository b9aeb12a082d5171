' Keeps a submission keyword's free-text Keyword and its KeywordCode in step with the keyword
' control code of the parent submission's submission type. Assigning KeywordCode copies its string
' into Keyword by briefly unlocking that field. SetDefaults and OnFillComplete both call
' SetTopicCodeFilter. It feeds the parent's call and submission-type codes into the KeywordCode
' list parameters, stores the control code, and switches which field is editable and whether
' KeywordCode is required, then refills the list. BuildRow reapplies the switches from the stored
' code.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace AbstractInfo

    ''' <summary>
    ''' This class provides a representation of the the <see cref="CALNENIX.API.Generated.AbstractInfo.IAbstractSubmissionKeyword">AbstractSubmissionKeyword</see> business object.
    ''' You can use properties of this class to read or write values to the database using the CSLA framework.
    ''' To call methods for this object, use the interface <see cref="AbstractInfo.IAbstractSubmissionKeyword">IAbstractSubmissionKeyword</see>.
    ''' </summary>
    <Serializable()> _
    Public Class AbstractSubmissionKeyword
        Inherits Generated.AbstractInfo.AbstractSubmissionKeyword
        ''' <summary>
        ''' Filled only by SetTopicCodeFilter when the parent's submission-type info is present, so
        ''' BuildRow's switches depend on whether that method has already run.
        ''' </summary>
        Private _ValidateKeywordControlCode As String = String.Empty

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

Public Overrides Property KeywordCode As ICode
    Get
        Return MyBase.KeywordCode
    End Get
    Set(Value As ICode)
        MyBase.KeywordCode = Value

        ' Keyword is unlocked only long enough to copy the chosen code's string, then locked
        ' again, so Keyword always mirrors the code set here.
        [ReadOnly]("Keyword") = False
        Keyword = KeywordCodeString
        [ReadOnly]("Keyword") = True
    End Set
End Property

Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Control code "NONE" leaves Keyword editable and KeywordCode locked and optional; any
            ' other stored value, for example a validating code, locks Keyword and makes
            ' KeywordCode editable and required.
            [ReadOnly]("Keyword") = Not Utilities.StringsEqual(_ValidateKeywordControlCode, "NONE")
            [ReadOnly]("KeywordCode") = Utilities.StringsEqual(_ValidateKeywordControlCode, "NONE")
            Required("KeywordCode") = Not Utilities.StringsEqual(_ValidateKeywordControlCode, "NONE")
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            SetTopicCodeFilter()
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetTopicCodeFilter()
        End Sub

        ''' <summary>
        ''' Does nothing without a parent submission; otherwise parameterises the KeywordCode lookup
        ''' so the code list matches the parent's call and submission type.
        ''' </summary>
        Private Sub SetTopicCodeFilter()
            If Not AbstractSubmissionInfo Is Nothing Then

                CType(Schema.Item("KeywordCode"), CodePropertyInfo).Parameters("AbstractCallCode").Value = AbstractSubmissionInfo.AbstractCallCode
                CType(Schema.Item("KeywordCode"), CodePropertyInfo).Parameters("SubmissionTypeCode").Value = AbstractSubmissionInfo.SubmissionTypeCode
                If Not AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo Is Nothing Then
                    _ValidateKeywordControlCode = AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ValidateKeywordControlCodeString
                    [ReadOnly]("Keyword") = Not Utilities.StringsEqual(_ValidateKeywordControlCode, "NONE")
                    [ReadOnly]("KeywordCode") = Utilities.StringsEqual(_ValidateKeywordControlCode, "NONE")
                    Required("KeywordCode") = Not Utilities.StringsEqual(_ValidateKeywordControlCode, "NONE")
                    CType(Schema.Item("KeywordCode"), CodePropertyInfo).Parameters("ValidateControlCode").Value = _ValidateKeywordControlCode
                    CType(Schema.Item("KeywordCode"), CodePropertyInfo).Parameters("ValidationCode").Value = AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ValidationKeywordCodeString
                End If
                ' The list is refilled even when the submission-type info is missing, in which
                ' case only the call and submission-type parameters have been updated.
                KeywordCode.FillList()


            End If
        End Sub

    End Class

End Namespace
