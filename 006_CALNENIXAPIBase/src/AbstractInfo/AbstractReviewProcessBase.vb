' Extends a generated review process record with two rules. The author notification id is required
' exactly when the notify-author flag is set, and new records are numbered after the highest
' existing review process sequence in their container. The required rule is applied again in the
' flag setter, after a row is built and after a fill, so it holds however the flag got its value.
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Generated
Imports SharedInterfaces = CALNENIX.API.Interfaces
Imports CALNENIX.API.Interfaces
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CALNENIX.Common

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractReviewProcessBase
	Inherits Generated.AbstractInfo.AbstractReviewProcessBase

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
	'/ <remarks>Overrides the generated version, used to set AuthorNotificationServiceNotificationId required.</remarks>
	Public Overrides Property NotifyAuthorFlag() As Boolean
		Get
			Return MyBase.NotifyAuthorFlag()
		End Get
		Set(ByVal value As Boolean)
			MyBase.NotifyAuthorFlag = value

			' Reads back the stored flag, so the requirement follows the value the base actually
			' kept.
			Required("AuthorNotificationServiceNotificationId") = NotifyAuthorFlag
		End Set
	End Property

	Protected Overrides Sub BuildRow()
		MyBase.BuildRow()

		Required("AuthorNotificationServiceNotificationId") = NotifyAuthorFlag
	End Sub

	Public Overrides Sub SetDefaults()
		MyBase.SetDefaults()

		ReviewProcessSequence = GetNextReviewProcessSequence()
	End Sub

	Public Overrides Sub OnFillComplete()
		Dim oOriginalChangeNotificationChangeState As Boolean

		oOriginalChangeNotificationChangeState = DisableNotifyPropertyChange

		' Notifications stay off while the base finishes the fill and the requirement is set. The
		' caller's earlier setting is restored afterwards rather than forced back on.
		DisableNotifyPropertyChange = True
		MyBase.OnFillComplete()

		'Set Required
		Required("AuthorNotificationServiceNotificationId") = NotifyAuthorFlag
		DisableNotifyPropertyChange = oOriginalChangeNotificationChangeState
	End Sub

	Private Function GetNextReviewProcessSequence() As Integer
		Dim oList As List(Of IBusinessObject)

		' Descending order puts the highest sequence first; for example, sequences 3, 2 and 1 give
		' the new record 4.
		oList = Container.GetSortedList("ReviewProcessSequence", ListSortDirection.Descending)
		' If the list has at most one entry, or this object already sorts first, the result is 1.
		If (oList IsNot Nothing) AndAlso (oList.Count > 1) AndAlso (Not Utilities.StringsEqual(oList(0).UniqueKey, UniqueKey)) Then
			Dim oLastBlock As IAbstractReviewProcessBase = DirectCast(oList(0), IAbstractReviewProcessBase)
			Return oLastBlock.ReviewProcessSequence + 1
		End If

		Return 1

	End Function

End Class
End Namespace
