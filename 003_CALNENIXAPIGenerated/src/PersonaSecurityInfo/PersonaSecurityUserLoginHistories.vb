Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

	''' <summary>
	''' ListBindable(True) lets data-binding tools treat this collection as a list source.
	''' </summary>
	<Serializable(), _
	ComponentModel.Description("A collection of Persona Security User Login History objects"), _
	ComponentModel.Bindable(True), _
	ComponentModel.ListBindable(True)> _
	Public Class PersonaSecurityUserLoginHistories
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements IPersonaSecurityUserLoginHistories

#Region "Constructors"

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

		''' <summary>
		''' This is the serialization constructor, used when a serialized collection is rebuilt.
		''' Keep this signature.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region "Methods"

		''' <summary>
		''' Required method to initialize the object schema.  This method is called when the object's schema is referenced 
		''' and is not initialized.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			' A name given through the Name/ParentObject constructor is kept. Only an empty name
			' is replaced with the default.
			If Me.Name.Length = 0 Then
				Me.Name = "PersonaSecurityUserLoginHistories"
			End If
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.PersonaSecurityInfo
			' _ListInterface must be set before the next line reads it, and _ItemInterface before
			' the last line. Swapping either pair would pass Nothing to GetAPITypeForInterface.
			Me._ListInterface = GetType(IPersonaSecurityUserLoginHistories)
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IPersonaSecurityUserLoginHistory)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Indexer to items in the collection
		''' </summary>
		''' <param name="nIndex">The index of the item being requested.</param>
		''' -----------------------------------------------------------------------------
		Public Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityUserLoginHistory
			Get
				' Out-of-range indexes, including -1 and Count, return Nothing instead of
				' throwing, so callers must check the result. And evaluates both sides, which is
				' harmless for two comparisons.
				If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), IPersonaSecurityUserLoginHistory)
				Else
					Return Nothing
				End If
			End Get
		End Property


		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Fills the collection from the data source
		''' <includecode id="FillDocCode" lang="VB" />
		''' </summary>
		''' <remarks>
		''' Sets filter and calls the base fill method.
		''' The collection is filled without evaluating existing data.
		''' If items have already been retrieved from the data source, 
        ''' they must be cleared either by the RejectChanges method or by marking all of the items for delete 
        ''' before calling this method, otherwise they will be duplicated in the collection.
		''' This method is usually found in the Generated collection class. Keep any overrides (customizations) in the primary collection class
		''' </remarks>
		Public Overridable Overloads Sub Fill(PersonaSecurityUserLoginHistoryId As Long) Implements IPersonaSecurityUserLoginHistories.Fill
			' Reset clears earlier criteria so that only the id applies. Without it, a filter left
			' from a previous Fill would also narrow this one.
			Filter.Reset()
			' Filter values are strings; an id of 42 is passed as "42".
			Filter.Add("PersonaSecurityUserLoginHistoryId", CStr(PersonaSecurityUserLoginHistoryId))
            Fill()
		End Sub



		''' ------------------------------------------------------------------------
		''' <summary>
		''' Adds an existing object to this collection and returns the index of the added item
		''' </summary>
		''' <param name="Item">The object to be added to the collection</param>
		''' <returns>The index of the added item</returns>
		''' <remarks>
		''' This method is usually found in the Generated collection class. Keep any overrides (customizations) in the primary collection class
		''' </remarks>
		''' ------------------------------------------------------------------------
		Public Overloads Function Add(ByVal Item As IPersonaSecurityUserLoginHistory) As Integer Implements IPersonaSecurityUserLoginHistories.Add
            MyBase.Add(Item)
            ' The returned index is Count - 1, so the item is taken to be appended last. Adding to
            ' a collection of 3 items returns 3.
            Return Me.Count - 1
		End Function


		''' ------------------------------------------------------------------------
		''' <summary>
		''' Creates a new object in the collection and returns a reference to the new object
		''' </summary>
		''' <returns>A reference to the newly created object</returns>
		''' <remarks>
		''' This method is usually found in the Generated collection class. Keep any overrides (customizations) in the primary collection class
		''' </remarks>
		''' ------------------------------------------------------------------------
		Public Overloads Function AddNew() As IPersonaSecurityUserLoginHistory Implements IPersonaSecurityUserLoginHistories.AddNew
            Return MyBase.AddNew
        End Function

        ''' ------------------------------------------------------------------------
        ''' <summary>
        ''' Creates a new object reference
        ''' </summary>
        ''' <returns>A reference to the newly created object</returns>
        ''' <remarks>
        ''' This method is usually found in the Generated collection class. Keep any overrides (customizations) in the primary collection class
        ''' </remarks>
        ''' ------------------------------------------------------------------------
        Public Overloads Function CreateNew() As IPersonaSecurityUserLoginHistory Implements IPersonaSecurityUserLoginHistories.CreateNew
            Dim NewObject As IBusinessObject = MyBase.BaseCreateNew

            NewObject.IsNewObjectFlag = True
            Return NewObject

        End Function


		''' ------------------------------------------------------------------------
		''' <summary>
		''' Remove the reference from the collection without marking the object for deletion.
		''' </summary>
		''' <param name="Item">The object to be removed from the collection</param>
		''' <remarks>
		''' This method is usually found in the Generated collection class. Keep any overrides (customizations) in the primary collection class
		''' </remarks>
		''' ------------------------------------------------------------------------
		Public Overloads Sub Remove(ByVal Item As IPersonaSecurityUserLoginHistory) Implements IPersonaSecurityUserLoginHistories.Remove
            MyBase.Remove(Item)
        End Sub


        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Schema
			' This reads _ListInterface, which InitializeClass sets. The schema is named after the
			' interface's full name, not after the table.
			Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Persona Security User Login History"
            Schema.TableName = "PSM_USER_LOGIN_HISTORY"
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' This is the key column. It is auto-numbered, required and read-only on update, so
			' its value is assigned on insert and then stays fixed. KeyPosition 1 is the only key
			' position here, so it is the sole key.
			Dim piPersonaSecurityUserLoginHistoryId As LongValuePropertyInfo = New LongValuePropertyInfo()
            With piPersonaSecurityUserLoginHistoryId
                .Name = "PersonaSecurityUserLoginHistoryId"
                .ColumnName = "PSM_USER_LOGIN_HISTORY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Login History Id"
                .Description = "Persona Security User Login History Id"
				.IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
				.IsReadOnly.OnUpdate = True
                .KeyPosition = 1
				.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.RetrieveAlways
                ' The range runs from 0 to 999999999999, at most twelve digits.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(piPersonaSecurityUserLoginHistoryId)


            Dim piUserId As StringValuePropertyInfo = New StringValuePropertyInfo()
			With piUserId
				.Name = "UserId"
				.ColumnName = "USER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "User Id"
				.Description = "User Id"
				.IsValueType = True
				.IsRequired = True
                ' UserId, WorkStationIpAddress and LoginTimestamp are all read-only on update. The
                ' facts of a login are written once, on insert.
                .IsReadOnly.OnUpdate = True
                .MaxLength = 20
                ' This is upper-cased by the same rule as AddedBy and ChangedBy, which share the
                ' USER_ID type ref and 20-character limit.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            Schema.Add(piUserId)


            Dim piWorkStationIpAddress As StringValuePropertyInfo = New StringValuePropertyInfo()
			With piWorkStationIpAddress
				.Name = "WorkStationIpAddress"
				.ColumnName = "WORK_STATION_IP_ADDRESS"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Work Station Ip Address"
				.Description = "Work Station Ip Address"
				.IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(piWorkStationIpAddress)

            Dim piLoginTimestamp As DateValuePropertyInfo = New DateValuePropertyInfo()
			With piLoginTimestamp
				.Name = "LoginTimestamp"
				.ColumnName = "LOGIN_TIMESTAMP"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Login Timestamp"
				.Description = "Login Timestamp"
				.IsValueType = True
				.IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(piLoginTimestamp)

            ' LogoutTimestamp is neither required nor read-only on update. It can stay empty when
            ' the login row is inserted and be filled by a later update.
            Dim piLogoutTimestamp As DateValuePropertyInfo = New DateValuePropertyInfo()
			With piLogoutTimestamp
				.Name = "LogoutTimestamp"
				.ColumnName = "LOGOUT_TIMESTAMP"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Logout Timestamp"
				.Description = "Logout Timestamp"
				.IsValueType = True
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(piLogoutTimestamp)

            Dim piSuccessfulFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
			With piSuccessfulFlag
				.Name = "SuccessfulFlag"
				.ColumnName = "SUCCESSFUL_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Successful"
				.Description = "Successful Flag"
				.IsValueType = True
				' A row saved without setting SuccessfulFlag is recorded as False.
				.DefaultValue = False
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "YES_NO"
            End With
            Schema.Add(piSuccessfulFlag)

            Dim piAddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
			With piAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            Schema.Add(piAddedBy)

            Dim piAddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
			With piAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' Date.Today.Date is evaluated when this schema is built. The default is that day
				' with no time part, not the moment each record is created.
				.DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            Schema.Add(piAddedOn)

            Dim piChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
			With piChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            Schema.Add(piChangedBy)

            Dim piChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
			With piChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            Schema.Add(piChangedOn)

            Dim piConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
			With piConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.Value
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' ConcurrencyId starts at 0 and is allowed from -999999999999 to 999999999999.
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Internal
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(piConcurrencyId)

			' A property info counts only if it was passed to Schema.Add above. The schema as a
			' whole reaches the collection only through this call.
			Me.Schemas.Add(Schema)
        End Sub

#End Region

#Region "Property Descriptors"

		''' <summary>
		''' This delegates to the item type's own PropertyDescriptors when there is one, so field
		''' selection and order are defined in a single place.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim t As Type = App.GetAPITypeForInterface(GetType(IPersonaSecurityUserLoginHistory))
			' FlattenHierarchy also finds a public Shared PropertyDescriptors declared on a base
			' class of t.
			Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			' Without such a method, every property TypeDescriptor reports is returned, with no
			' Bindable filter and no custom order.
			If mi Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(t)
			End If
			' Both arguments are Nothing because the method is Shared and takes no parameters.
			Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function

#End Region

	End Class

End Namespace
