' Nominee condition whose description, type and sort order come from the linked program condition.
' When no program condition is linked, it falls back to empty text or 0. It also records who
' validated the condition and when.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace AwardInfo
<Serializable()> Public Class AwardNomineeCondition
    Inherits Global.CALNENIX.API.Generated.AwardInfo.AwardNomineeCondition

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region
#Region " Properties "

    Public Overrides ReadOnly Property ConditionDescription As String
        Get
            If ProgramCondition Is Nothing Then
                Return String.Empty
            Else
                Return ProgramCondition.Description
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property ConditionTypeCodeString() As String
        Get
            If ProgramCondition Is Nothing Then
                Return String.Empty
            Else
                Return ProgramCondition.ConditionTypeCodeString
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property SortOrder As Integer
        Get
            ' An unlinked condition reports a sort order of 0.
            If ProgramCondition Is Nothing Then
                Return 0
            Else
                Return ProgramCondition.SortOrder
            End If
        End Get
    End Property
    Public Overrides Property ValidatedFlag() As Boolean
        Get
            Return MyBase.ValidatedFlag
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change has any effect. Setting the flag records the operator alias and
            ' the server time. Clearing it on a new row blanks both fields (ValidationDate becomes
            ' Date.MinValue). Clearing it on a saved row restores the originally loaded values, so
            ' an unsaved validation is undone without erasing the stored one.
            If MyBase.ValidatedFlag <> value Then
                MyBase.ValidatedFlag = value
                If MyBase.ValidatedFlag Then
                    ValidatedBy = AddModOperatorAlias
                    ValidationDate = [Global].ServerDateTime
                Else
                    If Me.IsNewObjectFlag Then
                        ValidatedBy = String.Empty
                        ValidationDate = Date.MinValue
                    Else
                        ValidatedBy = CStr(GetOriginalPropertyValue("ValidatedBy"))
                        ValidationDate = CDate(GetOriginalPropertyValue("ValidationDate"))
                    End If
                End If
            End If
        End Set
    End Property

#End Region
End Class
End Namespace
