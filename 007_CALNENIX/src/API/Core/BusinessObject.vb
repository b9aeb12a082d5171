Imports System.Text
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports CALNENIX.Common
Imports System.Reflection
Imports CALNENIX.SqlObjects
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core.Validation
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.Xml
Imports System.Xml.Schema
Imports CALNENIX.API.Core

Namespace API.Core

	<Serializable(), Bindable(True), ListBindable(True)>
	Public Class BusinessObject
		Implements INotifyPropertyChanged, IXmlSerializable, IBusinessObject, IComparable, ISerializable

		''' <summary>
		''' Container collection
		''' </summary>
		''' <remarks></remarks>
		Private _Container As IBusinessObjectCollection

		''' <summary>
		''' Schema
		''' </summary>
		''' <remarks></remarks>
		Private _Schema As ISchema

		''' <summary>
		''' DataRow object. 
		''' </summary>
		''' <remarks></remarks>

		<NonSerialized()> Private _Row As DataRow

		''' <summary>
		''' Child collections
		''' </summary>
		''' <remarks></remarks>
		Private _Children As ChildItems(Of ChildItem)

		Private _Structures As Hashtable
		Private _Fetched As Boolean
		Private _SyncRoot As Object = New Object()
		''' <summary>
		''' Stores object level validation issues
		''' </summary>
		''' <remarks></remarks>
		Private _ValidationIssues As IssuesCollection

		''' <summary>
		''' Stores property level object level validation issues
		''' </summary>
		''' <remarks></remarks>
		<CLSCompliant(False)> Protected _UniqueObjectProperties As Hashtable

		Private _DuplicateObjectCheckEnabled As Boolean

		Private _DynamicReadOnlyProperties As Hashtable

		Private Shared _globalObjectCounter As Integer = 0
		''' <summary>
		''' Interlocked gives each instance a distinct id across threads. CallBuildRow uses it to
		''' find the object's index in its container.
		''' </summary>
		Private val_ObjectUniqueId As Integer = Threading.Interlocked.Increment(_globalObjectCounter)

		Private _GuiD As String

#Region " Constructor "

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		End Sub

		Public Sub New()
			_Children = New ChildItems(Of ChildItem)()
			_Structures = New Hashtable()
			_UniqueObjectProperties = New Hashtable()
		End Sub

		''' <summary>
		''' Creates an instance of the class and allocates space to all of it 3 collections.
		''' </summary>
		''' <param name="Container">Collection containig this object</param>
		''' <remarks></remarks>

		Public Sub New(ByVal Container As IBusinessObjectCollection, Optional ByVal Row As DataRow = Nothing)

			Me.New()
			_Container = Container
			_Schema = _Container.Schema

			If Row Is Nothing Then
				BuildDataRow()
			Else
				' A passed row already in the container table is used as is. Otherwise its values
				' are brought into the table, and _Row ends up pointing at the table's copy, not
				' at the row that was passed in.
				If Container.Table.Rows.IndexOf(Row) > -1 Then
					'row is already inside the table. So there was a call to newRow 
					_Row = Row
				Else
					' Rows.Find needs a primary key on the table. When the table has none, it is
					' built from the schema key columns in schema order, which matches the order
					' GetPrimaryKeyValues returns.
					If Container.Table.PrimaryKey.Length = 0 Then
						Dim oPrimaryKey(Container.Schema.PrimaryKey.Count - 1) As DataColumn
						Dim i As Integer = 0
						For Each oProp As IPropertyInfo In Container.Schema.PrimaryKey
							oPrimaryKey(i) = Container.Table.Columns(DirectCast(oProp, IValuePropertyInfo).ColumnName.ToUpper)
							i = i + 1
						Next
						Container.Table.PrimaryKey = oPrimaryKey
					End If

					' If a row with the same key values is already in the table, that row is
					' overwritten rather than a second one being added. Going through a clone lets
					' ImportRow run against a table with no key clash. A schema without key columns
					' (some view schemas) has nothing to match on, so its row is always added.
					If Container.Table.PrimaryKey.Length > 0 AndAlso Container.Table.Rows.Find(Me.GetPrimaryKeyValues(Row)) IsNot Nothing Then
						Dim oTemp As DataTable = Container.Table.Clone()
						oTemp.ImportRow(Row)
						' LoadOption.OverwriteChanges replaces both the current and the original
						' values of the existing row, so the row is left Unchanged with the
						' incoming data.
						_Row = Container.Table.LoadDataRow(oTemp.Rows(0).ItemArray, LoadOption.OverwriteChanges)
					Else
						'only inserting the row in the table, the row is not detached from its parent
						Container.Table.ImportRow(Row)
						' ImportRow appends its copy at the end of the table, so the last row is
						' the one just imported. The passed row stays in its own table.
						_Row = Container.Table.Rows(Container.Table.Rows.Count - 1)
					End If
				End If

			End If

		End Sub

		''' <summary>
		''' Creates an instance of the class and allocates space to all of it 3 collections.
		''' </summary>
		''' <param name="Schema">Schema definition</param>
		''' <remarks></remarks>
		Public Sub New(ByVal Schema As ISchema)

			Me.New()
			_Schema = Schema
			BuildDataRow()

		End Sub

#End Region

#Region " Properties & References "

		Public Property SerializedName As String

		''' <summary>
		''' Return the Parent object from Container
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Browsable(False), Bindable(False)>
		Public ReadOnly Property ParentObject() As IBusinessObject Implements IBusinessObject.ParentObject
			Get
				If Me._Container Is Nothing Then
					Return Nothing
				End If
				Return Me._Container.ParentObject
			End Get
		End Property

		''' <summary>
		''' If this object belongs to hierarchy, this is the top most object in the hierarchy.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Browsable(False), Bindable(False)>
		Public ReadOnly Property RootObject() As IBusinessObject Implements IBusinessObject.RootObject
			Get
				' Walks up through parent objects. An object with no container, or a container
				' with no parent, is its own root.
				If _Container Is Nothing Then
					Return Me
				ElseIf _Container.ParentObject Is Nothing Then
					Return Me
				Else
					Return _Container.ParentObject.RootObject
				End If
			End Get
		End Property


		''' <summary>
		''' Get or sets the Container of this object
		''' If object is newly created and no owner is set yet, sets the owner.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Browsable(False), Bindable(False)>
		Public Property Container() As IBusinessObjectCollection Implements IBusinessObject.Container
			Get
				Return Me._Container
			End Get
			Set(ByVal Value As IBusinessObjectCollection)
				' Setting a different container adopts its schema and copies every join key value
				' from the new parent, overwriting any existing value.
				If Me._Container Is Nothing OrElse Me._Container IsNot Value Then
					Me._Container = Value
					Me._Schema = Me._Container.Schema
					If Me._Container.ParentObject IsNot Nothing Then
						For Each oPair As RelationshipPair In _Container.Relationship
							If oPair.IsJoinKey Then
								'set value without mentioning flag, so that value propogates irrespective of its old value
								SetPropertyValue(oPair.TargetProperty, Me._Container.ParentObject.SourceRow(oPair.SourceProperty.ColumnName))
							End If
						Next
					End If
				End If
			End Set
		End Property

		Public Overridable Property IsNewObjectFlag() As Boolean Implements IBusinessObject.IsNewObjectFlag
			Get
				Return _IsNewObjectFlag
			End Get
			Set(ByVal Value As Boolean)
				' The Added state is written only when the row's table has an _ObjectState column.
				_IsNewObjectFlag = Value
				'check if source row table has _ObjectState column. this is true for table(not for views)
				If Value AndAlso SourceRow.Table.Columns.Contains("_ObjectState") Then
					SetObjectState(BusinessObjectState.Added)
				End If

			End Set
		End Property

		Public Overridable ReadOnly Property ContainerType() As Type Implements IBusinessObject.ContainerType
			Get
				Return GetType(BusinessObjectCollection)
			End Get
		End Property

		<Browsable(False), Bindable(False)>
		Public ReadOnly Property Children() As ChildItems(Of ChildItem) Implements IBusinessObject.Children
			Get
				Return Me._Children
			End Get
		End Property

		''' <summary>
		''' Gets or sets the current Schema in the collection
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Browsable(False), Bindable(False)>
		Public Property Schema() As ISchema Implements IBusinessObject.Schema
			Get
				Return Me._Schema
			End Get
			Set(ByVal Value As ISchema)
				' The schema can be assigned only once, and only while there is no container.
				If _Container Is Nothing AndAlso _Schema Is Nothing Then
					Me._Schema = Value
				End If
			End Set
		End Property

		''' <summary>
		''' Holds the object image of this Object
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Browsable(False), Bindable(False)>
		Public Property SourceRow() As DataRow Implements IBusinessObject.SourceRow
			Get
				Return Me._Row
			End Get
			Set(ByVal Value As DataRow)
				Me._Row = Value
			End Set
		End Property

		Public ReadOnly Property ValidationIssues() As IIssuesCollection Implements IBusinessObject.ValidationIssues
			Get
				' With a container, the object shares the container's issue collection, so every
				' sibling's issues live in one place. ValidationIssuesForMe filters them by GUID.
				If _ValidationIssues Is Nothing Then
					If _Container Is Nothing Then
						_ValidationIssues = New IssuesCollection()
					Else
						_ValidationIssues = CType(_Container.ValidationIssues, IssuesCollection)
					End If
				End If

				Return _ValidationIssues

			End Get
		End Property

		''' <summary>
		''' Returns the All Validation issues for this Object alone.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public ReadOnly Property ValidationIssuesForMe() As IIssuesCollection Implements IBusinessObject.ValidationIssuesForMe
			Get

				' Built as a fresh collection with events off, so adding to it does not raise
				' issue events a second time.
				Dim oReturnIssues As New IssuesCollection()
				oReturnIssues.TriggerValidationIssueEvent = False

				For Each oIssue As IIssue In Me.ValidationIssues
					If oIssue.ParentGuid = Guid Then oReturnIssues.Add(oIssue)
				Next

				Return oReturnIssues

			End Get
		End Property

		''' <summary>
		''' Only for Serialization purpose. (Note this property should be serialized only if Serialization context is in effect.)
		''' ValidationIssues Collections accsesses this to build serialization on client side.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Guid() As String Implements IBusinessObject.Guid
			Get
				'Guid property is created automatically in the field properties if the flag is set in the Design document.
				If String.IsNullOrEmpty(CType(_Row("_GUID"), String)) Then
					' A GUID generated for an Unchanged row is committed with AcceptChanges, so
					' reading the GUID never makes the object look modified. Added or Modified
					' rows are left pending as they were.
					If _Row.RowState = DataRowState.Unchanged Then
						_Row("_GUID") = System.Guid.NewGuid.ToString("N")
						_Row.AcceptChanges()
					Else
						_Row("_GUID") = System.Guid.NewGuid.ToString("N")
					End If
				End If
				Return CType(_Row("_GUID"), String)

			End Get
			Set(ByVal Value As String)
				' Issues already filed under the old GUID are moved to the new one before it is
				' stored, so ValidationIssuesForMe still finds them.
				PropagateNewGuid(CType(_Row("_GUID"), String), Value)
				'When temp keys are assigned, BO object state should not change to modified
				If _Row.RowState = DataRowState.Unchanged Then
					_Row("_GUID") = Value
					_Row.AcceptChanges()
				Else
					_Row("_GUID") = Value
				End If
			End Set
		End Property


		Public Property ClonedObjectHashCode() As Integer Implements IBusinessObject.ClonedObjectHashCode
			Get
				Return _ClonedObjectHashCode
			End Get
			Set(ByVal Value As Integer)
				_ClonedObjectHashCode = Value
			End Set
		End Property


		Public Property DuplicateObjectCheckEnabled() As Boolean Implements IBusinessObject.DuplicateObjectCheckEnabled

			Get
				Return _DuplicateObjectCheckEnabled
			End Get
			Set(ByVal Value As Boolean)

			End Set
		End Property

		''' <summary>
		''' Whether the object and all it children has been saved with all key values as temporary values
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		<Browsable(False), Bindable(False)>
		Public ReadOnly Property HasTemporaryKey() As Boolean Implements IBusinessObject.HasTemporaryKey
			Get
				Return CType(_Row("_HasTemporaryKey"), Boolean)
			End Get
		End Property

		Private ReadOnly Property DynamicReadOnlyProperties() As Hashtable
			Get
				If _DynamicReadOnlyProperties Is Nothing Then _DynamicReadOnlyProperties = New Hashtable
				Return _DynamicReadOnlyProperties
			End Get
		End Property

		Public ReadOnly Property ObjectUniqueId() As Integer Implements IBusinessObject.ObjectUniqueId
			Get
				Return val_ObjectUniqueId
			End Get
		End Property

		Private _DynamicRequiredProperties As Hashtable
		Private ReadOnly Property DynamicRequiredProperties() As Hashtable
			Get
				If _DynamicRequiredProperties Is Nothing Then _DynamicRequiredProperties = New Hashtable
				Return _DynamicRequiredProperties
			End Get
		End Property


#Region " Deferred Data Load Flags "


		''' <summary>
		''' Holds which level of properties has been filled
		''' </summary>
		''' <param name="priority"></param>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Protected Friend Overloads ReadOnly Property IsIncrementalLevelFilled(ByVal priority As DatabasePropertyLoadPriority) As Boolean
			Get
				Select Case priority
					Case DatabasePropertyLoadPriority.Primary
						Return Me.IsLevelOneFilled
					Case DatabasePropertyLoadPriority.Secondary
						Return Me.IsLevelTwoFilled
					Case DatabasePropertyLoadPriority.Tertiary
						Return Me.IsLevelThreeFilled
					Case Else
						Return False
				End Select
			End Get
		End Property

		Protected Friend ReadOnly Property IsLevelOneFilled() As Boolean
			Get
				' A level counts as filled only when its column exists, is not null and equals 1.
				' Views without these columns always read as not filled.
				If Me._Row.Table.Columns.Contains("_FilledLevelOne") AndAlso Not _Row.IsNull("_FilledLevelOne") AndAlso _Row("_FilledLevelOne") = 1 Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property

		Protected Friend ReadOnly Property IsLevelTwoFilled() As Boolean
			Get
				If Me._Row.Table.Columns.Contains("_FilledLevelTwo") AndAlso Not _Row.IsNull("_FilledLevelTwo") AndAlso _Row("_FilledLevelTwo") = 1 Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property

		Protected Friend ReadOnly Property IsLevelThreeFilled() As Boolean
			Get
				If Me._Row.Table.Columns.Contains("_FilledLevelThree") AndAlso Not _Row.IsNull("_FilledLevelThree") AndAlso _Row("_FilledLevelThree") = 1 Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property

#End Region
#End Region

		Private Function DoesParentUniqueKeyExists(ByVal Key As String) As Boolean

			' An all-null parent key is just separators, for example "||". Once the pipes are
			' removed, only blank text is left, which counts as no key.
			Key = Key.Replace("|", "")
			If Key.Trim().Length > 0 Then
				Return True
			End If

			Return False
		End Function

#Region "Properties & References for Code Fields"

		''' <summary>
		''' This holds copy of a Codes for faster operations.
		''' </summary>
		''' <param name="oProperty"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Function GetCodeInfo(ByVal oProperty As ICodePropertyInfo) As ICode Implements IBusinessObject.GetCodeInfo

			Dim Values(2) As Object
			Dim MyCode As ICode
			Dim key As String = oProperty.Name
			Dim oPropertyInfo As ICodePropertyInfo = oProperty
			' Code objects are built by reflection with a (row, column, owner) constructor and
			' cached per property name. Later calls reuse the cached instance.
			MyCode = CType(Me._Structures(key), ICode)

			If MyCode Is Nothing Then
				'Lazy Initialize Code Class
				Values(0) = _Row
				Values(1) = oProperty.ColumnName
				Values(2) = Me
				MyCode = CType(oPropertyInfo.Type.Assembly.CreateInstance(oPropertyInfo.Type.FullName, False, _
				  Reflection.BindingFlags.CreateInstance, Nothing, Values, Nothing, Nothing), ICode)

				For Each oCodeParameter As ICodeParameter In oPropertyInfo.Parameters
					MyCode.Parameters.Add(oCodeParameter)
				Next

				' Double-checked under _SyncRoot, so when two threads build a code at the same
				' time only the first one is stored.
				If Me._Structures.Item(key) Is Nothing Then
					SyncLock _SyncRoot
						If Me._Structures.Item(key) Is Nothing Then
							Me._Structures.Add(key, MyCode)
						End If
					End SyncLock
				End If
			End If

			oPropertyInfo = Nothing
			Return MyCode
		End Function

		Private Function ToSQLType(ByVal TargetType As Type, ByVal Value As Object) As Object
			'This function is used to convert value from API Type to SQL type

			Select Case TargetType.Name
				Case "String"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return ""
					Return CType(Value, String)
				Case "Boolean"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return False

					' A Boolean becomes "Y" or "N" for the database. A non-Boolean is read as
					' text, where Y, TRUE, YES, T or 1 (any case) gives True and anything else
					' gives False.
					If Value.GetType() Is TargetType Then
						If CType(Value, Boolean) Then
							Return "Y"
						Else
							Return "N"
						End If
					Else
						Select Case CType(Value, String).ToUpper()
							Case "Y", "TRUE", "YES", "T", "1"
								Return True
							Case Else
								Return False
						End Select
					End If
				Case "Integer", "Int16", "Int32"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return 0

					If Global.CALNENIX.Common.Functions.IsNumeric(Value) Then
						Return CType(Value, Integer)
					Else
						Return 0
					End If


				Case "Long", "Int64"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return 0

					If Global.CALNENIX.Common.Functions.IsNumeric(Value) Then
						Return CType(Value, Long)
					Else
						Return 0
					End If

				Case "Decimal"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return 0

					If Functions.IsNumeric(Value) Then
						Return CDec(Value)
					Else
						Return 0
					End If

				Case "Date", "DateTime"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return Nothing
					If Functions.IsDate(Value) Then
						Return DateTime.Parse(CStr(Value))
					Else
						Return Nothing
					End If
				Case "ICode"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return ""
					Return CType(Value, ICode).Code
				Case Else
					Return Value
			End Select

		End Function

		Private Function ToAPIType(ByVal TargetType As Type, ByVal Value As Object) As Object
			Select Case TargetType.Name
				Case "String"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return ""
					Return CType(Value, String)
				Case "Boolean"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return False

					If Value.GetType() Is TargetType Then
						Return Value
					Else
						Select Case CType(Value, String).ToUpper()
							Case "Y", "TRUE", "YES", "T", "1"
								Return True
							Case Else
								Return False
						End Select
					End If
				Case "Integer", "Int16", "Int32"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return 0

					If Global.CALNENIX.Common.Functions.IsNumeric(Value) Then
						Return CType(Value, Integer)
					Else
						Return 0
					End If
				Case "Long", "Int64"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return 0

					If Global.CALNENIX.Common.Functions.IsNumeric(Value) Then
						Return CType(Value, Long)
					Else
						Return 0
					End If

				Case "Decimal"
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return 0

					If Functions.IsNumeric(Value) Then
						Return CDec(Value)
					Else
						Return 0
					End If
				Case "Date", "DateTime"
					' A missing or unparsable date becomes the server's current time, not a null.
					If Value Is Nothing OrElse Value Is DBNull.Value Then Return [Global].App.ServerDateTime
					If Functions.IsDate(Value) Then
						Return CDate(Value)
					Else
						Return [Global].App.ServerDateTime
					End If
				Case "ICode"
					If TypeOf Value Is ICode Then
						Return Value
					Else
						' Code values are wrapped in a Code. Null becomes an empty code.
						If Value Is Nothing OrElse Value Is DBNull.Value Then Return New Code("")
						Return New Code(Value.ToString)
					End If
				Case Else
					Return Value
			End Select
		End Function

		''' <summary>
		''' Returns back instance of the corresponding code class based on code property
		''' </summary>
		''' <param name="oProperty"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function CodeGetter(ByVal oProperty As ICodePropertyInfo) As ICode

			Dim Values(2) As Object
			Dim MyCode As ICode
			Dim key As String = oProperty.Name
			CheckFillState(oProperty)

			MyCode = CType(Me._Structures.Item(key), ICode)

			If MyCode Is Nothing Then
				'Lazy Initialize Code Class
				Values(0) = _Row
				Values(1) = oProperty.ColumnName
				Values(2) = Me
				MyCode = CType(oProperty.Type.Assembly.CreateInstance(oProperty.Type.FullName, False, _
				  Reflection.BindingFlags.CreateInstance, Nothing, Values, Nothing, Nothing), ICode)

				For Each oCodeParameter As ICodeParameter In oProperty.Parameters
					MyCode.Parameters.Add(oCodeParameter)
				Next

				If Me._Structures.Item(key) Is Nothing Then
					SyncLock _SyncRoot
						If Me._Structures.Item(key) Is Nothing Then
							Me._Structures.Add(key, MyCode)
						End If
					End SyncLock
				End If
			End If

			Return MyCode
		End Function

#End Region

#Region "Internal Methods"

		''' <summary>
		''' Method to set property values from business class
		''' </summary>
		''' <param name="APIPropertyInfo">Property Info</param>
		''' <param name="Value">value to set</param>
		''' <param name="CopyRule">Determines whether the value should be copied when already a value exists.</param>
		''' <remarks></remarks>
		Public Sub SetPropertyValue(ByVal APIPropertyInfo As PropertyInfo, ByVal Value As Object, Optional ByVal CopyRule As ValuePropogationFlags = ValuePropogationFlags.CopyAlways) Implements IBusinessObject.SetPropertyValue

			'Get the property associated with the xsd property and if class has property, set value
			Dim OldColValue As Object = Nothing
			Dim oProp As System.Reflection.PropertyInfo = Me.GetType.GetProperty(APIPropertyInfo.Name)
			' When the class has no CLR property of this name but the table has a column of it,
			' the column is written directly after conversion, and no change event is raised.
			If oProp Is Nothing Then
				'this is a workaround to set values on business object collection.
				If _Row.Table.Columns.Contains(APIPropertyInfo.Name) Then
					_Row(APIPropertyInfo.Name) = ToSQLType(_Row.Table.Columns(APIPropertyInfo.Name).DataType, Value)
				End If

			ElseIf oProp.CanWrite OrElse (APIPropertyInfo.PropertyType = PropertyTypeEnum.ValueProperty AndAlso CType(APIPropertyInfo, ValuePropertyInfo).IsAutoNumbered AndAlso CType(APIPropertyInfo, ValuePropertyInfo).IsNumberGeneratedUpfront = False) Then
				' Only value properties with a column record an old value. For the rest,
				' OldColValue stays Nothing.
				If APIPropertyInfo.PropertyType = PropertyTypeEnum.ValueProperty AndAlso Not String.IsNullOrEmpty(CType(APIPropertyInfo, IValuePropertyInfo).ColumnName) Then
					OldColValue = _Row(CType(APIPropertyInfo, IValuePropertyInfo).ColumnName)
				End If

				' Assigning null over null is a no-op. This happens before any type conversion.
				If OldColValue Is DBNull.Value AndAlso Value Is DBNull.Value Then Exit Sub
				Dim NewValue As Object = ToAPIType(oProp.PropertyType, Value)

				' CopyAlways always writes. CopyNotNullValuesOnly writes only when the current
				' column is null or empty. CodesToValues writes only when the current value is
				' non-null and equal to the incoming one.
				If (CopyRule = ValuePropogationFlags.CopyAlways OrElse ((CopyRule = ValuePropogationFlags.CodesToValues Or CopyRule = (ValuePropogationFlags.CopyNotNullValuesOnly Or ValuePropogationFlags.CodesToValues)) AndAlso Not OldColValue Is DBNull.Value AndAlso OldColValue = Value)) _
				  Or ((CopyRule = ValuePropogationFlags.CopyNotNullValuesOnly Or CopyRule = (ValuePropogationFlags.CopyNotNullValuesOnly Or ValuePropogationFlags.CodesToValues)) AndAlso (OldColValue Is DBNull.Value OrElse OldColValue = Nothing)) Then
					oProp.SetValue(Me, NewValue, Nothing)
					If TypeOf APIPropertyInfo Is IValuePropertyInfo AndAlso Not String.IsNullOrEmpty(CType(APIPropertyInfo, IValuePropertyInfo).ColumnName) Then
						OnPropertyChange(APIPropertyInfo.Name, OldColValue, _Row(CType(APIPropertyInfo, IValuePropertyInfo).ColumnName))
					End If
				End If
			End If

		End Sub



#Region " Set / Get Property Value "


		Private Function ValueSetter(ByVal oProperty As IValuePropertyInfo, ByVal Value As Object) As Boolean


			'Loading _Row(oProperty.ColumnName) directly will cause duplicate log entries to be loaded in SYS_OBJECT_HISTORY, this has been overcome by using the oldValue variable
			Dim oldValue As Object = _Row(oProperty.ColumnName)

			' An encrypted column is decrypted before comparing, so a plaintext value equal to the
			' stored one is not treated as a change.
			If oldValue Is Nothing Then
				oldValue = DBNull.Value
			Else
				'This needs to be decrypted or else the if statement comparison will break when loading a encrypted value into the control
				If oProperty.Encrypted Then oldValue = DecryptValue(oldValue)
			End If


			'' in case the value being set is null of a value type, set dbnull to avoid error
			Dim newValue As Object

			' Booleans are turned into Y/N only for the equality test below. The raw Value is what
			' gets written to the column.
			If Value Is Nothing Then
				newValue = DBNull.Value
			ElseIf TypeOf Value Is Boolean Then
				If CType(Value, Boolean) Then
					newValue = "Y"
				Else
					newValue = "N"
				End If
			Else
				newValue = Value
			End If

			' Null to null, or equal values, return True without writing the row or raising a
			' change. A value that cannot be compared with the old one falls through and is
			' written.
			Try
				If TypeOf oldValue Is DBNull AndAlso TypeOf newValue Is DBNull Then
					Return True
				Else
					If Utilities.CanCast(oldValue, newValue) AndAlso oldValue = newValue Then Return True
				End If
			Catch ex As InvalidCastException
				'do nothing
			End Try


			' Encrypted properties store the ciphertext. The change event below still receives the
			' plaintext new value.
			If oProperty.Encrypted Then
				oProperty.SetColumnValue(Me, _Row, EncryptValue(Value, CType(oProperty, IStringValuePropertyInfo)))
			Else
				oProperty.SetColumnValue(Me, _Row, Value)
			End If


			OnPropertyChange(oProperty.Name, oldValue, Value)
			Return True
		End Function

		Private Function CodeSetter(ByVal oProperty As ICodePropertyInfo, ByVal Value As Code) As Boolean
			Dim oCode As ICode = GetCodeInfo(oProperty)
			Dim oOldCode_Object As Code = CType(oCode, Code)
			Dim oOldCode As String = ""
			If Not oOldCode_Object Is Nothing Then
				If Not oOldCode_Object.Code Is Nothing Then
					oOldCode = oOldCode_Object.Code
				End If
			End If

			' Only a code that passes the code list check is applied. An invalid code leaves the
			' stored code unchanged and the method returns False.
			If Value Is Nothing Then Value = New Code()
			Dim IsCodeValid As Boolean = oCode.IsValid(Value.Code)

			If IsCodeValid Then
				' AccountNumber codes are assigned through Code and then pushed to dependent
				' properties directly. Other code types use SetCodeInternal.
				If oProperty.Type.Name = "AccountNumber" Then

					oCode.Code = Value.Code
					Me.PropagateColumnValue(oProperty.Name, oOldCode, Value.Code)
				Else
					CType(oCode, Code).SetCodeInternal(Value.Code)
				End If
				' Changing a code clears every AppSubcode column whose parameter names this
				' column, so a subcode cannot stay paired with a parent code it no longer belongs
				' to.
				For Each oProp As IPropertyInfo In Me.Schema.CodeProperties
					If oProp.Type.Name = "AppSubcode" Then
						Dim oSubProp As ICodePropertyInfo = DirectCast(oProp, ICodePropertyInfo)
						For Each oParam As ICodeParameter In oSubProp.Parameters
							If String.Compare(oParam.Value, oProperty.ColumnName, True) = 0 Then
								_Row(oSubProp.ColumnName) = DBNull.Value
								Exit For
							End If
						Next
					End If
				Next
			Else
				If Not Me.ValidationIssues.Contains(CALNENIX.API.Core.Validation.PermissionIssue.GetKey(Me)) Then
					Dim oIssue As New CALNENIX.API.Core.Validation.PermissionIssue(Me)
					Me.ValidationIssues.Add(oIssue)
				End If
			End If

			Dim oCode_NEW As String = ""
			If Not Value Is Nothing Then
				If Not Value.Code Is Nothing Then
					oCode_NEW = Value.Code
				End If
			End If


			OnPropertyChange(oProperty.Name, oOldCode, oCode_NEW)

			If IsCodeValid = False AndAlso Me.ValidationIssues.Contains(PermissionIssue.GetKey(Me)) = True Then
				Me.ValidationIssues.Remove(PermissionIssue.GetKey(Me))
			End If


			Return IsCodeValid
		End Function

#End Region

		''' <summary>
		''' Applies one of the predefined capitalization rules (as specified in CapitalizationRuleEnum)
		''' to the value.
		''' </summary>
		''' <param name="Value">String value</param>
		''' <param name="Rule">One of the CapitalizationRuleEnum values</param>
		''' <remarks></remarks>
		Private Sub ApplyCapitalization(ByRef Value As String, ByVal Rule As CapitalizationRuleEnum, Optional ByVal OldValue As Object = Nothing)

			Select Case Rule

				Case CapitalizationRuleEnum.LowerCase
					Value = Value.ToLower

				Case CapitalizationRuleEnum.UpperCase
					Value = Value.ToUpper

				Case CapitalizationRuleEnum.ProperCase
					Value = ProperCase(Value)

				Case CapitalizationRuleEnum.PreserveFirstLetterLowerCase
					' The Preserve rules keep the typed casing when the new value differs from the
					' old one only in case.
					If OldValue IsNot Nothing AndAlso OldValue IsNot DBNull.Value AndAlso CType(OldValue, String).ToUpper = Value.ToUpper Then Exit Sub
					Value = Value.ToLower

				Case CapitalizationRuleEnum.PreserveFirstLetterUpperCase
					If OldValue IsNot Nothing AndAlso OldValue IsNot DBNull.Value AndAlso CType(OldValue, String).ToUpper = Value.ToUpper Then Exit Sub
					Value = Value.ToUpper

				Case CapitalizationRuleEnum.PreserveFirstLetterProperCase
					If OldValue IsNot Nothing AndAlso OldValue IsNot DBNull.Value AndAlso CType(OldValue, String).ToUpper = Value.ToUpper Then Exit Sub
					Value = ProperCase(Value)

			End Select

		End Sub

		''' <summary>
		''' Applies padding to a string value
		''' </summary>
		''' <param name="Value">String value to apply padding to</param>
		''' <param name="MaxLength">Max total length of the returned string</param>
		''' <param name="Direction">Which direction the padding should be done in, either LeftToRight or RightToLeft. Optional, default LeftToRight</param>
		''' <param name="PadChar">Character to use as padding. Optional, default ZERO ("0")</param>
		''' <param name="Prefix">Any prefix you want to place in front, and treat as separate from the string value. Will be preserved, and used to calculate correct padding. Optional, default ""</param>
		''' <remarks></remarks>
		Private Sub ApplyStringPadding(ByRef Value As String, ByVal MaxLength As Integer, Optional ByVal Direction As StringPaddingDirectionEnum = StringPaddingDirectionEnum.LeftToRight, Optional ByVal PadChar As String = "0", Optional ByVal Prefix As String = "")

			' The prefix counts toward MaxLength. For example, "42" with MaxLength 6 and prefix
			' "A" gives "A00042". Right padding ignores the prefix.
			If Direction = StringPaddingDirectionEnum.LeftToRight Then
				Value = Prefix & Value.PadLeft(MaxLength - Prefix.Length, CChar(PadChar))
			Else
				Value = Value.PadRight(MaxLength, CChar(PadChar))
			End If

		End Sub

		''' <summary>
		''' Converts a string to proper case
		''' </summary>
		''' <param name="Value">String to convert to proper case</param>
		''' <returns>Input string converted to proper case</returns>
		''' <remarks></remarks>
		Private Function ProperCase(ByVal Value As String) As String

			Dim oReturnString As New StringBuilder
			Dim ii As Integer

			' Parts are split on single spaces. A part made only of capitals and non-word
			' characters is kept as typed, so "IBM" stays "IBM".
			For Each Part As String In Value.Split(CChar(" "))
				If System.Text.RegularExpressions.Regex.IsMatch(Part, "^[A-Z|\W]+$") Then
					'all upper. Nothing needs to be done. Direct append will work
					oReturnString.Append(Part)
					oReturnString.Append(" ")
				Else
					'stright type cast fails on Mc cases
					If Part.Length > 2 AndAlso Part.ToUpper.StartsWith("MC") Then
						' Mc names capitalise the letter after the prefix. For example, "mcdonald"
						' becomes "McDonald".
						oReturnString.Append("Mc" & Part.Substring(2, 1).ToUpper() & Part.Substring(3))
					Else
						' Splitting around non-word runs capitalises each side. For example,
						' "o'neil" becomes "O'Neil".
						Dim expressionResult As String() = System.Text.RegularExpressions.Regex.Split(Part, "(.+)(\W+)(.+)")

						For ii = 0 To expressionResult.Length - 1
							If expressionResult(ii) <> "" Then
								oReturnString.Append(expressionResult(ii).Substring(0, 1).ToUpper() & expressionResult(ii).Substring(1).ToLower())
							End If
						Next
					End If

					oReturnString.Append(" ")

				End If
			Next

			Return oReturnString.ToString.Trim()

		End Function

		''' <summary>
		''' Propagates a value change to dependent properties (including related fields and related code props)
		''' </summary>
		''' <param name="PropertyName">Name of the property that was changed</param>
		''' <param name="OldValue">The old value of the changed property</param>
		''' <param name="NewValue">The new value of the changed property</param>
		''' <remarks></remarks>
		Private Sub PropagateColumnValue(ByVal PropertyName As String, ByVal OldValue As Object, ByVal NewValue As Object)

			Dim MyCollection As IBusinessObjectCollection
			Dim MyProperty As PropertyInfo
			Dim MyRelationship As RelationshipPair
			Dim IsParentFiltering As Boolean
			Dim oChildObject As IBusinessObject

			' A change to a related field is pushed into loaded one-to-many children using each
			' pair's own copy rule. Other relationship kinds are cleared and refetched instead.
			If DirectCast(Me._Schema, CALNENIX.API.Core.Schema).RelatedFields.Contains(PropertyName) Then
				MyProperty = CType(Me.Schema.PropertyInfo(PropertyName), PropertyInfo)
				For Each MyRelationship In MyProperty.AffectedRelationships
					MyCollection = Me._Children(MyRelationship.Relationship.PropertyInfo.Name)
					If Not MyCollection Is Nothing AndAlso MyCollection.Count > 0 Then
						If MyRelationship.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany Then
							For i As Integer = 0 To MyCollection.Count - 1
								oChildObject = MyCollection(i)
								If MyRelationship.TargetProperty Is Nothing Then
									MyRelationship.TargetProperty = CType(oChildObject.Schema.PropertyInfo(MyRelationship.TargetPropertyName), IValuePropertyInfo)
								End If
								oChildObject.SetPropertyValue(MyRelationship.TargetProperty, NewValue, MyRelationship.ValuePropogationRule)
							Next
						Else
							'don't refill if this collection is part of the same hierarchy
							If Not IsCollectionInParentChain(Me._Container, MyCollection.ItemType.FullName) Then
								' If the refetch returns nothing, it is repeated with IsClearing
								' set.
								MyCollection.Clear()
								MyCollection.IsClearing = False
								MyCollection.Fill()
								If MyCollection.Count = 0 Then
									MyCollection.IsClearing = True
									MyCollection.Fill()
								End If
								If MyRelationship.Relationship.MaxOccurs = 1 Then IsParentFiltering = True
							End If
						End If
					Else
						'nothing in my collection.
						'set him as not fetched so that next time the user calls getter it will fetch
						If MyCollection IsNot Nothing Then
							' Empty or unloaded child collections are marked unfilled, so the next
							' getter call fetches them with the new value.
							MyCollection.IsFilled = False
							If Not IsCollectionInParentChain(Me._Container, MyCollection.ItemType.FullName) Then
								If MyRelationship.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne AndAlso MyRelationship.Relationship.MaxOccurs = 1 Then
									MyCollection.Clear()
									MyCollection.IsClearing = False
									MyCollection.Fill()
									If MyCollection.Count = 0 Then
										MyCollection.IsClearing = True
										MyCollection.Fill()
									End If
									IsParentFiltering = True
								End If
							End If
						End If
					End If
				Next
			End If

			' Related code properties have their code object built. This flags a parent filtering
			' change even when the code list itself is not touched.
			If DirectCast(Me._Schema, CALNENIX.API.Core.Schema).RelatedCodeProperties.Contains(PropertyName) Then
				Dim oPropInfo As PropertyInfo = CType(Me.Schema.PropertyInfo(PropertyName), PropertyInfo)
				Dim oCode As ICode = Nothing
				Dim iOldCodeCount As Integer = 0
				For Each oRelatedCodeProperty As String In oPropInfo.RelatedCodes
					oCode = GetCodeInfo(CType(Me.Schema.PropertyInfo(oRelatedCodeProperty), ICodePropertyInfo))
					If Not oCode Is Nothing Then
						iOldCodeCount = oCode.List.Count
						IsParentFiltering = True
					End If
				Next
			End If

			' A single event on the root container tells bound views that child lists may have
			' changed.
			If IsParentFiltering Then
				Me.RootObject.Container.TriggerChildCollectionChangedEvent()
			End If

		End Sub

		Private Function IsCollectionInParentChain(ByVal ChildCollection As IBusinessObjectCollection, ByVal ObjectType As String) As Boolean
			If ChildCollection.ParentObject Is Nothing Then Return False
			Dim oParentCollection As IBusinessObjectCollection = ChildCollection.ParentObject.Container
			Return IsCollectionInParentChain(oParentCollection, ObjectType)
		End Function

		Private Sub PropagateNewGuid(ByVal OldValue As String, ByVal NewValue As String)
			' The GUID is rewritten only when both the old and the new value are non-empty.
			If Not OldValue Is Nothing AndAlso OldValue.Length > 0 AndAlso Not NewValue Is Nothing AndAlso NewValue.Length > 0 Then
				For Each oIssue As IIssue In Me.ValidationIssues
					With oIssue
						If .ParentGuid = OldValue Then .ParentGuid = NewValue
					End With
				Next
			End If
		End Sub

		Private Function DuplicateObjectExistsInCollection() As Boolean
			Dim UniqueKey As String = Me.UniqueKey

			' Another object is a duplicate when its UniqueKey is equal. The object itself and
			' deleted objects are skipped.
			For Each oBO As BusinessObject In Me.Container
				'Check all objects in container. If current object is another object, check by uniquekey.
				'this avoids a NULL ref exception in companies screen, when an unsaved comp master is duplicated 
				If Not oBO Is Me AndAlso oBO.ObjectState <> BusinessObjectState.Deleted Then
					If UniqueKey.CompareTo(oBO.UniqueKey) = 0 Then
						Return True
					End If
				End If
			Next

			Return False

		End Function

#End Region


#Region " Methods & Functions "



		''' <summary>
		''' Override this method in the derived classes to perform any initialization to your object 
		''' after the Fill method (or any internal fill process) has been called.
		''' </summary>
		''' <remarks></remarks>
		Public Overridable Sub OnFillComplete()
		End Sub


		''' <summary>
		''' Override this method in derived classes to perform some cleanup after the object 
		''' Fill process is fully complete. OnFillComplete is called for each object during 
		''' the Fill process, while FillCompleted is only called for the first level objects.
		''' </summary>
		''' <remarks></remarks>
		Public Overridable Sub FillCompleted()
		End Sub


		''' <summary>
		''' Override this method to define default values for each field in the object when it is created.
		''' This method is meant to be overridden in new objects when a field default value needs to be set.
		''' </summary>
		''' <remarks></remarks>
		Public Overridable Sub SetDefaults() Implements IBusinessObject.SetDefaults

		End Sub

		''' <summary>
		''' Override this method to add or change any behaviour to an object, specifically when the object is inserted.
		''' This method is called before the object is saved to the database and after the object state has changed to,
		''' so that the CanUpdate and CanInsert functions return true.
		''' The SetPropertyValue method can safely be called within this method.
		''' </summary>
		''' <remarks></remarks>
		Protected Overridable Sub BuildRow()
			Me.SetDefaults()
		End Sub

		Public Sub CallBuildRow() Implements IBusinessObject.CallBuildRow
			' Change notifications are suppressed while defaults are applied. A single list change
			' is raised afterwards: for the object's index if it is found, or for the whole list
			' if not.
			Me.DisableNotifyPropertyChange = True
			Me.BuildRow()
			Me.DisableNotifyPropertyChange = False
			If Me.Container IsNot Nothing Then
				Dim index As Int32 = Me.Container.IndexOfUniqueId(Me.val_ObjectUniqueId)
				If index <> -1 Then
					DirectCast(Me.Container, BusinessObjectCollection).RaiseListChanged(index)
				Else
					DirectCast(Me.Container, BusinessObjectCollection).RaiseListChanged()
				End If
			End If
		End Sub

		Public Sub CallOnFillComplete()
			Me.DisableNotifyPropertyChange = True
			Me.OnFillComplete()
			Me.DisableNotifyPropertyChange = False
		End Sub

		Public Sub CallFillCompleted()
			Me.DisableNotifyPropertyChange = True
			Me.FillCompleted()
			Me.DisableNotifyPropertyChange = False
		End Sub

		''' <summary>
		''' Builds a default row object
		''' </summary>
		''' <remarks></remarks>
		Private Sub BuildDataRow()

			If Me._Container Is Nothing Then
				If Me._Schema Is Nothing Then Exit Sub
				Me._Row = Me._Schema.CreateTable().NewRow
			Else
				Me._Row = Me._Container.Table.NewRow()
			End If

			' Schema defaults go in first, so the audit fields, organization ids, keys and parent
			' values set afterwards take precedence over them.
			SetDefaultsForSourceRow()

			Dim vp As IValuePropertyInfo
			Dim oPair As RelationshipPair
			Dim vpAddedOn As IValuePropertyInfo = CType(Me._Schema.PropertyInfo("AddedOn"), IValuePropertyInfo)
			If Not vpAddedOn Is Nothing Then vpAddedOn.SetColumnValue(Me, Me._Row, [Global].App.ServerDateTime)
			Dim vpAddedBy As IValuePropertyInfo = CType(Me._Schema.PropertyInfo("AddedBy"), IValuePropertyInfo)
			If Not vpAddedBy Is Nothing Then vpAddedBy.SetColumnValue(Me, Me._Row, Me.AddModOperatorAlias)
			Dim vpConcurrencyId As IValuePropertyInfo = CType(Me._Schema.PropertyInfo("ConcurrencyId"), IValuePropertyInfo)
			If Not vpConcurrencyId Is Nothing Then vpConcurrencyId.SetColumnValue(Me, Me._Row, 0)

			Dim oRootTableName As String = _Row.Table.TableName.ToLower

			' The context organization ids depend on the table. app_organization and fgl_company
			' get none here. app_org_unit gets only OrganizationId. Every other table gets
			' OrganizationId and, if its schema also has OrganizationUnitId, the unit id as well,
			' but only when the schema has OrganizationId.
			Select Case oRootTableName
				Case "app_organization"
					vp = CType(Me._Schema.PropertyInfo("OrganizationId"), IValuePropertyInfo)
				Case "app_org_unit"
					vp = CType(Me._Schema.PropertyInfo("OrganizationId"), IValuePropertyInfo)
					If vp IsNot Nothing Then
						vp.SetColumnValue(Me, Me._Row, Me.BusinessContext.OrgId)
					End If
					vp = CType(Me._Schema.PropertyInfo("OrganizationUnitId"), IValuePropertyInfo)
				Case "fgl_company"
					vp = CType(Me._Schema.PropertyInfo("OrganizationUnitId"), IValuePropertyInfo)
				Case Else
					vp = CType(Me._Schema.PropertyInfo("OrganizationId"), IValuePropertyInfo)
					If vp IsNot Nothing Then
						vp.SetColumnValue(Me, Me._Row, Me.BusinessContext.OrgId)
						vp = CType(Me._Schema.PropertyInfo("OrganizationUnitId"), IValuePropertyInfo)
						If vp IsNot Nothing Then
							vp.SetColumnValue(Me, Me._Row, Me.BusinessContext.OrgUnitId)
						End If
					End If
			End Select

			' Temporary keys are assigned after the defaults and before parent values, so a key
			' propagated from the parent wins over a generated one.
			NewKey(True)

			' Non-join relationship values are copied from the parent only for rules that include
			' CopyAlways or CopyNotNullValuesOnly. Join keys were already handled in NewKey.
			If Me._Container IsNot Nothing Then
				If Me._Container.ParentObject IsNot Nothing Then
					For Each oPair In Me._Container.Relationship
						If Not oPair.IsJoinKey Then
							Dim vpvp As ValuePropogationFlags = oPair.ValuePropogationRule
							If (vpvp And ValuePropogationFlags.CopyAlways) <> 0 OrElse _
							  (vpvp And ValuePropogationFlags.CopyNotNullValuesOnly) <> 0 Then
								SetPropertyValue(oPair.TargetProperty, Me._Container.ParentObject.SourceRow(oPair.SourceProperty.ColumnName))
							End If
						End If
					Next
				End If
			End If

		End Sub


		''' <summary>
		''' Checks and fills properties that have not been filled yet. 
		''' This only happens when EnableIncrementalDataLoad is turned on
		''' </summary>
		''' <param name="oProperty">Property to check</param>
		''' <remarks></remarks>
		Protected Sub CheckFillState(ByVal oProperty As IValuePropertyInfo)

			' Incremental loading is skipped for objects without a row, schema or container, for
			' new or added objects, and for key properties, whose values are always present.
			If Me._Row Is Nothing Then Exit Sub
			If Me.Schema Is Nothing Then Exit Sub
			If Me.Container Is Nothing Then Exit Sub  ' in case of OrgUnit level properties

			If Me.IsNewObjectFlag Then Exit Sub ' no load for new object
			If Me.ObjectState = BusinessObjectState.Added Then Exit Sub 'no load for added object
			If oProperty.KeyPosition > 0 Then Exit Sub 'no load for key property

			' A deferred priority level is fetched only when the container allows incremental
			' loading and that level's flag is not yet 1.
			If Me.Container.EnableIncrementalDataLoad AndAlso Me.IsIncrementalLevelFilled(oProperty.DatabaseFillPriority) = False Then
				CType(Me.Container, BusinessObjectCollection).FillIncrementalPriority(oProperty.DatabaseFillPriority, Me)
			End If

		End Sub

		''' <summary>
		''' Override this method to create your own new key values when new objects are inserted.
		''' </summary>
		''' <param name="Temporary">Whether the new key generated is temporary</param>
		''' <remarks></remarks>
		Protected Overridable Sub NewKey(Optional ByVal Temporary As Boolean = False)

			Dim ParentPropagated As New ArrayList
			Dim UseNumberSeries As Boolean
			Dim NewIntegerKey As Long
			' Join key values are copied from the parent first, and only when the parent has at
			' least one non-empty key part. Columns filled this way are recorded so the
			' auto-number loop below leaves them alone.
			If _Container IsNot Nothing AndAlso _Container.ParentObject IsNot Nothing AndAlso DoesParentUniqueKeyExists(_Container.ParentObject.UniqueKey) Then
				For Each oPair As IRelationshipPair In _Container.Relationship
					If oPair.IsJoinKey And oPair.ValuePropogationRule <> ValuePropogationFlags.Ignore AndAlso _Container.ParentObject.SourceRow(oPair.SourceProperty.ColumnName) IsNot DBNull.Value Then
						oPair.TargetProperty.SetColumnValue(Me, Me._Row, _Container.ParentObject.SourceRow(oPair.SourceProperty.ColumnName))
						ParentPropagated.Add(oPair.TargetProperty.ColumnName)
					End If
				Next
			End If

			' Set value for integer keys. Get them from database
			For iOuterCount As Integer = 0 To Me._Schema.AutoNumberedProperties.Count - 1
				' get info about the property 
				Dim oIntKeyPropInfo As IValuePropertyInfo = CType(Me._Schema.AutoNumberedProperties(iOuterCount), IValuePropertyInfo)
				Dim sIntKeyColumnName As String = oIntKeyPropInfo.ColumnName

				If ParentPropagated.Contains(oIntKeyPropInfo.ColumnName) = False Then
					UseNumberSeries = True
					' generate a new value for it if it is generated and the object is being told to create temporary keys
					If oIntKeyPropInfo.IsNumberGeneratedUpfront Then
						If Temporary = True Then
							NewIntegerKey = [Global].App.NextNumber(Me._Schema.TableName, sIntKeyColumnName)
						Else
							UseNumberSeries = False
						End If
					Else
						'this reporesents a number that is generated after save finishes. Currently only auto generated in sql classes.
						If Temporary Then
							NewIntegerKey = Me.GetUniqueTempId(oIntKeyPropInfo)
							Me._Row("_HasTemporaryKey") = Temporary
						Else
							'validate is called before save. Temporary false implies that key is being created while saving the key.
							NewIntegerKey = [Global].App.NextNumber(Me._Schema.TableName, sIntKeyColumnName)
							Me._Row("_HasTemporaryKey") = False
						End If
					End If

					' set the new value
					If UseNumberSeries Then
						Me.SetPropertyValue(oIntKeyPropInfo, NewIntegerKey)
					End If

				End If

			Next    ' next int key value

		End Sub


		Private Sub IBusinessObject_NewKey(Optional ByVal Temporary As Boolean = False) Implements IBusinessObject.NewKey
			Me.NewKey(Temporary)
		End Sub

		Protected Function GetUniqueTempId(ByVal oProperty As IValuePropertyInfo) As Long
			Dim iMaxPossibleTempId As Long
			Dim Duplicate As Boolean

			' Works out the highest candidate temporary id for the key column. For a string key
			' the value must fit MaxLength digits; for example MaxLength 4 gives 9999, and
			' anything over 9 characters uses Integer.MaxValue (2147483647, ten digits). Long and
			' Decimal keys are capped at Integer.MaxValue too.
			Select Case oProperty.Type.Name
				Case "String"
					If CType(oProperty, IStringValuePropertyInfo).MaxLength > 9 Then
						iMaxPossibleTempId = Integer.MaxValue 'create 10 decimals
					Else
						iMaxPossibleTempId = CType("9".PadLeft(CType(oProperty, IStringValuePropertyInfo).MaxLength, "9"c), Integer)
					End If
				Case "Integer", "Int16", "Int32"
					iMaxPossibleTempId = CType(oProperty, IIntegerValuePropertyInfo).MaxValue
				Case "Long", "Int64"
					If CType(oProperty, ILongValuePropertyInfo).MaxValue > Integer.MaxValue Then
						iMaxPossibleTempId = Integer.MaxValue
					Else
						iMaxPossibleTempId = CInt(CType(oProperty, ILongValuePropertyInfo).MaxValue)
					End If
				Case "Decimal"
					If CType(oProperty, IDecimalValuePropertyInfo).MaxValue > Integer.MaxValue Then
						iMaxPossibleTempId = Integer.MaxValue
					Else
						iMaxPossibleTempId = Convert.ToInt32(CType(oProperty, IDecimalValuePropertyInfo).MaxValue)
					End If
				Case Else
					Me.SetPropertyValue(oProperty, oProperty.DefaultValue)
			End Select


' Writes the candidate into the row, then checks the container table for another row holding the
' same value. If the value is taken, the candidate is lowered by one and tried again. For example,
' with 9999 and 9998 taken, the key becomes 9997. Despite its name, Duplicate becomes True when
' the value is free.
TryNewKey:
			Me.SetPropertyValue(oProperty, iMaxPossibleTempId)

			If TypeOf oProperty Is StringValuePropertyInfo Then
				If Me._Container.Table.Select(oProperty.ColumnName & "=" & _
				  oProperty.QuotedValue(oProperty.GetColumnValue(_Row))).Length = 0 Then
					Duplicate = True
				Else
					iMaxPossibleTempId = iMaxPossibleTempId - 1
				End If
			ElseIf TypeOf oProperty Is LongValuePropertyInfo Then
				If Me._Container.Table.Select(oProperty.ColumnName & "=" & _
				  CType(oProperty, LongValuePropertyInfo).QuotedValue(oProperty.GetColumnValue(_Row))).Length = 0 Then
					Duplicate = True
				Else
					iMaxPossibleTempId = iMaxPossibleTempId - 1
				End If
			ElseIf TypeOf oProperty Is IntegerValuePropertyInfo Then
				If Me._Container.Table.Select(oProperty.ColumnName & "=" & _
				  CType(oProperty, IntegerValuePropertyInfo).QuotedValue(oProperty.GetColumnValue(_Row))).Length = 0 Then
					Duplicate = True
				Else
					iMaxPossibleTempId = iMaxPossibleTempId - 1
				End If
			ElseIf TypeOf oProperty Is DecimalValuePropertyInfo Then
				If Me._Container.Table.Select(oProperty.ColumnName & "=" & _
				  CType(oProperty, DecimalValuePropertyInfo).QuotedValue(oProperty.GetColumnValue(_Row))).Length = 0 Then
					Duplicate = True
				Else
					iMaxPossibleTempId = iMaxPossibleTempId - 1
				End If
			Else
				' A key type with no matching branch forces the candidate to 0, which ends the
				' loop and raises the exception below.
				iMaxPossibleTempId = 0
			End If

			If Duplicate = False AndAlso iMaxPossibleTempId <> 0 Then
				GoTo TryNewKey
			End If

			' When the countdown reaches 0 without finding a free value, or the key type is
			' unsupported, no temporary key can be made and the object cannot be built.
			If iMaxPossibleTempId = 0 Then
				Throw New CalnenixException("Cannot generate temporary key", CALNENIXExceptionSeverityLevel.High)
			End If

			Return iMaxPossibleTempId


		End Function

		''' <summary>
		''' When Save is performed this method will be called to allow validations to cascade into 
		''' the child levels. The default behaviour will be to call Validate on every object level 
		''' that is marked Dirty.
		''' </summary>
		''' <remarks></remarks>
		Protected Friend Sub ValidateCollections(Optional ByVal Force As Boolean = False)
			'Get the list of collections which has to be validated.
			If Container.Dataset.HasChanges Then
				' The loop runs over a snapshot of the child collections. Only non-one-to-one
				' collections that are dirty, or all of them when Force is set, are validated, and
				' only when the dataset has changes.
				Dim oCollList As New Generic.List(Of IBusinessObjectCollection)
				For Each oColl As IBusinessObjectCollection In Me._Children.Values
					oCollList.Add(oColl)
				Next
				For Each oColl As IBusinessObjectCollection In oCollList
					'Validate child level for 1 to many collecitons only.
					If oColl.Relationship.RelationshipType <> RelationshipTypeEnum.OneToOne Then
						If Force OrElse oColl.IsDirty Then oColl.Validate()
					End If
				Next

			End If

		End Sub

		Private Sub RestoreDeletes() Implements IBusinessObject.RestoreDeletes

			Dim oList As New ArrayList(Me._Children.Keys)
			Dim item As IBusinessObjectCollection
			Dim _name As Object
			For Each _name In oList
				item = CType(Me._Children.Item(_name), IBusinessObjectCollection)
				If item.Relationship.RelationshipType <> RelationshipTypeEnum.OneToOne Then item.RestoreDeletes()
			Next

		End Sub

		''' <summary>
		''' Gets a property value by name
		''' </summary>
		''' <param name="PropertyName">Name of the property to get the value of</param>
		''' <returns>value of the property</returns>
		''' <remarks>This method is used as a helper for other objects in the API to be able to get generic property values for the current object at run-time</remarks>
		Protected Friend Overloads Function Getter(ByVal PropertyName As String) As Object
			Return Me.Getter(PropertyName, False)
		End Function

		''' <summary>
		''' Gets a property value by name, and returns it in its string representation (Used with code property info)
		''' </summary>
		''' <param name="PropertyName">Name of the property to get the value of</param>
		''' <returns>value of the property, in string representation</returns>
		''' <remarks>This method is used as a helper for other objects in the API to be able to get generic property values for the current object at run-time</remarks>
		Protected Friend Overloads Function Getter(ByVal PropertyName As String, ByVal GetStringValue As Boolean) As Object

			If Not Me._Row Is Nothing AndAlso Me._Row.RowState = DataRowState.Deleted Then Return Nothing

			Dim oProp As IPropertyInfo = CType(Me._Schema.PropertyInfo(PropertyName), IPropertyInfo)
			If oProp Is Nothing Then
				'Extra check to handle scenario like "Getter can be called outside the class, but setter cannot be called outside the class."
				'Getter called on object collection properties. No such proeprties exist at business object level. So check that first.
				Throw New PropertyNotFoundException(PropertyName)
			Else
				Return Me.Getter(oProp, GetStringValue)
			End If

		End Function

		''' <summary>
		''' Gets the value of the property at the given position in the schema
		''' </summary>
		Protected Overloads Function Getter(ByVal Index As Integer) As Object
			Return Me.Getter(Me._Schema.Item(Index))
		End Function

		''' <summary>
		''' Method to get values for current property
		''' </summary>
		''' <returns>Value to return back to calling context</returns>
		''' <remarks>Overloaded. Value Property</remarks>
		Protected Overloads Function Getter(ByVal oProperty As IPropertyInfo) As Object
			Return Me.Getter(oProperty, False)
		End Function


		''' <summary>
		''' Method to get values for current property
		''' </summary>
		''' <returns>Value to return back to calling context</returns>
		''' <remarks>Overloaded. Value Property</remarks>
		''' 
		Protected Overloads Function Getter(ByVal oProperty As IPropertyInfo, ByVal GetStringValue As Boolean) As Object
			If Me.SourceRow.RowState <> DataRowState.Added Then
				If oProperty.IsValueType Then
					'Trigger incremental data load
					CheckFillState(CType(oProperty, IValuePropertyInfo))

				ElseIf oProperty.PropertyType = PropertyTypeEnum.ListProperty Then
					For Each oCurrentRelationPair As IRelationshipPair In CType(oProperty, IListPropertyInfo).Relationship
						'Trigger incremental data load for (Source property of) every relation pair
						CheckFillState(CType(Me.Schema.PropertyInfo(oCurrentRelationPair.SourcePropertyName), IValuePropertyInfo))
					Next
				End If
			End If

			Select Case oProperty.PropertyType
				Case PropertyTypeEnum.ValueProperty
					If Me._Row.RowState = DataRowState.Detached Then Me._Row.BeginEdit()
					If oProperty.Encrypted Then
						Return DecryptValue(CType(oProperty, IValuePropertyInfo).GetColumnValue(_Row))
					Else
						Return CType(oProperty, IValuePropertyInfo).GetColumnValue(_Row)
					End If

				Case PropertyTypeEnum.CodeProperty
					If GetStringValue Then
						If Me._Row.RowState = DataRowState.Detached Then Me._Row.BeginEdit()
						Return CType(oProperty, ICodePropertyInfo).GetColumnValue(_Row)
					Else
						Return CodeGetter(CType(oProperty, ICodePropertyInfo))
					End If

				Case PropertyTypeEnum.ListProperty
					Return ListGetter(CType(oProperty, IListPropertyInfo))

				Case Else
					Return Nothing

			End Select

		End Function
		''' <summary>
		''' Method to encrypt property value with given key before saving into Database
		''' </summary>
		Private Function EncryptValue(ByVal value As Object, ByVal oProperty As IStringValuePropertyInfo) As Object
			' EncryptValue leaves DBNull untouched. If the ciphertext is longer than the column's
			' MaxLength, it throws instead of truncating.
			If value IsNot DBNull.Value Then
				value = Common.Encryption.Encrypt(CType(value, Object))
				If value.ToString.Length > oProperty.MaxLength Then
					Throw New CalnenixException(String.Format("Because property {0} is marked to be encrypted, the data{1} cannot be accomodated by current column size{2}.", oProperty.Name, value.ToString.Length, oProperty.MaxLength), CALNENIXExceptionSeverityLevel.High)
				End If
			End If
			Return value
		End Function

		''' <summary>
		''' Method to decrypt value on Getter
		''' </summary>
		Private Function DecryptValue(ByVal value As Object) As Object
			If value IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(CType(value, String)) Then value = Common.Encryption.Decrypt(CType(value, Object))
			Return value
		End Function

		''' <summary>
		''' Method to get values from child list
		''' </summary>
		''' <param name="oProperty"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Friend Function ListGetter(ByVal oProperty As IListPropertyInfo) As Object

			Dim oCollection As IBusinessObjectCollection
			Dim _FilterItem As IFillControlItem
			Dim oParentWeakRelationship As IRelationship = Nothing
			Dim Key As String = oProperty.Name
			' Child collections are created once per property name and cached in _Children. The
			' code below runs only on first access.
			If Me._Children.Contains(Key) Then
				oCollection = Me._Children(Key)
			Else
				oParentWeakRelationship = oProperty.Relationship
				oCollection = Me.GetCollection(oParentWeakRelationship.TargetCollectionInterface, Key, Me)

				' Relationship metadata is shared, so source and target schemas and pair
				' properties are resolved once and then marked SchemaResolved.
				If Not oParentWeakRelationship.SchemaResolved Then
					'cross-assign schemas.
					oParentWeakRelationship.SourceSchema = Me.Schema
					oParentWeakRelationship.TargetSchema = oCollection.Schema
					For Each oCurrentRelationPair As IRelationshipPair In oParentWeakRelationship
						'cross-assign proeprty for every relation pair
						oCurrentRelationPair.SourceProperty = CType(Me.Schema.PropertyInfo(oCurrentRelationPair.SourcePropertyName), IValuePropertyInfo)
						oCurrentRelationPair.TargetProperty = CType(oCollection.Schema.PropertyInfo(oCurrentRelationPair.TargetPropertyName), IValuePropertyInfo)
					Next
					oParentWeakRelationship.SchemaResolved = True
				End If

				If Me.Container Is Nothing Then
					oCollection.FillMode = CollectionFillModeEnum.FillAll
				Else

					' A fill control entry is keyed by the dotted path from the root, for example
					' "Parent.Child". It supplies the fill mode, sort and filters. Without an
					' entry, the parent container's fill mode is inherited.
					Dim oFilterPath As String = GetPropertyPath(Key)

					If Me.Container.FillControl.Contains(oFilterPath) Then
						_FilterItem = Me.Container.FillControl.Item(oFilterPath)
						oCollection.FillMode = _FilterItem.FillMode
						For Each oSortProp As ISortPropertyInfo In _FilterItem.Sort
							oCollection.SortProperties.Add(oSortProp)
						Next

						For Each oFilter As IFilterItem In _FilterItem.Filter
							oCollection.Filter.Add(oFilter)
						Next
					Else
						oCollection.FillMode = Me.Container.FillMode
					End If
				End If


				'cache
				Me._Children.Add(Key, oCollection)

			End If


			' Collections with a fill mode of 1 or less are never fetched here.
			If Not oCollection.IsFilled AndAlso Not oCollection.FillMode <= 1 Then
				If IsListPrefetched(Key) Then
					oCollection.IsPrefetched = True
				End If
				oCollection.Fill()
			End If

			If oCollection.IsFilled Then
				' For a new object, an AutoInsert relationship gets one empty child added the
				' first time it is read.
				If oCollection.Relationship.AutoInsert Then
					If Me.ObjectState = BusinessObjectState.Added Then
						If oCollection.Count = 0 Then
							oCollection.AddNew()
						End If
					End If
				End If
			Else
				'remove from master.
				If oParentWeakRelationship IsNot Nothing AndAlso oParentWeakRelationship.RelationshipType = RelationshipTypeEnum.OneToOne AndAlso oProperty.Relationship.MaxOccurs = 1 Then
					' An unfilled one-to-one with MaxOccurs 1 is dropped from the cache, and
					' Nothing is returned. Any other unfilled collection is marked filled so it is
					' not fetched again.
					Me._Children.Remove(Key)
					Return Nothing
				Else
					'user tried to fill an empty collection.
					oCollection.IsFilled = True
				End If
			End If

			If oProperty.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany Then
				Dim key_children As String = Me.Container.Name & "." & Key
				If Not Me.Container.ObjectChildrenRelationships.Contains(key_children) Then Me.Container.ObjectChildrenRelationships.Add(key_children)
				key_children = Me.Container.Name & "." & Key & "." & Me.UniqueKey
				If Not Me.Container.ObjectChildrenUniqueIDs.Contains(key_children) Then Me.Container.ObjectChildrenUniqueIDs.Add(key_children)
			End If

			' Single-occurrence relationships return the first item or Nothing, not the
			' collection.
			If oProperty.Relationship.MaxOccurs = 1 Then
				If oCollection.Count > 0 Then
					Return CObj(oCollection(0)) 'typecasting added to return proper object and not boolean        
				Else
					Return Nothing
				End If
			Else
				Return oCollection
			End If

		End Function

		''' <summary>
		''' Gets a property value as T; the name defaults to that of the calling property
		''' </summary>
		Protected Friend Overloads Function Getter(Of T)(<System.Runtime.CompilerServices.CallerMemberName()> Optional ByVal PropertyName As String = Nothing, Optional ByVal GetStringValue As Boolean = False) As T
			Return CType(Me.Getter(PropertyName, GetStringValue), T)
		End Function

		''' <summary>
		''' Sets a property value of type T by name
		''' </summary>
		Protected Function Setter(Of T)(ByVal PropertyName As String, ByVal Value As T) As Boolean
			Return Me.Setter(PropertyName, CType(Value, Object))
		End Function

		''' <summary>
		''' Sets the value of the property at the given position in the schema
		''' </summary>
		Protected Function Setter(ByVal Index As Integer, ByVal Value As Object) As Boolean
			Return Me.Setter(Me._Schema.Item(Index), Value)
		End Function

		Protected Function Setter(ByVal PropertyName As String, ByVal Value As Object) As Boolean

			Dim oProp As IPropertyInfo = CType(Me._Schema.PropertyInfo(PropertyName), IPropertyInfo)

			If oProp Is Nothing Then
				'Extra check to handle scenario like "Setter can be called outside the class, but setter cannot be called outside the class."
				'Setter called on object collection properties. No such proeprties exist at business object level. So check that first.
				Throw New PropertyNotFoundException(PropertyName)
			Else
				Return Setter(oProp, Value)
			End If


		End Function
		Protected Function StripUnwantedStringValues(ByVal input As String) As String
			Dim scriptText As String = "<script([\w\W]*?)</script>"
			Dim _clean As New System.Text.RegularExpressions.Regex(scriptText, RegularExpressions.RegexOptions.IgnoreCase Or RegularExpressions.RegexOptions.Multiline)
			Dim myMatches As System.Text.RegularExpressions.Match = _clean.Match(input)
			Dim returnString As String = input
			' Matching repeats on the reduced string until no script block is left, so nested or
			' repeated blocks are all removed. For example, "a<script>x</script>b" becomes "ab".
			While myMatches.Success
				For Each gr As System.Text.RegularExpressions.Group In myMatches.Groups
					If returnString.Contains(gr.Value) AndAlso gr.Value.Length > 0 Then
						returnString = returnString.Replace(gr.Value, String.Empty) 'Clean Up the Code. Unwanted script tags will be removed
					End If
				Next
				myMatches = _clean.Match(returnString)
			End While
			Return returnString

		End Function
		''' <summary>
		''' Method to set values to current property
		''' </summary>
		''' <param name="Value">Value to set to property</param>
		''' <returns>Indicates success/failure</returns>
		Protected Function Setter(ByVal oProperty As IPropertyInfo, ByVal Value As Object) As Boolean

			Dim PropSet As Boolean
			Dim AllowHtmlStringConversion As Boolean
			Try
				Dim SettingValue As String = CType(CALNENIX.Configuration.Settings.GetValue("ProcessHTMLTags.Value", CALNENIX.Enumerations.Configuration.SettingsPropertyTypeEnum.ApplicationLevel), String)
				If String.IsNullOrEmpty(SettingValue) Then
					AllowHtmlStringConversion = False
				ElseIf SettingValue.ToLower() = "true" Then
					AllowHtmlStringConversion = True
				Else
					AllowHtmlStringConversion = False
				End If
			Catch ex As Exception
				AllowHtmlStringConversion = False
			End Try
			' When the ProcessHTMLTags setting is "true", string values have script blocks removed
			' before any other handling. A missing setting or a failed read counts as false.
			If AllowHtmlStringConversion Then

				If TypeOf Value Is System.String Then
					Dim currentValue As String
					currentValue = CType(Value, String)
					Value = StripUnwantedStringValues(currentValue)
				End If

			End If

			' Only value and code properties can be set. A dynamically read-only property, or a
			' row state not listed below (for example Deleted), returns without writing.
			If oProperty.PropertyType = PropertyTypeEnum.ValueProperty OrElse oProperty.PropertyType = PropertyTypeEnum.CodeProperty Then
				If _DynamicReadOnlyProperties Is Nothing OrElse Not _DynamicReadOnlyProperties.ContainsKey(oProperty.Name) Then
					' New or detached rows honour the insert read-only flag. An auto-numbered key
					' that is not generated upfront stays writable, so temporary and final numbers
					' can be assigned to it.
					If Me._Row.RowState = DataRowState.Added OrElse Me._Row.RowState = DataRowState.Detached Then
						If Not oProperty.IsReadOnly.OnInsert OrElse (oProperty.PropertyType = PropertyTypeEnum.ValueProperty AndAlso CType(oProperty, IValuePropertyInfo).IsAutoNumbered AndAlso CType(oProperty, IValuePropertyInfo).IsNumberGeneratedUpfront = False) Then
							GoTo SetSel
						End If
					End If
					' Saved rows honour the update read-only flag instead.
					If Me._Row.RowState = DataRowState.Modified OrElse Me._Row.RowState = DataRowState.Unchanged Then
						If Not oProperty.IsReadOnly.OnUpdate Then GoTo SetSel
					End If
					Return Nothing
				Else
					Return Nothing
				End If
SetSel:
				' Any deferred column level is loaded before writing, so a later incremental fill
				' cannot overwrite the new value.
				Me.CheckFillState(CType(oProperty, IValuePropertyInfo))
				If oProperty.PropertyType = PropertyTypeEnum.ValueProperty Then
					PropSet = ValueSetter(CType(oProperty, IValuePropertyInfo), Value)
				Else
					PropSet = CodeSetter(CType(oProperty, ICodePropertyInfo), CType(Value, Code))
				End If

				If PropSet Then
					With CType(oProperty, IValuePropertyInfo)
						.ValueChanged = True
					End With
				End If

				Return PropSet

			End If

			Return PropSet

		End Function

		''' <summary>
		''' On PropertyChange is called after every field in the object changes value. 
		''' For many applications this event is the only event in your object that you need 
		''' to trap in order to perform different validation or other processing. 
		''' OnPropertyChanged only fires when the user makes a change to the object. 
		''' There are ways to change objects programmatically in the Schema class.
		''' </summary>
		''' <param name="PropertyName">Name of the property that was changed</param>
		''' <param name="OldValue">The old value of the changed property before changing</param>
		''' <param name="NewValue">The new value of the changed property after changing</param>
		''' <remarks></remarks>
		Protected Overridable Sub OnPropertyChange(ByVal PropertyName As String, ByVal OldValue As Object, ByVal NewValue As Object)

			Dim oValidationIssues As BusinessObjectCollection
			Dim PropertyNew As Boolean = False
			oValidationIssues = Nothing

			Dim oProp As IPropertyInfo = CType(Me._Schema.PropertyInfo(PropertyName), IPropertyInfo)
			If OldValue Is Nothing AndAlso NewValue IsNot Nothing Then
			ElseIf OldValue IsNot Nothing AndAlso NewValue Is Nothing Then
			ElseIf OldValue.ToString = NewValue.ToString Then
				Exit Sub
			End If

			PropagateColumnValue(PropertyName, OldValue, NewValue)

			Me.NotifyPropertyChanged(PropertyName)

		End Sub

#End Region

#Region " Dispose & Shutdown "

		''' <summary>
		''' Releases all resources and references held by the current object
		''' </summary>
		''' <remarks></remarks>
		Protected Overridable Sub Dispose()

			If Not Me._Container Is Nothing Then Me._Container.Dispose()
			If Not Me._ValidationIssues Is Nothing Then _ValidationIssues.Dispose()
			'Reset pointers so memory can be freed from GC
			Me._Container = Nothing
			Me._Schema = Nothing
			Me._Row = Nothing
			Me._Children = Nothing
			Me._Structures = Nothing
			Me._Fetched = Nothing
			Me._ValidationIssues = Nothing

		End Sub

		Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
			'This function only calls dispose
			Dispose()
		End Sub

#End Region

#Region " Comparision & Merge Logic "

		Protected Friend Overridable Sub Merge(ByVal item As BusinessObject)

			'This method will be passed a CopyTableRow object. It is our job to perform the Merge
			'into the current object. Implementation varies.
			CopyClassFields(item, Me)

			For Each oChildCollection As IBusinessObjectCollection In item.Children.Values
				Dim NewCollection As BusinessObjectCollection
				If Me.Children.ContainsKey(oChildCollection.Name) Then
					CType(Me.Children(oChildCollection.Name), BusinessObjectCollection).Merge(CType(oChildCollection, BusinessObjectCollection))
				Else
					NewCollection = CType(oChildCollection.DeepCopy(Me), BusinessObjectCollection)
					Me.Children.Add(NewCollection.Name, NewCollection)
				End If
			Next

		End Sub

		Protected Friend Overridable Function DeepCopy(ByVal CloneContainer As BusinessObjectCollection) As Object
			Dim NewChildCollection As IBusinessObjectCollection
			Dim NewBO As IBusinessObject
			' When the clone container already holds a row with the same key, the copy is built on
			' that row. Otherwise it is built on this object's row.
			Dim oRow As DataRow = CloneContainer.Table.Rows.Find(Me.GetPrimaryKeyValues(Me.SourceRow))
			If oRow Is Nothing Then
				NewBO = CloneContainer.BaseCreateNew(CloneContainer, SourceRow)
			Else
				NewBO = CloneContainer.BaseCreateNew(CloneContainer, oRow)
			End If

			CopyClassFields(Me, CType(NewBO, BusinessObject))

			For Each ChildCollection As IBusinessObjectCollection In Me.Children.Values
				NewChildCollection = ChildCollection.DeepCopy(NewBO)
				NewBO.Children.Add(NewChildCollection.Name, NewChildCollection)
			Next

			' allow new object to set any required custom property values
			SetCustomProperties(NewBO)

			Return NewBO

		End Function

		''' <summary>
		''' When a DeepCopy is performed on a BusinessObject, this method is called before the Copy has completed
		''' to allow certain properties to get reset for anything in a cloned object, for example setting Locked value to False for a CloneContainer
		''' </summary>
		''' <param name="newItem">New cloned item</param>
		''' <remarks></remarks>
		Protected Overridable Sub SetCustomProperties(ByVal newItem As IBusinessObject)

		End Sub

		Friend Shared Sub CopyClassFields( _
		ByVal originalObject As BusinessObject, ByVal newObject As BusinessObject)
			Dim properties As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties(originalObject.GetType)
			Dim otherProperties As System.ComponentModel.PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(originalObject.GetType)
			' Only writable value-type or string properties are copied, and only those not listed
			' by [Global].App.TypeCache.
			For Each propertyDescriptor As System.ComponentModel.PropertyDescriptor In otherProperties
				If properties.IndexOf(propertyDescriptor) = -1 AndAlso ValueCopyRequired( _
				propertyDescriptor) Then
					Dim value As Object = propertyDescriptor.GetValue(originalObject)
					propertyDescriptor.SetValue(newObject, value)
				End If
			Next
		End Sub

		Friend Shared Function ValueCopyRequired( _
		ByVal propertyInfoObject As System.ComponentModel.PropertyDescriptor) As Boolean
			If (Not propertyInfoObject.IsReadOnly) AndAlso (propertyInfoObject.PropertyType.IsValueType _
			Or propertyInfoObject.PropertyType Is GetType(String)) Then
				Return True
			End If
			Return False
		End Function

		Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

			Dim Item2 As String, Item1 As String
			Dim iResult As Integer
			If Not (TypeOf obj Is BusinessObject) Then Throw New InvalidCastException("BusinessObject.CompareTo")

			Dim oBO As IBusinessObject = CType(obj, IBusinessObject)
			Dim oOwner As IBusinessObjectCollection = oBO.Container
			Dim SortProps As ISortPropertyInfoCollection = oOwner.SortProperties

			Item2 = oBO.GetSortKey
			Item1 = Me.GetSortKey

			If SortProps.Count > 0 Then
				If SortProps.Item(0).SortDirection = SortDirection.Ascending Then
					Return Item1.CompareTo(Item2)
				Else
					Return Item2.CompareTo(Item1)
				End If
			End If
			' Catch-all
			Return iResult

		End Function

		''' <summary>
		''' Utilities.StringsEqual, for the business rules that call it through Me.
		''' </summary>
		Protected Shared Function StringsEqual(ByVal Value1 As String, ByVal Value2 As String, Optional ByVal IgnoreCase As Boolean = False) As Boolean
			Return CALNENIX.Common.Utilities.StringsEqual(Value1, Value2, IgnoreCase)
		End Function

#End Region


#Region "Default values"

		Private Sub SetDefaultsForSourceRow()
			Dim Value As Object
			For Each oVp As IValuePropertyInfo In Me._Schema.ValueProperties

				Value = Nothing
				' A code property defaults to its list's default code first. The schema default is
				' used when that is empty, and null or DBNull defaults are never written.
				If oVp.PropertyType = PropertyTypeEnum.CodeProperty Then
					Value = Me.CodeGetter(CType(oVp, ICodePropertyInfo)).List.DefaultCode
				End If

				If Value Is Nothing OrElse Value = "" Then
					Value = oVp.DefaultValue
				End If

				If Value IsNot Nothing AndAlso Not (TypeOf Value Is DBNull) Then
					oVp.SetColumnValue(Me, Me._Row, Value)
				End If

			Next
		End Sub

#End Region


		Public ReadOnly Property PropertiesToDefault() As List(Of String) Implements IBusinessObject.PropertiesToDefault
			Get
				If _PropertiesToDefault Is Nothing Then _PropertiesToDefault = New List(Of String)
				Return _PropertiesToDefault
			End Get
		End Property

		Public Function GetPropertyPath(ByVal Name As String) As String Implements IBusinessObject.GetPropertyPath
			If ParentObject Is Nothing Then Return Me.Schema.PropertyInfo(Name).Name
			Return ParentObject.GetPropertyPath(Me.Container.Name) & "." & Me.Schema.PropertyInfo(Name).Name

		End Function

		''' <summary>
		''' Method to get property value at run time
		''' </summary>
		Public Function GetPropertyValue(ByVal PropertyName As String) As Object Implements IBusinessObject.GetPropertyValue
			Dim oProp As System.Reflection.PropertyInfo = Me.GetType.GetProperty(PropertyName)
			If oProp Is Nothing Then
				If _Row.Table.Columns.Contains(PropertyName) Then
					'this is a workaround to get values on business object collection.
					Return Me.Getter(PropertyName)
				Else
					Return Nothing
				End If

			ElseIf oProp.CanRead Then
				Return oProp.GetValue(Me, Nothing)
			Else
				Return Nothing
			End If
		End Function

		<Browsable(True), Bindable(True)> Public ReadOnly Property UniqueKey() As String Implements IBusinessObject.UniqueKey
			Get
				Dim sKeyName As String
				Dim oSB As New StringBuilder()
				Try
					If Me._Row.RowState = DataRowState.Detached Then Me._Row.BeginEdit()
					' Key parts are joined with "|" in schema key order, and a null part is left
					' empty. For example, keys 12, null and A give "12||A".
					For i As Integer = 0 To Me._Schema.PrimaryKey.Count - 1
						sKeyName = CType(Me._Schema.PrimaryKey(i), IValuePropertyInfo).ColumnName
						If i > 0 Then oSB.Append("|")
						If Not Me._Row.IsNull(sKeyName) Then
							oSB.Append(Me._Row(sKeyName))
						End If
					Next
				Catch ex As Exception
					Throw
				End Try

				Return oSB.ToString()
			End Get
		End Property


		Protected Friend Function ObjectSqlKey() As IFilter
			Dim oPropInfo As IValuePropertyInfo
			Dim oFil As IFilter = New Filter(Me._Schema)

			For Each oPropInfo In Me._Schema.PrimaryKey
				oFil.Add(New FilterItem(oPropInfo, oPropInfo.SQLValue(Me._Row(oPropInfo.ColumnName))))
			Next

			Return oFil
		End Function

		''' <summary>
		''' Returns a string representation of an instance of a business object. 
		''' </summary>
		''' <returns>The string representation of this instance of a business object. 
		''' </returns>
		''' 
		Public Overrides Function ToString() As String
			Return String.Format("{0} ({1})", Me.GetType().Name, Me.UniqueKey)
		End Function


		''' <summary>
		''' Determines whether the object level validation performed by this object resulted in any error or not.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Function IsValid() As Boolean Implements IBusinessObject.IsValid
			Return (Me.ValidationIssues.ErrorCount = 0)
		End Function


		''' <summary>
		''' Override this method in a business object to perform business level object to object validations.
		''' </summary>
		''' <remarks></remarks>
		Public Overridable Sub Validate() Implements IBusinessObject.Validate

			Dim oPropInfo As IValuePropertyInfo
			If Me._Row.RowState = DataRowState.Added OrElse Me._Row.RowState = DataRowState.Modified Then

				For Each oPropInfo In DirectCast(Me._Schema, ISchema).ValueProperties
					With Me.ValidationIssues
						' A writable required property is reported missing when its column is null
						' or an empty string. Only Added or Modified rows are checked.
						.Assert(((CanWrite(oPropInfo.Name) = True AndAlso _
							IsPropertyRequired(oPropInfo.Name)) AndAlso _
							False = (Not Me._Row.IsNull(oPropInfo.ColumnName) AndAlso CType(Me._Row(oPropInfo.ColumnName), String) <> "")), _
							New BusinessObjectPropertyMissingIssue(Me, oPropInfo.Name))
					End With
				Next

				Me.ValidationIssues.Assert(Me.DuplicateObjectExistsInCollection(), New DuplicateObjectIssue(Me))

			End If

			Me.ValidateCollections(False)

		End Sub

		Private Sub FetchChildrenForDelete()
			Dim oRelationship As IRelationship
			For Each oPropinfo As IPropertyInfo In DirectCast(Me.Schema, ISchema).Relationships
				oRelationship = (CType(oPropinfo, IListPropertyInfo)).Relationship

				' Unloaded many-side children of a saved object are fetched first, so RemoveAll
				' reaches rows that exist only in the database.
				If Not oRelationship.RelationshipType = RelationshipTypeEnum.OneToOne AndAlso _
				  Not Me.ObjectState = BusinessObjectState.Added AndAlso _
				  Not Me._Children.ContainsKey(oPropinfo.Name) Then
					Me.Getter(oPropinfo)
				End If
			Next
		End Sub

		''' <summary>
		''' Deletes all children of collection and the item itself. Also the row is updated to reflect deletion.
		''' If the object is in a new state, ie., it has never been saved, the RemoveAll method just clears
		''' the item from the collection.
		''' </summary>
		''' <remarks></remarks>
		Public Sub RemoveAll() Implements IBusinessObject.RemoveAll

			FetchChildrenForDelete()

			Dim oBOC As IBusinessObjectCollection

			For Each oValue As Object In Me._Children.Values
				If TypeOf oValue Is IBusinessObjectCollection Then
					oBOC = CType(oValue, IBusinessObjectCollection)
					If oBOC.Relationship.RelationshipType <> RelationshipTypeEnum.OneToOne Then
						oBOC.RemoveAll()
					End If
				End If
			Next
		End Sub

		''' <summary>
		''' Returns an array of commands for a given Business Object.
		''' </summary>
		''' <returns>Returns an instance of a RequestSet holding all commands for the complete hierarchy of the given Business Object.
		''' </returns>
		''' <remarks>This method generates DML commands for a single Business Object, and if any Business Object Levels are present, it will add the corresponding insert command of the parent and the object itself. This method in overridden, so if required you can generate Insert, Update, Delete commands for any system tables using the SYS property by inheriting from BusinessObject.
		''' </remarks>
		Public Overridable Function GetCommands() As IRequestSet Implements IBusinessObject.GetCommands
			Dim oData As New CALNENIX.DataAccess.RequestSet
			Dim iLoop As String

			' The object's own insert or update is produced only at the root or in a one-to-many
			' collection, and never for views; an edited single object that the schema declares
			' owned gets its update too. Commands from the child collections are always appended.
			If Me.Container Is Nothing OrElse _
			  Me.Container.Relationship Is Nothing OrElse _
			  Me.Container.Relationship.RelationshipType = RelationshipTypeEnum.OneToMany OrElse _
			  (Me.ObjectState = BusinessObjectState.Modified AndAlso DirectCast(Me.Container.Relationship, Relationship).DeclaredOwned) Then
				'Me.Container multi level partial load scenario.
				If Me.Schema.DatabaseObjectType <> DatabaseObjectTypeEnum.View Then
					Select Case Me.ObjectState
						Case BusinessObjectState.Added
							oData.Add(Me.GetInsertCommand())
						Case BusinessObjectState.Modified
							oData.Add(Me.GetUpdateCommand())
					End Select
				End If
			End If

			For Each iLoop In Me._Children.Keys
				oData.Add(Me._Children.Item(iLoop).GetCommands())
			Next

			Return oData

		End Function

		''' <summary>
		''' Resets the IsFilled, IsLevel1Filled and IsLevel2Filled flags after a Save has completed.
		''' This method also calls the ResetCollection method of all of its Business Object Collections.
		''' </summary>
		''' <remarks></remarks>
		Protected Friend Sub ResetItem()
			Dim Child As Object
			For Each Child In Me._Children.Values
				If TypeOf Child Is IBusinessObjectCollection Then
					DirectCast(Child, BusinessObjectCollection).ResetCollection(Nothing)
				End If
			Next
		End Sub


		''' <summary>
		''' Calls the AfterSave method and the AfterSave method for all the
		''' Business Object Levels of this Object.
		''' </summary>
		''' <remarks></remarks>
		Protected Friend Sub TriggerAfterSaveEvent(ByVal Saved As Boolean)
			Dim Child As Object
			Dim oBOC As IBusinessObjectCollection
			' After a save the object becomes Unchanged and no longer new. The event is then
			' cascaded to every child collection except one-to-one.
			Me.IsNewObjectFlag = False
			Me.SetObjectState(BusinessObjectState.Unchanged)

			For Each Child In Me._Children.Values
				If TypeOf Child Is IBusinessObjectCollection Then
					oBOC = CType(Child, IBusinessObjectCollection)
					If oBOC.Relationship.RelationshipType <> RelationshipTypeEnum.OneToOne Then
						oBOC.TriggerAfterSaveEvent(Saved)
					End If
				End If
			Next

		End Sub

		Private Sub IBusinessObject_TriggerAfterSaveEvent(ByVal Saved As Boolean) Implements IBusinessObject.TriggerAfterSaveEvent
			Me.TriggerAfterSaveEvent(Saved)
		End Sub


		''' <summary>
		''' Sets the state of the current object to the object state given.
		''' </summary>
		''' <param name="state">New object state</param>
		''' <remarks></remarks>
		Public Sub SetObjectState(ByVal state As BusinessObjectState) Implements IBusinessObject.SetObjectState
			Me._Row.Item("_ObjectState") = state
		End Sub


		''' <summary>
		''' Calls the BeforeSave method and checks the Cancel parameter before it 
		''' calls the BeforeSave method for each Business Object Level.
		''' </summary>
		''' <param name="Cancel">True if this save should be cancelled.</param>
		''' <remarks></remarks>
		Protected Friend Sub TriggerBeforeSaveEvent(ByVal Cancel As Boolean)
			Dim Child As Object
			Dim oBOC As IBusinessObjectCollection

			For Each Child In Me._Children.Values
				If TypeOf Child Is IBusinessObjectCollection Then
					oBOC = CType(Child, IBusinessObjectCollection)
					If oBOC.Relationship.RelationshipType <> RelationshipTypeEnum.OneToOne Then
						oBOC.TriggerBeforeSaveEvent(Cancel)
					End If
				End If
			Next
		End Sub

		Private Sub IBusinessObject_TriggerBeforeSaveEvent(ByVal Cancel As Boolean) Implements IBusinessObject.TriggerBeforeSaveEvent
			Me.TriggerBeforeSaveEvent(Cancel)
		End Sub


		Public Function GetInsertCommand() As IRequest

			' An object created with a temporary key receives its real number here, just before
			' the insert columns are read. This has to happen before the loop below, or the
			' placeholder value would be sent.
			If Me.HasTemporaryKey Then Me.NewKey(False)

			Dim oPropInfo As IValuePropertyInfo
			Dim oInsertCmd As New CALNENIX.DataAccess.InsertRequest

			oInsertCmd.TableName = Me._Schema.TableName

			Dim sPropertyName As String
			Dim sPropertyValue As String
			For Each oPropInfo In Me._Schema.ValueProperties
				If oPropInfo.Type Is Nothing OrElse oPropInfo.Type.Name <> "Object" Then
					sPropertyName = oPropInfo.ColumnName
					Select Case oPropInfo.Name.ToString.ToLower
						Case "addedby"
							oPropInfo.SetColumnValue(Me, Me._Row, Me.AddModOperatorAlias)
					End Select
					If oPropInfo.Unicode Then
						sPropertyValue = oPropInfo.UnicodeQuotedValue(Me._Row(sPropertyName))
					Else
						sPropertyValue = oPropInfo.QuotedValue(Me._Row(sPropertyName))
					End If
					' Empty strings and nulls are left out of the insert, so those columns are not
					' set by this request. ADDDATE is never sent.
					If sPropertyValue <> "''" AndAlso sPropertyValue <> "null" AndAlso sPropertyName.ToUpper <> "ADDDATE" Then oInsertCmd.AddColumn(oPropInfo.ColumnName, sPropertyValue)
				End If
			Next

			Return oInsertCmd

		End Function

		Public Function GetUpdateCommand() As IRequest

			Dim oPropInfo As IValuePropertyInfo
			Dim oUpdateCmd As New CALNENIX.DataAccess.UpdateRequest
			oUpdateCmd.TableName = Me._Schema.TableName

			Dim OrigValue As String
			Dim CurrValue As String
			Dim sPropertyName As String
			Dim sPropertyValue As String

			For Each oPropInfo In Me._Schema.ValueProperties
				sPropertyName = oPropInfo.ColumnName
				'update the changedby information in the current row only.
				If oPropInfo.Name.ToString.ToLower = "changedon" Then
					' The change date is set by the database clock in the statement. The local row
					' gets the server time so the in-memory copy matches without a reload.
					oUpdateCmd.AddColumn(sPropertyName, "Getdate()")
					oPropInfo.SetColumnValue(Me, Me._Row, [Global].ServerDateTime)
				Else
					If oPropInfo.Name.ToString.ToLower = "changedby" Then
						oPropInfo.SetColumnValue(Me, Me._Row, Me.AddModOperatorAlias)
					End If
					' Optimistic concurrency: the update only matches when the stored id still
					' equals the original value, and the row is bumped from that original. For
					' example, original 5 gives the condition CONCURRENCYID=5 and sends 6.
					If oPropInfo.Name.ToString.ToLower = "concurrencyid" Then
						oUpdateCmd.AddCondition(sPropertyName & "=" & oPropInfo.QuotedValue(Me._Row(sPropertyName, DataRowVersion.Original)))
						oPropInfo.SetColumnValue(Me, Me._Row, (Me._Row(sPropertyName, DataRowVersion.Original) + 1))
					End If

					If oPropInfo.IsValueType AndAlso (oPropInfo.Type Is Nothing OrElse oPropInfo.Type.Name <> "Object") Then

						' Key columns become WHERE conditions. Note that OrigValue holds the
						' current version and CurrValue holds the original version.
						If oPropInfo.KeyPosition > 0 Then
							If oPropInfo.Unicode Then
								OrigValue = oPropInfo.UnicodeQuotedValue(Me._Row(sPropertyName))
								CurrValue = oPropInfo.UnicodeQuotedValue(Me._Row(sPropertyName, DataRowVersion.Original))
							Else
								OrigValue = oPropInfo.QuotedValue(Me._Row(sPropertyName))
								CurrValue = oPropInfo.QuotedValue(Me._Row(sPropertyName, DataRowVersion.Original))
							End If

							' With both versions present, the row is located by its original key.
							' A key column that was edited is also written back as a SET column.
							If (Me._Row.HasVersion(DataRowVersion.Current) AndAlso Me._Row.HasVersion(DataRowVersion.Original)) Then

								If (OrigValue.ToLower().Equals("null")) Then
									oUpdateCmd.AddCondition(oPropInfo.ColumnName & " is null")
								Else
									oUpdateCmd.AddCondition(oPropInfo.ColumnName & " = " & CurrValue)
								End If

								If OrigValue <> CurrValue Then
									If oPropInfo.Unicode Then
										oUpdateCmd.AddColumn(sPropertyName, oPropInfo.UnicodeQuotedValue(Me._Row(sPropertyName)))
									Else
										oUpdateCmd.AddColumn(sPropertyName, oPropInfo.QuotedValue(Me._Row(sPropertyName)))
									End If
								End If

							Else

								If (OrigValue.ToLower().Equals("null")) Then
									oUpdateCmd.AddCondition(oPropInfo.ColumnName & " is null")
								Else
									oUpdateCmd.AddCondition(oPropInfo.ColumnName & " = " & OrigValue)
								End If
							End If

						Else

							If (Me._Row.HasVersion(DataRowVersion.Current) AndAlso Me._Row.HasVersion(DataRowVersion.Original)) Then
								If Me.IsUpdateRequiredForColumn(sPropertyName) Then

									If oPropInfo.Unicode Then
										sPropertyValue = oPropInfo.UnicodeQuotedValue(Me._Row(sPropertyName))
									Else
										sPropertyValue = oPropInfo.QuotedValue(Me._Row(sPropertyName))
									End If

									' Only columns whose value actually changed are sent. An empty
									' quoted string is written as NULL.
									If sPropertyValue = "''" Then
										oUpdateCmd.AddColumn(sPropertyName, "NULL")
									Else
										oUpdateCmd.AddColumn(sPropertyName, sPropertyValue)
									End If
								End If
							Else

								If oPropInfo.Unicode Then
									sPropertyValue = oPropInfo.UnicodeQuotedValue(Me._Row(sPropertyName))
								Else
									sPropertyValue = oPropInfo.QuotedValue(Me._Row(sPropertyName))
								End If

								If sPropertyValue = "''" Then
									oUpdateCmd.AddColumn(sPropertyName, "NULL")
								Else
									oUpdateCmd.AddColumn(sPropertyName, sPropertyValue)
								End If
							End If

						End If


					End If
				End If
			Next

			Return oUpdateCmd

		End Function

		Private Function IsUpdateRequiredForColumn(ByVal ColName As String) As Boolean
			' A column counts as changed when exactly one of the two versions is null, or when
			' both are non-null and differ. Null on both sides is not a change.
			If Me._Row(ColName, DataRowVersion.Current) Is DBNull.Value AndAlso Me._Row(ColName, DataRowVersion.Original) Is DBNull.Value Then
				'No value both. Do Nothing
				Return False
			ElseIf Me._Row(ColName, DataRowVersion.Current) Is DBNull.Value AndAlso Not Me._Row(ColName, DataRowVersion.Original) Is DBNull.Value Then
				Return True
			ElseIf Not Me._Row(ColName, DataRowVersion.Current) Is DBNull.Value AndAlso Me._Row(ColName, DataRowVersion.Original) Is DBNull.Value Then
				Return True
			Else
				If Not Me._Row(ColName, DataRowVersion.Current) = Me._Row(ColName, DataRowVersion.Original) Then Return True
			End If

			Return False

		End Function

		Public Function GetDeleteCommand() As IRequest

			Dim oPropInfo As IValuePropertyInfo
			Dim oDeleteCmd As New CALNENIX.DataAccess.DeleteRequest(Nothing)
			oDeleteCmd.TableName = Me._Schema.TableName
			' Each primary key column becomes an equality condition on the row's current value.
			For Each oPropInfo In Me._Schema.PrimaryKey
				If oPropInfo.Unicode Then
					oDeleteCmd.AddCondition(oPropInfo.ColumnName & "=" & oPropInfo.UnicodeQuotedValue(Me._Row(oPropInfo.ColumnName)))
				Else
					oDeleteCmd.AddCondition(oPropInfo.ColumnName & "=" & oPropInfo.QuotedValue(Me._Row(oPropInfo.ColumnName)))
				End If
			Next

			Return oDeleteCmd

		End Function

		Public Function SetNull(ByVal PropertyName As String) As Boolean Implements IBusinessObject.SetNull
			' Goes through Setter, so the read-only rules also apply to clearing a value.
			Return Setter(PropertyName, Nothing)
		End Function

		Public Sub AddAppServerResourceToBeDeleted(ByVal ResourceType As CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType, ByVal Subfolder As String, ByVal FileName As String) Implements IBusinessObject.AddAppServerResourceToBeDeleted

			Dim oRootBO As IBusinessObject = Me.RootObject
			' The resource is queued on the root object's container, so a save from the root
			' handles it. A root without a container throws.
			If oRootBO IsNot Nothing AndAlso oRootBO.Container IsNot Nothing Then
				oRootBO.Container.AddAppServerResourceToBeDeleted(ResourceType, Subfolder, FileName)
			Else
				Throw New ApplicationException("Root object does not have any container collection.")
			End If

		End Sub

		Public Property [ReadOnly](ByVal PropertyName As String) As Boolean Implements IBusinessObject.[ReadOnly]
			Get
				Return Not CanWrite(PropertyName)
			End Get
			Set(ByVal Value As Boolean)
				If Value Then
					' DynamicReadOnlyProperties is used as a set of names, so the stored value is
					' always Nothing. Bound controls are notified either way.
					If Not Me.DynamicReadOnlyProperties.ContainsKey(PropertyName) Then
						Me._DynamicReadOnlyProperties.Add(PropertyName, Nothing)
					End If
				Else
					If Me.DynamicReadOnlyProperties.ContainsKey(PropertyName) Then
						Me._DynamicReadOnlyProperties.Remove(PropertyName)
					End If
				End If
				Me.NotifyPropertyChanged(PropertyName)
			End Set
		End Property

		''' <summary>
		''' Determines whether a property is editable.
		''' </summary>
		''' <param name="PropertyName">Name of the Property to be tested</param>
		''' <value></value>
		''' <returns></returns>
		''' <remarks>If the current property is marked as readonly in schema or if the current object value equals
		''' the readonly property value then the property is not editable.</remarks>
		Public ReadOnly Property CanWrite(ByVal PropertyName As String) As Boolean
			Get
				Dim oInfo As System.Reflection.PropertyInfo = Me.GetType.GetProperty(PropertyName)

				If Not oInfo Is Nothing Then
					If oInfo.CanWrite = False Then Return False
				End If

				If Not Me._DynamicReadOnlyProperties Is Nothing AndAlso Me._DynamicReadOnlyProperties.ContainsKey(PropertyName) Then Return False

				Dim vp As IPropertyInfo = CType(Me._Schema.PropertyInfo(PropertyName), IPropertyInfo)

				If vp Is Nothing Then Return False

				' And binds tighter than OrElse here: read-only on insert applies to Added rows,
				' and read-only on update applies to Unchanged or Modified rows. Detached rows
				' stay writable.
				If vp.IsReadOnly.OnInsert AndAlso Me._Row.RowState = DataRowState.Added OrElse _
				  (vp.IsReadOnly.OnUpdate AndAlso (Me._Row.RowState = DataRowState.Unchanged OrElse Me._Row.RowState = DataRowState.Modified)) Then
					Return False
				Else
					Return True
				End If

			End Get
		End Property

		''' <summary>
		''' Reference to encapsulated Container.SearchObject
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Browsable(False), Bindable(True)> _
		Public Overridable ReadOnly Property SearchObject() As ISearchObject
			Get
				' if there is no container for this business object
				' (as is the case when a business object was created programmatically), 
				' then no searchobject is expected.
				If Me._Container Is Nothing Then Return Nothing

				' return routed reference to the searchobject instance
				Return Me._Container.SearchObject
			End Get
		End Property


		''' <summary>
		''' Returns true if the current object or any of its children have changes with states other than Unchanged or Detached.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Browsable(False), Bindable(False)>
		Public ReadOnly Property IsDirty() As Boolean Implements IBusinessObject.IsDirty
			Get
				Dim returnValue As Boolean
				If Me.SourceRow IsNot Nothing AndAlso Me.SourceRow.RowState <> DataRowState.Unchanged AndAlso Me.SourceRow.RowState <> DataRowState.Detached Then
					Return True
				Else
					' Child collections are checked in parallel. The shared flag is only ever set
					' to True, and the first dirty child stops the loop.
					System.Threading.Tasks.Parallel.ForEach(Of ChildItem)(Me.Children, _
					  Sub(oChild As ChildItem, loopState As System.Threading.Tasks.ParallelLoopState)
						  If Not oChild Is Nothing AndAlso Not oChild.Value Is Nothing AndAlso oChild.Value.IsDirty Then
							  returnValue = True
							  loopState.Stop()
						  End If
					  End Sub)

					Return returnValue

				End If
			End Get
		End Property

		Public Property Required(ByVal PropertyName As String) As Boolean Implements IBusinessObject.Required
			Get
				Return IsPropertyRequired(PropertyName)
			End Get
			Set(value As Boolean)
				If value Then
					If Not Me.DynamicRequiredProperties.ContainsKey(PropertyName) Then
						Me._DynamicRequiredProperties.Add(PropertyName, Nothing)
					End If
				Else
					If Me.DynamicRequiredProperties.ContainsKey(PropertyName) Then
						Me._DynamicRequiredProperties.Remove(PropertyName)
					End If
				End If
				Me.NotifyPropertyChanged(PropertyName)
			End Set
		End Property

		Public ReadOnly Property IsPropertyRequired(ByVal PropertyName As String) As Boolean
			Get
				Dim blnReturn As Boolean = False

				Dim vp As IPropertyInfo = CType(Me._Schema.PropertyInfo(PropertyName), IPropertyInfo)
				If Not vp Is Nothing Then
					' A property is required when the schema says so or when it was marked through
					' Required.
					If vp.IsRequired Then
						blnReturn = True
					ElseIf Not Me._DynamicRequiredProperties Is Nothing AndAlso Me._DynamicRequiredProperties.ContainsKey(PropertyName) Then
						blnReturn = True
					End If
				End If

				Return blnReturn

			End Get
		End Property


#Region " Object State Management "


		Public ReadOnly Property ObjectState() As BusinessObjectState Implements IBusinessObject.ObjectState
			Get
				Dim ReturnValue As BusinessObjectState = BusinessObjectState.Unknown
				If Not Me._Row Is Nothing Then
					' An object with no row reports Unknown.
					Select Case Me._Row.RowState
						Case DataRowState.Added  'Insert
							ReturnValue = BusinessObjectState.Added

						Case DataRowState.Deleted  'Delete
							ReturnValue = BusinessObjectState.Deleted

						Case DataRowState.Detached
							ReturnValue = BusinessObjectState.Detached

						Case DataRowState.Modified 'Update
							ReturnValue = BusinessObjectState.Modified

						Case DataRowState.Unchanged 'none
							ReturnValue = BusinessObjectState.Unchanged

						Case Else
							Throw New ApplicationException("Could not find object state for " & Me.GetType().ToString)
					End Select
				End If

				Return ReturnValue

			End Get
		End Property

		''' <summary>
		''' Determines whether the PropertyName given has undergone any change or not.
		''' </summary>
		''' <param name="PropertyName">Property to be tested</param>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public ReadOnly Property IsPropertyValueChanged(ByVal PropertyName As String) As Boolean Implements IBusinessObject.IsPropertyValueChanged
			Get
				IsPropertyValueChanged = False

				If ObjectState = BusinessObjectState.Added Then Exit Property

				Dim oProp As IPropertyInfo = CType(Me._Schema.PropertyInfo(PropertyName), IPropertyInfo)
				If Not oProp Is Nothing Then

					Me.CheckFillState(CType(oProp, IValuePropertyInfo))

					Dim oValOrig As Object
					Dim sColumnName As String
					Select Case oProp.PropertyType
						Case PropertyTypeEnum.ValueProperty
							sColumnName = CType(oProp, IValuePropertyInfo).ColumnName
							oValOrig = Me.SourceRow(sColumnName, DataRowVersion.Original)
							' Added objects always report False. A value counts as changed only
							' when the current value is non-null and the original is null or
							' different, so a value cleared to null reports False.
							If Me.SourceRow.IsNull(sColumnName) = False _
							AndAlso (Convert.IsDBNull(oValOrig) OrElse Not oValOrig = Me.SourceRow(sColumnName, DataRowVersion.Current)) Then
								Return True
							End If

						Case PropertyTypeEnum.CodeProperty
							sColumnName = CType(oProp, ICodePropertyInfo).ColumnName
							oValOrig = Me.SourceRow(sColumnName, DataRowVersion.Original)
							If Me.SourceRow.IsNull(sColumnName) = False _
							AndAlso (Convert.IsDBNull(oValOrig) OrElse Not oValOrig = Me.SourceRow(sColumnName, DataRowVersion.Current)) Then
								Return True
							End If
					End Select
				End If
			End Get
		End Property


		''' <summary>
		''' Returns the original data or the data since the last Sync or Save.
		''' </summary>
		''' <param name="PropertyName"></param>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public ReadOnly Property GetOriginalPropertyValue(ByVal PropertyName As String) As Object Implements IBusinessObject.GetOriginalPropertyValue
			Get
				If ObjectState = BusinessObjectState.Added Then Return Nothing

				Dim oProp As IPropertyInfo = CType(Me._Schema.PropertyInfo(PropertyName), IPropertyInfo)
				If Not oProp Is Nothing Then

					Me.CheckFillState(CType(oProp, IValuePropertyInfo))

					Dim oValOrig As Object
					Dim sColumnName As String
					Select Case oProp.PropertyType
						Case PropertyTypeEnum.ValueProperty
							sColumnName = CType(oProp, IValuePropertyInfo).ColumnName
							oValOrig = Me.SourceRow(sColumnName, DataRowVersion.Original)
							If oValOrig Is DBNull.Value Then
								Return Nothing
							Else
								Return oValOrig
							End If

						Case PropertyTypeEnum.CodeProperty
							sColumnName = CType(oProp, ICodePropertyInfo).ColumnName
							oValOrig = Me.SourceRow(sColumnName, DataRowVersion.Original)
							If oValOrig Is DBNull.Value Then
								Return Nothing
							Else
								Return oValOrig
							End If
					End Select
				End If
			End Get
		End Property

#End Region


		Public Sub AddCodeRequest(ByVal HashKey As String, ByVal QueryRequest As QueryRequest) Implements IBusinessObject.AddCodeRequest

			If _ApplicationCodeRequests Is Nothing Then _ApplicationCodeRequests = New QueryRequestCollection
			' HashKeyList is created lazily and records only non-null keys. The request itself is
			' always added.
			If HashKey IsNot Nothing Then
				If Me._HashKeyList Is Nothing Then Me._HashKeyList = New ArrayList
				Me._HashKeyList.Add(HashKey)
			End If
			Me._ApplicationCodeRequests.Add(QueryRequest)

		End Sub

		Private _ApplicationCodeRequests As QueryRequestCollection
		Public ReadOnly Property ApplicationCodeRequests() As QueryRequestCollection Implements IBusinessObject.ApplicationCodeRequests
			Get
				Return _ApplicationCodeRequests
			End Get
		End Property

		Private _HashKeyList As ArrayList

		Protected ReadOnly Property HashKeyList() As ArrayList Implements IBusinessObject.HashKeyList
			Get
				Return _HashKeyList
			End Get
		End Property

		''' <summary>
		''' Flag to indicate whether the codes are prefetched using ExtendedFill.
		''' </summary>
		''' <remarks></remarks>
		Private _IsCodesPrefetched As Boolean

		Public Property IsCodesPrefetched() As Boolean Implements IBusinessObject.IsCodesPrefetched
			Get
				Return _IsCodesPrefetched
			End Get
			Set(ByVal Value As Boolean)
				_IsCodesPrefetched = Value
			End Set
		End Property


		''' <summary>
		''' Stores whether propertychange event should be fired or not.
		''' </summary>
		''' <remarks></remarks>
		Public Property DisableNotifyPropertyChange() As Boolean Implements IBusinessObject.DisableNotifyPropertyChange
			Get
				Return _DisableNotifyPropertyChange
			End Get
			Set(ByVal Value As Boolean)
				_DisableNotifyPropertyChange = Value
			End Set
		End Property

		Private _IsNewObjectFlag As Boolean
		Private _DisableNotifyPropertyChange As Boolean
		Private _PropertiesToDefault As List(Of String)
		Private _ClonedObjectHashCode As Integer
#Region "XML serialization"

		''' <summary>
		''' Method implementation for IXmlSerializable
		''' </summary>
		''' <returns>null reference</returns>
		''' 
		Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
			Return Nothing
		End Function


		''' <summary>
		''' Method implementation for IXmlSerializable
		''' Business Object collection can be deserialized, but not itmes inside it
		''' </summary>
		Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
			'This exception will be thrown when someone tries to deserialize the BusinessObject rather than BusinessObjectCollection.
			Throw New NotSupportedException("Only Business Object Collection deserialization is supported.")
		End Sub

		''' <summary>
		''' Method implementation for IXmlSerializable
		''' Business Rules:
		''' All objects that have not been filled are not serialized
		''' Objects are serialized with only primary keys and data columns
		''' Only non-temporary keys are serialized
		''' Non-editable child collections are not serialized
		''' All objects inside an editable child collection are serialized
		''' </summary>
		Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
			' Only the outermost WriteXml call creates the serialization context and cleans it up,
			' so nested objects share the caller's context. Cleanup errors are ignored.
			Dim initializedContext As Boolean = SerializationContextManager.SerializationContext Is Nothing
			Try
				If initializedContext Then
					SerializationContextManager.InitializeSerializationContext(XmlSerializationPropertyTypes.PrimaryKeys Or XmlSerializationPropertyTypes.Data, Me.GetType, False)
				End If
				SerializationContextManager.SerializationContext.SerializeBusinessObject(writer, Me)
			Finally
				Try
					If initializedContext Then
						SerializationContextManager.CleanUpSerializationContext()
					End If
				Catch ex As Exception
				End Try
			End Try
		End Sub

#End Region

#Region "Cascade Cancel to Handle Serialization"
		Private _Editing As Boolean

		Public Sub BeginEdit() Implements IEditableObject.BeginEdit
			If Not Me._Editing Then

				Me._Editing = True

				For Each key As String In Me._Children.Keys
					'Cascade BeginEdit() to Children Collection
					For Each bo As BusinessObject In CType(Me._Children(key), BusinessObjectCollection)
						bo.BeginEdit()
					Next
				Next
			End If
		End Sub

		Public Overridable Sub CancelEdit() Implements IEditableObject.CancelEdit
			'Save is disabled, till the current operation is complete
			Me.Container.BeginUpdate()

			Me.RemoveChildren()
			' The state is read before the undo, because after it the object is either removed or
			' Unchanged.
			Dim TriggerListReset As Boolean = Not (Me.ObjectState = BusinessObjectState.Unchanged)

			'Undo current object operation
			If Me.ObjectState = BusinessObjectState.Added Then
				'Remove the current object
				If Not Container Is Nothing AndAlso Container.AllowRemove Then Container.Remove(Me)
			Else
				' A saved object restores its deleted children and rolls its row back to the
				' original values.
				Me.RestoreDeletes()
				Me.SourceRow.RejectChanges()
			End If

			'Enable Save now that the operation is completed
			Me.Container.EndUpdate()

			'Save is a heavy process. So raise list change event only when there are changes
			If TriggerListReset Then DirectCast(Me.Container, BusinessObjectCollection).RaiseListChanged()
		End Sub

		''' <summary>
		''' Calls CancelEdit for all its children based on relationship. 
		''' Helps in cascading cancel operation to perform correctly.
		''' </summary>
		''' <remarks></remarks>
		Public Sub RemoveChildren()

			Dim oBOC As IBusinessObjectCollection

			For Each oValue As Object In Me._Children.Values
				oBOC = CType(oValue, IBusinessObjectCollection)
				If oBOC.Relationship.RelationshipType <> RelationshipTypeEnum.OneToOne Then
					' Each child's CancelEdit may remove it from the collection, so walking from
					' the end keeps the remaining indices valid.
					For i1 As Integer = oBOC.Count - 1 To 0 Step -1
						oBOC.Item(i1).CancelEdit()
					Next
				End If
			Next

		End Sub

		Public Sub EndEdit() Implements IEditableObject.EndEdit
			If Me._Editing Then
				Me._Editing = False

				For Each key As String In Me._Children.Keys
					'Cascade EndEdit() to Children Collection
					For Each bo As BusinessObject In CType(Me._Children(key), BusinessObjectCollection)
						bo.EndEdit()
					Next
				Next
			End If
		End Sub

		Public Overridable ReadOnly Property CanDelete() As Boolean Implements IBusinessObject.CanDelete
			Get
				Return True
			End Get
		End Property

#End Region

#Region "IBusinessObject Implementation"

		Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

		Public Sub NotifyPropertyChanged(ByVal propertyName As String)

			Try
				If DisableNotifyPropertyChange = False Then
					RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
				End If

			Catch ex As Exception
				Throw

			End Try

		End Sub

		Public Function GetPrimaryKeyValues(ByVal row As DataRow) As Object()
			' Values follow the schema key order, matching the order the constructor uses when it
			' sets Table.PrimaryKey for Rows.Find.
			Dim oKeyArray(Me._Schema.PrimaryKey.Count - 1) As Object
			For i As Integer = 0 To Me._Schema.PrimaryKey.Count - 1
				oKeyArray(i) = row.Item(CType(Me._Schema.PrimaryKey(i), IValuePropertyInfo).ColumnName)
			Next

			Return oKeyArray

		End Function


		Public ReadOnly Property GetSortKey() As String Implements IBusinessObject.GetSortKey
			Get
				Dim Item As Object
				Dim sb As New StringBuilder
				For Each oSP As ISortPropertyInfo In Me.Container.SortProperties
					Try
						Item = Me.Getter(oSP.PropertyName)
					Catch ex As PropertyNotFoundException
						Item = Nothing
					End Try

					If Not Item Is Nothing AndAlso Not TypeOf Item Is DBNull Then
						' Numbers are zero-padded to 13 digits and dates are written as
						' yyyyMMddHHmm digits, so comparing the keys as strings follows numeric
						' and date order. For example, 42 becomes "0000000000042".
						If Functions.IsNumeric(Item) Then
							sb.AppendFormat("{0:0############}", Item)
						ElseIf Functions.IsDate(Item.ToString()) Then
							'date add 0 for padding. for e.g., 3rd date and 12 date
							sb.Append(CDate(Item).ToString("yyyy/MM/dd/HH/mm")).Replace("/", "")
						Else
							sb.Append(Item.ToString())
						End If
					End If
				Next
				GetSortKey = sb.ToString()
			End Get
		End Property

		Public Function GetCollection(ByVal [Namespace] As Enumerations.NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection Implements IBusinessObject.GetCollection
			Return Me.Container.GetCollection([Namespace], TypeName)
		End Function

		Public Function GetCollection(ByVal oType As Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection Implements IBusinessObject.GetCollection
			Return Me.Container.GetCollection(oType, Name, ParentObject)
		End Function

		''' <summary>
		''' A collection in this object's context, of the class that implements the collection
		''' interface T (e.g. GetCollection(Of ICustomers)()).
		''' </summary>
		Public Function GetCollection(Of T As IBusinessObjectCollection)() As T
			Return CType(GetCollection(App.GetAPITypeForInterface(GetType(T)), String.Empty, Nothing), T)
		End Function

		Public Function GetCollectionReadOnly(ByVal [Namespace] As Enumerations.NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection Implements IBusinessObject.GetCollectionReadOnly
			Return Me.Container.GetCollectionReadOnly([Namespace], TypeName)

		End Function

		Public ReadOnly Property BusinessContext() As BusinessContext Implements IBusinessObject.BusinessContext
			Get
				Try
					Return Me.Container.BusinessContext

				Catch ex As Exception
					' Any failure to reach the container's context, including a missing container,
					' is reported with this message.
					Throw New Exception("Container does not exist for " & Me.GetType.Name)
				End Try
			End Get
		End Property

		''' <summary>
		''' These are workarounds for making sure framework does not blow out in compact client.
		''' Going fwd, all the logic needs to be updated accordingly for using this serialization.
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		''' <remarks></remarks>

		Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

		End Sub

		''' <summary>
		''' This is a read only property.This is used to get the Operaor Alias(normally login id) of the current user in an appServer isolated environment.
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable ReadOnly Property AddModOperatorAlias As String Implements IBusinessObject.AddModOperatorAlias
			Get
				' Without a container, the alias falls back to the application context's user id.
				If Me.Container IsNot Nothing Then
					Return Me.Container.AddModOperatorAlias
				Else
					Return [Global].App.Context.UserId
				End If
			End Get
		End Property

		''' <summary>
		''' API to Set property to prefetch
		''' </summary>
		''' <param name="PropertyName"></param>
		''' <remarks></remarks>
		Public Sub ListPrefetched(ByVal PropertyName As String) Implements IBusinessObject.ListPrefetched
			If _PrefetchedListProperties Is Nothing Then _PrefetchedListProperties = New List(Of String)()
			If Not _PrefetchedListProperties.Contains(PropertyName) Then
				_PrefetchedListProperties.Add(PropertyName)
			End If
		End Sub

		''' <summary>
		''' Getter function of PrefetchedList
		''' </summary>
		''' <param name="PropertyName"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function IsListPrefetched(ByVal PropertyName As String) As Boolean
			If _PrefetchedListProperties Is Nothing OrElse Not _PrefetchedListProperties.Contains(PropertyName) Then
				Return False
			End If
			Return True
		End Function

		Private _PrefetchedListProperties As Generic.List(Of String)
#End Region

	End Class
End Namespace
