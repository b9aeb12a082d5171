' Defines a bindable, serializable collection of fund raising moves plan type stage items built on
' BusinessObjectCollection, plus the schema that maps each item's properties to columns of the
' FND_MOVES_PLAN_TYPE_STAGE table. InitializeClass records the list and item interfaces and asks
' App for the concrete types behind them. InitializeSchema reads the list interface stored there,
' so it depends on InitializeClass having run first. The typed members only cast between
' IBusinessObject and IFundRaisingMovesPlanTypeStage and hand the work to the base class. The
' shared PropertyDescriptors reaches the item type by reflection, so binding code can list item
' properties without holding an instance.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports [Global]

Namespace FundRaisingInfo
	''' <summary>
	''' A collection of Fund Raising Moves Plan Type Stage objects
	''' </summary>
	<Serializable(), Bindable(True), DescriptionAttribute("A collection of Fund Raising Moves Plan Type Stage objects"), ListBindable(True)>
	Public Class FundRaisingMovesPlanTypeStages
		Inherits BusinessObjectCollection
		Implements IFundRaisingMovesPlanTypeStages

#Region " Constructors "

		''' <summary>
		''' None of the constructors adds setup of its own; each one only forwards its arguments to
		''' the matching base constructor.
		''' </summary>
		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' Scopes the collection to an organization and an organization unit, which the schema
		''' below stores as upper-case codes of at most 8 characters.
		''' </summary>
		Public Sub New(ByVal OrgId As String,
					   ByVal OrgUnitId As String)

			MyBase.New(OrgId, OrgUnitId)

		End Sub

		''' <summary>
		''' Creates the collection under a name and a parent business object. A non-empty name here
		''' survives InitializeClass, which only fills in a default name.
		''' </summary>
		Public Sub New(ByVal Name As String,
					   ByVal ParentObject As IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		''' <summary>
		''' Matches the constructor signature .NET serialization uses to rebuild an object with
		''' custom serialization, and passes the stored state to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
					   ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

#End Region

#Region " Framework Overrides "

		Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced. A name given to a constructor, for example by a
            ' parent object, is kept.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingMovesPlanTypeStages"
			Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
			Me._ListInterface = GetType(IFundRaisingMovesPlanTypeStages)
			' The concrete list and item types come from App's lookup for each interface rather
			' than being fixed here. Later casts therefore rely only on the interfaces.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IFundRaisingMovesPlanTypeStage)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

		''' <summary>
		''' Returns Nothing instead of throwing when the index is out of range. With 3 items,
		''' indexes 0 to 2 return an item, while -1 or 3 return Nothing, so callers must check the
		''' result.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingMovesPlanTypeStage Implements IFundRaisingMovesPlanTypeStages.Item
			Get
				If (nIndex >= 0 And nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), IFundRaisingMovesPlanTypeStage)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Reset clears any earlier criteria, so the parameterless Fill then runs with this key as
		''' the only filter. Without it, earlier criteria would narrow the load further. CStr turns
		''' the decimal key into the string the filter expects, so 42D becomes "42".
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal FundRaisingMovesPlanTypeStageId As Decimal)

			Filter.Reset()
			Filter.Add("FundRaisingMovesPlanTypeStageId", CStr(FundRaisingMovesPlanTypeStageId))
			Fill()

		End Sub

#End Region


#Region " IFundRaisingMovesPlanTypeStages Implementation "

		Public Overloads Function Add(ByVal Item As IFundRaisingMovesPlanTypeStage) As Integer Implements IFundRaisingMovesPlanTypeStages.Add

			' The item is cast to IBusinessObject so the base Add receives the type it works with.
			MyBase.Add(CType(Item, IBusinessObject))

			' Returns Count - 1, the last position. If the list held 4 items, it now holds 5 and 4
			' is returned. This equals the new item's index only while the base Add appends at the
			' end.
			Return Me.Count - 1

		End Function

		Public Overloads Function AddNew() As IFundRaisingMovesPlanTypeStage Implements IFundRaisingMovesPlanTypeStages.AddNew

		   ' Casts the base result back to the item interface. The base creates the object from
		   ' the item type resolved in InitializeClass.
		   Return CType(MyBase.AddNew(), IFundRaisingMovesPlanTypeStage)

		End Function

		Public Overloads Function CreateNew() As IFundRaisingMovesPlanTypeStage Implements IFundRaisingMovesPlanTypeStages.CreateNew

			Dim obj As IBusinessObject

			' The base creates the object. Setting IsNewObjectFlag next marks it as not yet
			' stored, so code that checks the flag treats it as a record to insert.
			obj = MyBase.BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return CType(obj, IFundRaisingMovesPlanTypeStage)

		End Function

   Public Overloads Sub Remove(ByVal Item As IFundRaisingMovesPlanTypeStage) Implements IFundRaisingMovesPlanTypeStages.Remove

            ' Cast to IBusinessObject so the base Remove receives the type it works with.
            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region

#Region "ISchema Implementation"

		''' <summary>
		''' Builds one schema for the whole item type and registers it with Schemas. Every property
		''' info sets a name, a column, a .NET type, a caption and a TypeRef, and some also set
		''' ranges, lengths, defaults or update rules.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

         Dim oISchema As ISchema
         Dim oStageIdProperty As DecimalValuePropertyInfo
         Dim oSortOrderProperty As IntegerValuePropertyInfo
         Dim oOrgIdProperty As StringValuePropertyInfo
         Dim oOrgUnitIdProperty As StringValuePropertyInfo
         Dim oPlanTypeProperty As StringValuePropertyInfo
         Dim oPipelineProperty As DecimalValuePropertyInfo
         Dim oActiveFlagProperty As BooleanValuePropertyInfo
         Dim oAddedOnProperty As DateValuePropertyInfo
         Dim oAddedByProperty As StringValuePropertyInfo
         Dim oChangedOnProperty As DateValuePropertyInfo
         Dim oChangedByProperty As StringValuePropertyInfo
         Dim oConcurrencyIdProperty As LongValuePropertyInfo
         Dim oStageCodeProperty As CodePropertyInfo
         Dim oPreventRecursionProperty As BooleanValuePropertyInfo

         oISchema = New Schema

         With oISchema

            ' Reads _ListInterface, so InitializeClass must already have run. If it had not,
            ' FullName would be read from Nothing and fail.
            .Name = Me._ListInterface.FullName
            .ItemCaption = "Fund Raising Moves Plan Type Stage"
            .TableName = "FND_MOVES_PLAN_TYPE_STAGE"
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' ***** Primary Keys *****

                oStageIdProperty = New DecimalValuePropertyInfo
                ' Key position 1 makes this the first and only numbered key. It is auto-numbered
                ' with the number generated upfront, and becomes read-only once the record is
                ' updated.
                With oStageIdProperty
                    .Name = "FundRaisingMovesPlanTypeStageId"
                    .ColumnName = "FND_MOVES_PLAN_TYPE_STAGE_ID"
                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Plan Type Stage Id"
                    .Description = "Fund Raising Moves Plan Type Stage Id"
                    .IsValueType = True
                    .IsAutoNumbered = True
                    .IsNumberGeneratedUpfront = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                    ' Limits the id to twelve digits either side of zero, from -999999999999 to
                    ' 999999999999.
                    .MinValue = -999999999999D
                    .MaxValue = 999999999999D
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "numeric"
                End With
                oISchema.Add(oStageIdProperty)

                oSortOrderProperty = New IntegerValuePropertyInfo
                ' Sort order is required and must lie between -999 and 999.
                With oSortOrderProperty
                    .Name = "SortOrder"
                    .ColumnName = "SORT_ORDER"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Sort Order"
                    .Description = "Sort Order"
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "SORT_ORDER"
                End With
                oISchema.Add(oSortOrderProperty)

            ' ***** Leading Key Properties *****

                oOrgIdProperty = New StringValuePropertyInfo
                ' Organization and organization unit are both required, upper-cased, limited to 8
                ' characters and frozen on update. They share the TypeRef "ORG".
                With oOrgIdProperty
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Organization Id"
                    .Description = "Organization Id"
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.UpperCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                oISchema.Add(oOrgIdProperty)

                oOrgUnitIdProperty = New StringValuePropertyInfo
                With oOrgUnitIdProperty
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Organization Unit Id"
                    .Description = "Organization Unit Id"
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.UpperCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                oISchema.Add(oOrgUnitIdProperty)

            ' ***** Non-Key Properties *****

            oPlanTypeProperty = New StringValuePropertyInfo
            ' The plan type is required and cannot change on update. Together with the stage code
            ' below, it fixes which plan type and stage a row describes.
            With oPlanTypeProperty
                .Name = "MovesPlanType"
                .ColumnName = "MOVES_PLAN_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Plan Type"
                .Description = "Moves Plan Type"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            oISchema.Add(oPlanTypeProperty)

            oPipelineProperty = New DecimalValuePropertyInfo
            ' Pipeline percent is required and bounded from 0 to 999, so values above 100 pass
            ' this range.
            With oPipelineProperty
                .Name = "PipelinePercent"
                .ColumnName = "PIPELINE_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Pipeline"
                .Description = "Pipeline Percent"
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                .MinValue = 0D
                .MaxValue = 999D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oISchema.Add(oPipelineProperty)

                oActiveFlagProperty = New BooleanValuePropertyInfo
                ' ActiveFlag is the one flag here without IsRequired. Its default of True makes
                ' new stages active unless a caller clears it.
                With oActiveFlagProperty
                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Active"
                    .Description = "Active Flag"
                    .IsValueType = True
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                    .DefaultValue = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                oISchema.Add(oActiveFlagProperty)

            oAddedOnProperty = New DateValuePropertyInfo
            With oAddedOnProperty
               .Name = "AddedOn"
               .ColumnName = "ADDDATE"
               .Type = GetType(Date)
               .PropertyType = PropertyTypeEnum.DataProperty
               .Caption = "Date Added"
               .Description = "Added On"
               .IsValueType = True
               .IsRequired = True
               ' Date.Today is read when this schema is built, not when each item is created.
               ' Every item therefore gets the date on which InitializeSchema ran.
               .DefaultValue = Date.Today.Date
               .AccessModifier = AccessModifiers.Public
               .TypeRef = "datetime"
            End With
            oISchema.Add(oAddedOnProperty)

            oAddedByProperty = New StringValuePropertyInfo
            ' AddedBy is required and upper-cased, with at most 20 characters.
            With oAddedByProperty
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
               .AccessModifier = AccessModifiers.Public
               .TypeRef = "USER_ID"
            End With
            oISchema.Add(oAddedByProperty)

            oChangedOnProperty = New DateValuePropertyInfo
            ' ChangedOn and ChangedBy are not required, unlike AddedOn and AddedBy, so a row that
            ' was never modified can leave them empty.
            With oChangedOnProperty
               .Name = "ChangedOn"
               .ColumnName = "MODDATE"
               .Type = GetType(Date)
               .PropertyType = PropertyTypeEnum.DataProperty
               .Caption = "Date Modified"
               .Description = "Changed On"
               .IsValueType = True
               .AccessModifier = AccessModifiers.Public
               .TypeRef = "datetime"
            End With
            oISchema.Add(oChangedOnProperty)

            oChangedByProperty = New StringValuePropertyInfo
            With oChangedByProperty
               .Name = "ChangedBy"
               .ColumnName = "MODOPER"
               .Type = GetType(String)
               .PropertyType = PropertyTypeEnum.DataProperty
               .Caption = "Changed By"
               .Description = "Changed By"
               .IsValueType = True
               .MaxLength = 20
               .Capitalization = CapitalizationRuleEnum.UpperCase
               .AccessModifier = AccessModifiers.Public
               .TypeRef = "USER_ID"
            End With
            oISchema.Add(oChangedByProperty)

            oConcurrencyIdProperty = New LongValuePropertyInfo
            ' The concurrency id is required and stored as a Long within the same twelve-digit
            ' range as the primary key.
            With oConcurrencyIdProperty
               .Name = "ConcurrencyId"
               .ColumnName = "CONCURRENCY_ID"
               .Type = GetType(Long)
               .PropertyType = PropertyTypeEnum.DataProperty
               .Caption = "Concurrency Id"
               .Description = "Concurrency Id"
               .IsValueType = True
               .IsRequired = True
               .MinValue = -999999999999L
               .MaxValue = 999999999999L
               .AccessModifier = AccessModifiers.Public
               .TypeRef = "CONCURRENCY_ID"
            End With
            oISchema.Add(oConcurrencyIdProperty)


                oStageCodeProperty = New CodePropertyInfo
                ' A code property rather than a plain data property. Its value is an AppCode
                ' looked up with the two parameters added below, and it is required and frozen on
                ' update.
                With oStageCodeProperty
                    .Name = "MovesStageCode"
                    .ColumnName = "MOVES_STAGE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Stage"
                    .Description = "Moves Stage Code"
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .AccessModifier = AccessModifiers.Public
                    .Parameters.Add(New CodeParameter("Type", "MOVES_STAGE", False))
                    .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
                End With
                oISchema.Add(oStageCodeProperty)


                oPreventRecursionProperty = New BooleanValuePropertyInfo
                ' Sets no ColumnName, unlike every other property in this schema, so it is not
                ' tied to a column of the table.
                With oPreventRecursionProperty
                    .Name = "PreventRecursion"
                    .Type = GetType(Boolean)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Prevent Recursion"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                oISchema.Add(oPreventRecursionProperty)


		  End With

		  ' The finished schema only takes effect once it is added to Schemas, after every
		  ' property has been attached.
		  Schemas.Add(oISchema)

      End Sub


    ''' <summary>
    ''' Shared, so binding code can ask for item properties before any collection or item exists.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim ListItemType As Type
        Dim oMethodInfo As System.Reflection.MethodInfo


        ' Resolves the concrete item type through App, as InitializeClass does, so this works
        ' without an instance.
        ListItemType = App.GetAPITypeForInterface(GetType(IFundRaisingMovesPlanTypeStage))

        ' Searches for a public static PropertyDescriptors method. FlattenHierarchy also finds one
        ' declared on a base class of the item type.
        oMethodInfo = ListItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        ' If the item type has no such method, this falls back to the standard TypeDescriptor view
        ' of its public properties.
        If oMethodInfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(ListItemType)
        Else
            ' Invokes the method as static (no target) with no arguments and casts the result to a
            ' PropertyDescriptorCollection.
            Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function


#End Region

	End Class
End Namespace
