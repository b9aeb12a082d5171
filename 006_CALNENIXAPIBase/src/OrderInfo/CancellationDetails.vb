' Holds a bindable, serializable list of ICancellationDetail entries behind the
' ICancellationDetails interface, where Dispose and Reset both just empty the list and Item gives
' bounds-checked read access.
Imports CALNENIX.API.Core
Imports CALNENIX.Exceptions

Namespace OrderInfo
<Serializable()>
<ComponentModel.ListBindable(True)>
<ComponentModel.Bindable(True)>
<ComponentModel.Category("CALNENIX")>
<ComponentModel.Description("Cancellation Details")>
Public Class CancellationDetails
	Inherits ComponentModel.BindingList(Of ICancellationDetail)
	Implements ICancellationDetails

	''' <summary>
	''' Only the entries are removed, so the list stays usable afterwards and a second call does
	''' nothing harmful.
	''' </summary>
	Public Sub Dispose() Implements ICancellationDetails.Dispose
		If Me.Items IsNot Nothing Then
			Me.Clear()
		End If
	End Sub

    Public Sub Reset() Implements ICancellationDetails.Reset
        Clear()
    End Sub

    Public Sub Add(oCancellationDetail As ICancellationDetail) Implements ICancellationDetails.Add
        ' Passing through BindingList lets bound controls get a ListChanged notice, and no check
        ' for duplicates or Nothing is made here.
        MyBase.Add(oCancellationDetail)
    End Sub

	Public ReadOnly Property Item(Index As Integer) As ICancellationDetail Implements ICancellationDetails.Item
		Get
			If Index >= 0 And Index < Count Then
				Return Items(Index)
			End If
			' Any index outside 0 to Count - 1, including every index on an empty list, raises a
			' fatal CalnenixException.
			Throw New CalnenixException("Invalid Index Specified.", CALNENIXExceptionSeverityLevel.FatalError)
		End Get
	End Property

End Class
End Namespace
