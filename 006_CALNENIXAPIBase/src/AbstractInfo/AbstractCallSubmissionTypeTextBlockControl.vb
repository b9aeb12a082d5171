' Adds behaviour to a text block control of an abstract call submission type, on top of its
' generated base. Whenever defaults are applied or the block type code changes, the block sequence
' is recomputed from the sibling blocks held in the same container. Validation adds required-field
' checks and a heading check, all driven by the answer type code.
Option Strict On
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Generated
Imports SharedInterfaces = CALNENIX.API.Interfaces

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractCallSubmissionTypeTextBlockControl
	Inherits Generated.AbstractInfo.AbstractCallSubmissionTypeTextBlockControl

#Region " Constructors "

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

#End Region

	'-----------------------------------------------------------------------------
	'/ <summary>
	'/ Propertyname: BlockTypeCode
	'/   DataType:   ICode
	'/ </summary>
	Public Overrides Property BlockTypeCode() As ICode
		Get
			Return MyBase.BlockTypeCode
		End Get
		Set(ByVal value As ICode)
			MyBase.BlockTypeCode = value
			' Renumbers on every type change, so a block moved to another type gets a sequence
			' taken from that type's blocks instead of keeping its old one.
			BlockSequence = GetNextBlockSequence()
		End Set
	End Property

	Public Overrides Sub SetDefaults()
		MyBase.SetDefaults()

		BlockSequence = GetNextBlockSequence()
	End Sub

	Public Overrides Sub Validate()
		MyBase.Validate()
		' Each Assert raises its issue when its condition holds: a YES_NO or DROP_DOWN answer type
		' with no default answer code here, and with no answer code in the next check.
		RequiredPropertyIssue.Assert(
			((String.Equals(Me.AnswerTypeCode.Code, "YES_NO")) OrElse (String.Equals(Me.AnswerTypeCode.Code, "DROP_DOWN"))) AndAlso (DefaultTextBlockAnswerCode Is Nothing),
			Me, "DefaultTextBlockAnswerCode")

		RequiredPropertyIssue.Assert(
			((String.Equals(Me.AnswerTypeCode.Code, "YES_NO")) OrElse (String.Equals(Me.AnswerTypeCode.Code, "DROP_DOWN"))) AndAlso (TextBlockAnswerCode Is Nothing),
			Me, "TextBlockAnswerCode")

		' A HEADING block may not be flagged as requiring an answer.
		InvalidAnswerRequiredFlagIssue.Assert((String.Equals(Me.AnswerTypeCode.Code, "HEADING")) AndAlso (Me.AnswerRequiredFlag = True), Me)
	End Sub

	Private Function GetNextBlockSequence() As Int32
		Dim oList As List(Of IBusinessObject)
		' Two sort keys at indices 0 and 1, block sequence then block type code, both ascending.
		Dim oSorts(1) As ISortPropertyInfo

		oSorts(1) = New SortPropertyInfo("BlockTypeCode", CALNENIX.Enumerations.SortDirection.Ascending)
		oSorts(0) = New SortPropertyInfo("BlockSequence", CALNENIX.Enumerations.SortDirection.Ascending)

		oList = Container.GetSortedList(oSorts)
		' With no list, a single entry or a blank type code, the loop is skipped and 1 is
		' returned.
		If (oList IsNot Nothing) AndAlso (oList.Count > 1) AndAlso (BlockTypeCodeString.Length > 0) Then
			For oIndex As Int32 = 0 To oList.Count - 1
				Dim oLastBlock As IAbstractCallSubmissionTypeTextBlockControl = DirectCast(oList(oIndex), IAbstractCallSubmissionTypeTextBlockControl)
				' Takes the first other block of the same type in sort order, skipping this object
				' by its unique key; for example, another block of type X with sequence 3 gives 4.
				If (Common.Utilities.StringsEqual(oLastBlock.BlockTypeCodeString, BlockTypeCodeString)) AndAlso (Not Common.Utilities.StringsEqual(oList(oIndex).UniqueKey, UniqueKey)) Then
					Return oLastBlock.BlockSequence + 1
				End If
			Next
		End If

		Return 1
	End Function

End Class
End Namespace
