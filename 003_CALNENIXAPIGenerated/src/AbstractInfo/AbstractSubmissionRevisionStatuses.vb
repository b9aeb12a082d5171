' Defines a bindable, serializable collection of abstract submission revision status records and
' is compiled only when the project type is not CompactFramework. The class inherits its list,
' fill and persistence behaviour from BusinessObjectCollection and overrides two setup methods.
' InitializeClass names the collection and resolves the concrete list and item types through
' App.GetAPITypeForInterface. InitializeSchema describes the ABS_SUBMISSION_REVISION_STATUS table
' field by field. The typed members cast what the base returns to the status interface, and
' Fill(RevisionId) narrows loading through the shared Filter before calling the parameterless
' Fill.
#If _MyType <> "CompactFramework" Then
Imports System
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX
Imports CALNENIX.Shared

Namespace AbstractInfo


	<System.Serializable()> _
	<System.ComponentModel.Description("A collection of Abstract Submission Revision Status objects")> _
	<System.ComponentModel.Bindable(True)> _
	<System.ComponentModel.ListBindable(True)> _
	Public Class AbstractSubmissionRevisionStatuses
		Inherits BusinessObjectCollection
		Implements API.AbstractInfo.IAbstractSubmissionRevisionStatuses

#Region " Constructors "

		''' <summary>
		''' Each constructor forwards its arguments unchanged to the matching base constructor and
		''' adds no setup of its own.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' This constructor takes SerializationInfo and StreamingContext, which is the signature
		''' used when rebuilding an object during deserialization. Together with the Serializable
		''' attribute, it lets a stored collection be restored.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Class initialization "

		Protected Overrides Sub InitializeClass()
			' Only an empty name is replaced, so a name already assigned, for example through the
			' Name and ParentObject constructor, is kept.
			If Name.Length = 0 Then
				Name = "AbstractSubmissionRevisionStatuses"
			End If


			CALNENIXNamespace = NamespaceEnum.AbstractInfo

			' Each interface is stored before it is passed to GetAPITypeForInterface, so the list
			' and item fields pair an interface with the concrete type App maps to it.
			_ListInterface = GetType(API.AbstractInfo.IAbstractSubmissionRevisionStatuses)
			_ListType = App.GetAPITypeForInterface(_ListInterface)

			_ItemInterface = GetType(API.AbstractInfo.IAbstractSubmissionRevisionStatus)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region " IGA Methods implementations "

		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractSubmissionRevisionStatus Implements API.AbstractInfo.IAbstractSubmissionRevisionStatuses.Item
			Get
				' An out-of-range index returns Nothing instead of throwing. With three items,
				' indexes 0 to 2 return an item, while -1 or 3 return Nothing.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return CType(MyBase.Item(nIndex), API.AbstractInfo.IAbstractSubmissionRevisionStatus)
				End If

				Return Nothing
			End Get
		End Property

#Region " FetchByX methods "

		Public Overridable Overloads Sub Fill(ByVal RevisionId As Long)

			' Resetting first clears any earlier criteria, so RevisionId is the only filter the
			' following Fill sees. CStr turns a value such as 42 into "42".
			Filter.Reset()
			Filter.Add("RevisionId", CStr(RevisionId))

			Fill()
		End Sub

#End Region

#End Region

#Region " IList methods "

		''' <summary>
		''' After delegating to the base Add, the method reports Count - 1, the last index. With two
		''' items before the call, it returns 2.
		''' </summary>
		Public Function Add(ByVal Item As API.AbstractInfo.IAbstractSubmissionRevisionStatus) As Integer Implements API.AbstractInfo.IAbstractSubmissionRevisionStatuses.Add
			MyBase.Add(Item)
			Return Count - 1
		End Function

		''' <summary>
		''' Creates a new AbstractSubmissionRevisionStatus object, initializes it (generates the Id for it), adds it 
		''' to the collection and returns to the caller.
		''' </summary>
		Public Shadows Function AddNew() As API.AbstractInfo.IAbstractSubmissionRevisionStatus Implements API.AbstractInfo.IAbstractSubmissionRevisionStatuses.AddNew
			Return CType(MyBase.AddNew(), API.AbstractInfo.IAbstractSubmissionRevisionStatus)
		End Function

		''' <summary>
		''' Creates a new AbstractSubmissionRevisionStatus object, initializes it (generates the Id for it) and returns to the caller.
		''' The object is not added to the collection. If the object shall be added to the collection use the AddNew method
		''' </summary>
		Public Shadows Function CreateNew() As API.AbstractInfo.IAbstractSubmissionRevisionStatus Implements API.AbstractInfo.IAbstractSubmissionRevisionStatuses.CreateNew
			' The object comes from BaseCreateNew and is flagged as new before it is cast. The
			' collection is left unchanged.
			Dim New_Item As IBusinessObject = MyBase.BaseCreateNew()
			New_Item.IsNewObjectFlag = True
			Return CType(New_Item, API.AbstractInfo.IAbstractSubmissionRevisionStatus)
		End Function

		Public Sub Remove(ByVal Item As API.AbstractInfo.IAbstractSubmissionRevisionStatus) Implements API.AbstractInfo.IAbstractSubmissionRevisionStatuses.Remove
			' The method narrows the base Remove to the status interface type.
			MyBase.Remove(Item)
		End Sub

#End Region

		Protected Overrides Sub InitializeSchema()

			' The schema name is the full name of the list interface, which ties this table
			' description to IAbstractSubmissionRevisionStatuses.
			Dim S As New Core.Schema
			S.Name = _ListInterface.FullName
			S.ItemCaption = "Abstract Submission Revision Status"
			S.TableName = "ABS_SUBMISSION_REVISION_STATUS"
			' CBool("False") evaluates to False, so the primary search group is not used.
			S.UsePrimarySearchGroup = CBool("False")
			S.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			With S
				Dim P0 As New Core.LongValuePropertyInfo
				With P0
					.Name = "RevisionId"
					.ColumnName = "REVISION_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Revision Id"
					.Description = "Revision Id"
					.IsValueType = True
					' RevisionId is the only field in this schema given a KeyPosition, and it is
					' also marked auto-numbered.
					.IsAutoNumbered = True
					.IsRequired = True
					.KeyPosition = 1
					' The long-valued fields share the bounds -999999999999 to 999999999999, which
					' is twelve digits either side of zero.
					.MinValue = -999999999999
					.MaxValue = 999999999999
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "NUMERIC_ID"

				End With
				.Add(P0)

				Dim P1 As New Core.LongValuePropertyInfo
				With P1
					.Name = "AbstractSubmissionId"
					.ColumnName = "ABS_SUBMISSION_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Abstract Submission Id"
					.Description = "Abstract Submission Id"
					.IsValueType = True
					.IsRequired = True
					.MinValue = -999999999999
					.MaxValue = 999999999999
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "NUMERIC_ID"

				End With
				.Add(P1)

				Dim P18 As New Core.StringValuePropertyInfo
				With P18
					.Name = "MasterCustomerId"
					.ColumnName = "MASTER_CUSTOMER_ID"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Master Customer Id"
					.Description = "Master Customer Id"
					.IsValueType = True
					.IsRequired = True
					' The maximum length of MasterCustomerId is read from
					' App.ApplicationRuntimeParameters at run time, not fixed here. The field is
					' set to upper case and is left-padded with the character 0, with an empty
					' padding prefix.
					.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
					.Capitalization = CapitalizationRuleEnum.UpperCase
					.PaddingDirection = StringPaddingDirectionEnum.Left
					.PaddingCharacter = "0"c
					.PaddingPrefix = ""
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "CUSTOMER_ID"


				End With
				.Add(P18)

				Dim P19 As New Core.IntegerValuePropertyInfo
				With P19
					.Name = "SubCustomerId"
					.ColumnName = "SUB_CUSTOMER_ID"
					.Type = GetType(Integer)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Sub Customer Id"
					.Description = "Sub Customer Id"
					.IsValueType = True
					.IsRequired = True
					' SubCustomerId is an Integer limited to the range -999 to 999.
					.MinValue = -999
					.MaxValue = 999
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "SUB_SEQUENCE"

				End With
				.Add(P19)

				Dim P26 As New Core.StringValuePropertyInfo
				With P26
					.Name = "Comments"
					.ColumnName = "COMMENTS"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Comments"
					.Description = "Comments"
					.IsValueType = True
					' Comments is the only data field here that is neither required nor a date or
					' flag, and it is capped at 255 characters.
					.MaxLength = 255
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "COMMENTS_MEDIUM"

				End With
				.Add(P26)

				Dim P27 As New Core.DateValuePropertyInfo
				With P27
					.Name = "AddedOn"
					' The audit columns come in pairs: ADDDATE and ADDOPER are required, while
					' MODDATE and MODOPER are optional. Both user columns are capped at 20
					' characters and set to upper case.
					.ColumnName = "ADDDATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Added On"
					.Description = "Added On"
					.IsValueType = True
					.IsRequired = True
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "datetime"


				End With
				.Add(P27)

				Dim P28 As New Core.DateValuePropertyInfo
				With P28
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Changed On"
					.Description = "Changed On"
					.IsValueType = True
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "datetime"


				End With
				.Add(P28)

				Dim P29 As New Core.StringValuePropertyInfo
				With P29
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Added By"
					.Description = "Added By"
					.IsValueType = True
					.IsRequired = True
					.MaxLength = 20
					.Capitalization = CapitalizationRuleEnum.UpperCase
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "USER_ID"


				End With
				.Add(P29)

				Dim P30 As New Core.StringValuePropertyInfo
				With P30
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Changed By"
					.Description = "Changed By"
					.IsValueType = True
					.MaxLength = 20
					.Capitalization = CapitalizationRuleEnum.UpperCase
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "USER_ID"

				End With
				.Add(P30)

				Dim P41 As New Core.LongValuePropertyInfo
				With P41
					' ConcurrencyId is required and uses the same long range as the identifier
					' fields.
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Concurrency Id"
					.Description = "Concurrency Id"
					.IsValueType = True
					.IsRequired = True
					.MinValue = -999999999999
					.MaxValue = 999999999999
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "CONCURRENCY_ID"

				End With
				.Add(P41)

				' CurrentFlag and AdminFlag are Booleans that share the YES_NO type reference, and
				' neither is marked required.
				Dim P42 As New Core.BooleanValuePropertyInfo
				With P42
					.Name = "CurrentFlag"
					.ColumnName = "CURRENT_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "Current"
					.Description = "Current"
					.IsValueType = True
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "YES_NO"

				End With
				.Add(P42)

				Dim P48 As New Core.BooleanValuePropertyInfo
				With P48
					.Name = "AdminFlag"
					.ColumnName = "ADMIN_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = PropertyTypeEnum.DataProperty
					.Caption = "AdminFlag"
					.Description = "AdminFlag"
					.IsValueType = True
					.AccessModifier = AccessModifiers.GetSet

					.TypeRef = "YES_NO"

				End With
				.Add(P48)

			End With

			' The schema is registered only after every property has been added to it.
			Schemas.Add(S)

		End Sub


#Region " Property Descriptors "

		''' <summary>
		''' The method is shared, so it can be called without an instance. It resolves the concrete
		''' item type and prefers a public static PropertyDescriptors method on that type, including
		''' one inherited from a base type through FlattenHierarchy.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim Type As Type
			Dim MI As System.Reflection.MethodInfo

			Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatus))
			MI = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
			' When no such method exists, the method falls back to the component-model descriptors
			' of the concrete type.
			If MI Is Nothing Then
				Return TypeDescriptor.GetProperties(Type)
			Else
				' The method is invoked with no target and no arguments, as a static,
				' parameterless method, and its result is cast to PropertyDescriptorCollection.
				Return CType(MI.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If

		End Function

#End Region

	End Class

End Namespace
#End If
