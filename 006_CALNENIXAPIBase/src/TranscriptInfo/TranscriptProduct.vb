' Controls which transcript product fields can be edited, based on the parent product's type code.
' BuildRow applies the rule to new rows and OnFillComplete applies it to loaded ones. Each acts
' only when a parent product is present.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Common


Namespace TranscriptInfo
<Serializable()> _
Public Class TranscriptProduct
  Inherits Generated.TranscriptInfo.TranscriptProduct

#Region " Initialization "
	<DebuggerNonUserCode()> _
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub
#End Region

#Region " Business Methods "
	Protected Overrides Sub BuildRow()
		MyBase.BuildRow()
		If ParentObject IsNot Nothing Then
			' OfficialTranscriptLimit can be edited only for PRINTED TRANSCRIPT and SUBSCRIPTION
			' types. A SUBSCRIPTION also unlocks TimeLimitOnService and starts it at 12.
			[ReadOnly]("OfficialTranscriptLimit") = Not StringInArr(CType(ParentObject, API.ProductInfo.IProduct).ProductTypeCodeString, "PRINTED TRANSCRIPT", "SUBSCRIPTION")
			If StringsEqual(CType(ParentObject, API.ProductInfo.IProduct).ProductTypeCodeString, "SUBSCRIPTION") Then
				[ReadOnly]("TimeLimitOnService") = False
				TimeLimitOnService = 12
			End If
		End If
	End Sub

  Public Overrides Sub OnFillComplete()
    MyBase.OnFillComplete()
    If ParentObject IsNot Nothing Then
      [ReadOnly]("OfficialTranscriptLimit") = Not StringInArr(CType(ParentObject, API.ProductInfo.IProduct).ProductTypeCodeString, "PRINTED TRANSCRIPT", "SUBSCRIPTION")
      ' Unlike BuildRow, loaded rows keep their stored TimeLimitOnService. The field is locked for
      ' every type except SUBSCRIPTION.
      [ReadOnly]("TimeLimitOnService") = Not StringsEqual(CType(ParentObject, API.ProductInfo.IProduct).ProductTypeCodeString, "SUBSCRIPTION")
    End If
  End Sub


#End Region

End Class
End Namespace
