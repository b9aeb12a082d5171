' Builds the table schema for the workflow metadata collection and exposes its items' property
' descriptors. InitializeSchema maps ten API properties to columns of
' NTS_NOTIFICATION_WORKFLOW_METADATA. For each one it sets the type, caption, required flag, range
' or length limits and a type reference, then registers the finished schema in Schemas. The schema
' name comes from _ListInterface, which InitializeClass in the other part of this class sets.
' PropertyDescriptors finds the item API type through App and uses that type's own shared
' PropertyDescriptors when it has one.
Imports CALNENIX.API.Core

Namespace NotificationServiceInfo

    Partial Public Class NotificationserviceNotificationWorkflowMetadatas

#Region "Schema Definition"

        ''' <summary>
        ''' Each property info is created, configured in a With block and added to objSchema.
        ''' Nothing reaches Schemas until the final Schemas.Add, so a failure partway through leaves
        ''' Schemas unchanged.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim objSchema As ISchema

            objSchema = New Schema()
            ' Uses the list interface's full name as the schema name. _ListInterface must already
            ' be set by InitializeClass, because reading FullName from Nothing throws a
            ' NullReferenceException.
            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "Notificationservice Notification Workflow Metadata"
            objSchema.TableName = "NTS_NOTIFICATION_WORKFLOW_METADATA"
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE

            ' The primary key has KeyPosition 1, is auto-numbered with the number generated
            ' upfront, is required, and is flagged read-only on update. Its range is 0 to
            ' 999999999999, which is twelve nines.
            Dim objWorkflowMetadataId As New LongValuePropertyInfo
            With objWorkflowMetadataId
                .Name = "WorkflowMetadataId"
                .ColumnName = "WORKFLOW_METADATA_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Workflow Metadata Id"
                .Description = "Workflow Metadata Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            objSchema.Add(objWorkflowMetadataId)

            ' Required and flagged read-only on update like the key, but it has no KeyPosition, so
            ' it is an ordinary column rather than part of the key.
            Dim objNotificationId As New LongValuePropertyInfo
            With objNotificationId
                .Name = "NotificationId"
                .ColumnName = "NOTIFICATION_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Notification Id"
                .Description = "Notification Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            objSchema.Add(objNotificationId)

            ' The column name is required and capped at 30 characters; the API property name below
            ' is also required but capped at 60.
            Dim objDatabaseColumnName As New StringValuePropertyInfo
            With objDatabaseColumnName
                .Name = "DatabaseColumnName"
                .ColumnName = "DATABASE_COLUMN_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Database Column Name"
                .Description = "Database Column Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 30
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            objSchema.Add(objDatabaseColumnName)

            Dim objApiPropertyName As New StringValuePropertyInfo
            With objApiPropertyName
                .Name = "ApiPropertyName"
                .ColumnName = "API_PROPERTY_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "API Property Name"
                .Description = "API Property Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 60
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "API_OBJ_NAME"
            End With
            objSchema.Add(objApiPropertyName)

            ' An integer bounded from 0 to 999, which allows at most 1000 distinct positions.
            Dim objSortOrder As New IntegerValuePropertyInfo
            With objSortOrder
                .Name = "SortOrder"
                .ColumnName = "SORT_ORDER"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Sort Order"
                .Description = "Sort Order"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            objSchema.Add(objSortOrder)

            ' Audit user ids are capped at 20 characters and use the Uppercase capitalization
            ' rule. AddedBy is required here, while ChangedBy below is not.
            Dim objAddedBy As New StringValuePropertyInfo
            With objAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(objAddedBy)

            Dim objAddedOn As New DateValuePropertyInfo
            With objAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is evaluated once, when InitializeSchema runs. The default is
                ' therefore the date the schema was built, not the date a row is added: for a
                ' schema built on one day and still in use after midnight, the default stays on
                ' the earlier day.
                .DefaultValue = Date.Today.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objSchema.Add(objAddedOn)

            Dim objChangedBy As New StringValuePropertyInfo
            With objChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(objChangedBy)

            ' Unlike AddedOn, ChangedOn has neither IsRequired nor a default value.
            Dim objChangedOn As New DateValuePropertyInfo
            With objChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objSchema.Add(objChangedOn)

            ' Defaults to 0 and allows -999999999999 to 999999999999; this is the only property in
            ' the schema with a negative MinValue.
            Dim objConcurrencyId As New LongValuePropertyInfo
            With objConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            objSchema.Add(objConcurrencyId)

            Schemas.Add(objSchema)

        End Sub

        ''' <summary>
        ''' Gives collection-level callers the item type's descriptors without naming that type at
        ''' compile time.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As Type
            Dim objMethod As System.Reflection.MethodInfo

            objType = App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata))
            ' Combining FlattenHierarchy with Static lets an inherited public shared
            ' PropertyDescriptors count as a match, not only one declared on the item type itself.
            objMethod = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If objMethod Is Nothing Then
                ' Fallback: TypeDescriptor.GetProperties returns the type's properties without the
                ' Bindable filter or the fixed ordering that a type's own method may apply.
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' Invokes the static method with no target and no arguments. The result must be a
                ' PropertyDescriptorCollection, or the DirectCast throws an InvalidCastException.
                Return DirectCast(objMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
