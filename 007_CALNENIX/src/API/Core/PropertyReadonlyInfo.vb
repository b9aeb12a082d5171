' Holds two independent read-only flags, one for inserts and one for updates, both False until
' set. PropertyInfo creates one in each constructor, so a new property's IsReadOnly is not
' Nothing.
Imports CALNENIX.API.Core

Namespace API.Core

	<Serializable>
	<System.ComponentModel.ListBindable(True)>
	<System.ComponentModel.Bindable(True)>
	Friend Class PropertyReadonlyInfo
		Implements IPropertyReadonlyInfo

#Region "Private"

		Private _OnInsert As Boolean = False
		Private _OnUpdate As Boolean = False

#End Region

		Public Sub New()
		End Sub

		Public Property OnInsert() As Boolean Implements IPropertyReadonlyInfo.OnInsert
			Get
				Return _OnInsert
			End Get
			Set(ByVal Value As Boolean)
				_OnInsert = Value
			End Set
		End Property

		Public Property OnUpdate() As Boolean Implements IPropertyReadonlyInfo.OnUpdate
			Get
				Return _OnUpdate
			End Get
			Set(ByVal Value As Boolean)
				_OnUpdate = Value
			End Set
		End Property

	End Class
End Namespace
