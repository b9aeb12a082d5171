' Defines a bindable, serializable collection of BPA Paragraph 6 business objects on top of
' Core.BusinessObjectCollection. InitializeClass names the collection and resolves the concrete
' list and item types from their interfaces through App. InitializeSchema then describes the
' BPA_PARAGRAPH_6 table column by column and names the schema after the list interface set
' earlier. Fill loads rows by setting the five key columns as filter criteria before delegating to
' the base fill. The maintenance members narrow the base add, create and remove calls to the
' IBPAParagraph6 type, and the shared PropertyDescriptors exposes the item's bindable properties
' for UI data binding.
Namespace MiscellaneousInfo

    ''' <summary>
    ''' A collection of BPA Paragraph 6 objects
    ''' </summary>
    <Serializable(), ComponentModel.Bindable(True), ComponentModel.Description("A collection of BPA Paragraph 6 objects"), ComponentModel.ListBindable(True)>
    Public Class BPAParagraph6S
        Inherits Core.BusinessObjectCollection
        Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S

        ''' <summary>
        ''' Each constructor only forwards its arguments to the matching base constructor and adds
        ''' no state of its own, so any setup specific to this collection happens in the
        ''' InitializeClass and InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Takes the organization and org unit pair that also forms the first two key columns of
        ''' the schema below.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Hands serialized state to the base class so the collection marked Serializable can be
        ''' rebuilt from a stream.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the identity and type information that later steps read, such as _ListInterface,
        ''' which InitializeSchema uses for the schema name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name that is already set, for example one given through the (Name, ParentObject)
            ' constructor, is kept, and only an empty name is replaced by the class name.
            If Name.Length = 0 Then
                Name = "BPAParagraph6S"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MiscellaneousInfo
            _ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S)
            ' Concrete types are looked up from the interfaces at run time rather than named
            ' directly, so the list and item classes are whatever App maps to IBPAParagraph6S and
            ' IBPAParagraph6.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph6)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Shadows the base indexer with one typed as IBPAParagraph6 that returns Nothing instead
        ''' of failing when the index is out of range. With three items, indexes 0 to 2 return
        ''' items, while 3 or -1 return Nothing. Both comparisons are always evaluated because And
        ''' does not short-circuit, which is harmless here since neither side can throw.
        ''' </summary>
        Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return Me.Items(nIndex)
                End If
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' Loads the rows matching one full composite key. The five arguments correspond to key
        ''' positions 1 to 5 in InitializeSchema, in the same order.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, Publication As String, StatementDate As DateTime, RowNumber As Decimal)
            ' The filter is cleared first so that criteria left over from an earlier Fill or
            ' filter setup do not narrow this query.
            Me.Filter.Reset()
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("Publication", Publication)
            Me.Filter.Add("StatementDate", StatementDate)
            Me.Filter.Add("RowNumber", RowNumber)
            ' The parameterless base Fill runs the query with the filter built just above, so the
            ' criteria must be added before this call.
            Me.Fill()
        End Sub


#Region "Collection Maintenance"

        ''' <summary>
        ''' Reports the new item's index as Count - 1, the last position after the add. With two
        ''' items already present, Count becomes 3 and 2 is returned.
        ''' </summary>
        Public Function Add(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6) As Integer Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function
        ''' <summary>
        ''' Defers entirely to the base AddNew and only narrows the result to IBPAParagraph6.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6 Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S.AddNew
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and marks the returned object as new
        ''' before handing it back.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6 Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S.CreateNew
            Dim oChild As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            oChild.IsNewObjectFlag = True
            ' oChild is declared as IBusinessObject, so returning it as IBPAParagraph6 relies on
            ' an implicit run-time conversion to the item interface.
            Return oChild
        End Function

        Public Sub Remove(Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6) Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S.Remove
            MyBase.Remove(Item)
        End Sub

#End Region


#Region "Schema"


        ''' <summary>
        ''' Builds the single schema for this collection, with one property info per column of
        ''' BPA_PARAGRAPH_6. Every column is read-only (AccessModifiers.Read). OrganizationId,
        ''' OrganizationUnitId, Publication, StatementDate and RowNumber carry KeyPosition 1 to 5
        ''' and make up the composite key used by Fill.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As Core.ISchema
            oSchema = New Core.Schema
            ' Relies on _ListInterface having been set by InitializeClass, since a Nothing value
            ' here would make FullName throw.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "BPA Paragraph 6"
            oSchema.TableName = "BPA_PARAGRAPH_6"
            oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            Dim oProperty As Core.StringValuePropertyInfo
            ' Each column gets its own new info object. The variable is cleared after Add and then
            ' pointed at a fresh instance, so settings for one column are never written onto the
            ' previous column's object.
            oProperty = New Core.StringValuePropertyInfo()
            oProperty.Name = "OrganizationId"
            oProperty.ColumnName = "ORG_ID"
            oProperty.Type = GetType(String)
            oProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oProperty.Caption = "Organization"
            oProperty.Description = "This value property displays the organization ID."
            oProperty.IsValueType = True
            oProperty.IsRequired = True
            oProperty.KeyPosition = 1
            oProperty.MaxLength = 8
            ' Organization and org unit IDs are limited to 8 characters and forced to uppercase.
            oProperty.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            oProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oProperty.TypeRef = "ORG"
            oSchema.Add(oProperty)
            oProperty = Nothing

            oProperty = New Core.StringValuePropertyInfo()
            oProperty.Name = "OrganizationUnitId"
            oProperty.ColumnName = "ORG_UNIT_ID"
            oProperty.Type = GetType(String)
            oProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oProperty.Caption = "Org Unit"
            oProperty.Description = "This value property displays the Org Unit ID."
            oProperty.IsValueType = True
            oProperty.IsRequired = True
            oProperty.KeyPosition = 2
            oProperty.MaxLength = 8
            oProperty.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            oProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oProperty.TypeRef = "ORG"
            oSchema.Add(oProperty)
            oProperty = Nothing

            oProperty = New Core.StringValuePropertyInfo()
            oProperty.Name = "Publication"
            oProperty.ColumnName = "PUBLICATION"
            oProperty.Type = GetType(String)
            oProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oProperty.Caption = "Publication"
            oProperty.Description = "This value property displays the publication."
            oProperty.IsValueType = True
            oProperty.IsRequired = True
            oProperty.KeyPosition = 3
            oProperty.MaxLength = 24
            oProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oProperty.TypeRef = "PRODUCT_CODE"
            oSchema.Add(oProperty)
            oProperty = Nothing

            Dim oDateProperty As Core.DateValuePropertyInfo
            oDateProperty = New Core.DateValuePropertyInfo()
            oDateProperty.Name = "StatementDate"
            oDateProperty.ColumnName = "STATEMENT_DATE"
            oDateProperty.Type = GetType(DateTime)
            oDateProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oDateProperty.Caption = "Statement Date"
            oDateProperty.Description = "This value property displays the statement date."
            oDateProperty.IsValueType = True
            oDateProperty.IsRequired = True
            oDateProperty.KeyPosition = 4
            oDateProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oDateProperty.TypeRef = "datetime"
            oSchema.Add(oDateProperty)
            oDateProperty = Nothing

            ' Decimal, date and long columns use their own typed info classes so that ranges such
            ' as MinValue and MaxValue apply with the right numeric type.
            Dim odecimalProperty As Core.DecimalValuePropertyInfo
            odecimalProperty = New Core.DecimalValuePropertyInfo()
            odecimalProperty.Name = "RowNumber"
            odecimalProperty.ColumnName = "ROW_NO"
            odecimalProperty.Type = GetType(Decimal)
            odecimalProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            odecimalProperty.Caption = "Row Number"
            odecimalProperty.Description = "This value property displays the row number."
            odecimalProperty.IsValueType = True
            odecimalProperty.IsRequired = True
            odecimalProperty.KeyPosition = 5
            ' Row numbers range over ten digits either way, from -9999999999 to 9999999999, with
            ' no fractional limit set.
            odecimalProperty.MinValue = -9999999999D
            odecimalProperty.MaxValue = 9999999999D
            odecimalProperty.AccessModifier = Enumerations.AccessModifiers.Read
            odecimalProperty.TypeRef = "numeric"
            oSchema.Add(odecimalProperty)
            odecimalProperty = Nothing

            oProperty = New Core.StringValuePropertyInfo()
            oProperty.Name = "LengthDescription"
            oProperty.ColumnName = "LENGTH_DESCRIPTION"
            oProperty.Type = GetType(String)
            oProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oProperty.Caption = "Length Description"
            oProperty.Description = "This value property displays the length description."
            oProperty.IsValueType = True
            oProperty.IsRequired = True
            oProperty.MaxLength = 50
            oProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oProperty.TypeRef = "MEDIUM_DESCRIPTION"
            oSchema.Add(oProperty)
            oProperty = Nothing

            odecimalProperty = New Core.DecimalValuePropertyInfo()
            odecimalProperty.Name = "Total"
            odecimalProperty.ColumnName = "TOTAL"
            odecimalProperty.Type = GetType(Decimal)
            odecimalProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            odecimalProperty.Caption = "Total"
            odecimalProperty.Description = "This value property displays the total."
            odecimalProperty.IsValueType = True
            odecimalProperty.IsRequired = True
            odecimalProperty.MinValue = -9999999999D
            odecimalProperty.MaxValue = 9999999999D
            odecimalProperty.AccessModifier = Enumerations.AccessModifiers.Read
            odecimalProperty.TypeRef = "numeric"
            oSchema.Add(odecimalProperty)
            odecimalProperty = Nothing

            odecimalProperty = New Core.DecimalValuePropertyInfo()
            odecimalProperty.Name = "Percentage"
            odecimalProperty.ColumnName = "PERCENTAGE"
            odecimalProperty.Type = GetType(Decimal)
            odecimalProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            odecimalProperty.Caption = "Percent"
            odecimalProperty.Description = "This value property displays the percentage."
            odecimalProperty.IsValueType = True
            odecimalProperty.IsRequired = True
            ' Percentage allows three integer and three fractional digits, so 12.5 and -999.999
            ' are in range while 1000 is not.
            odecimalProperty.MinValue = -999.999D
            odecimalProperty.MaxValue = 999.999D
            odecimalProperty.AccessModifier = Enumerations.AccessModifiers.Read
            odecimalProperty.TypeRef = "PERCENTAGE"
            oSchema.Add(odecimalProperty)
            odecimalProperty = Nothing

            Dim oNumericProperty As Core.LongValuePropertyInfo
            oNumericProperty = New Core.LongValuePropertyInfo()
            oNumericProperty.Name = "JobId"
            oNumericProperty.ColumnName = "JOB_ID"
            oNumericProperty.Type = GetType(Long)
            oNumericProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oNumericProperty.Caption = "Job"
            oNumericProperty.Description = "This value property displays the job ID."
            oNumericProperty.IsValueType = True
            oNumericProperty.IsRequired = True
            ' JobId is stored as a Long but kept within twelve digits either way, which is far
            ' narrower than the Long range.
            oNumericProperty.MinValue = -999999999999
            oNumericProperty.MaxValue = 999999999999
            oNumericProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oNumericProperty.TypeRef = "NUMERIC_ID"
            oSchema.Add(oNumericProperty)
            oNumericProperty = Nothing

            oProperty = New Core.StringValuePropertyInfo()
            oProperty.Name = "AddedBy"
            oProperty.ColumnName = "ADDOPER"
            oProperty.Type = GetType(String)
            oProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oProperty.Caption = "Added by"
            oProperty.Description = "This value property displays the name of the person who added the record."
            oProperty.IsValueType = True
            ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below leave
            ' IsRequired unset, which fits a record that has not yet been modified.
            oProperty.IsRequired = True
            oProperty.MaxLength = 20
            oProperty.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            oProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oProperty.TypeRef = "USER_ID"
            oSchema.Add(oProperty)
            oProperty = Nothing

            oDateProperty = New Core.DateValuePropertyInfo()
            oDateProperty.Name = "AddedOn"
            oDateProperty.ColumnName = "ADDDATE"
            oDateProperty.Type = GetType(DateTime)
            oDateProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oDateProperty.Caption = "Added on"
            oDateProperty.Description = "This value property displays the date the record was added."
            oDateProperty.IsValueType = True
            oDateProperty.IsRequired = True
            oDateProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oDateProperty.TypeRef = "datetime"
            oSchema.Add(oDateProperty)
            oDateProperty = Nothing

            oProperty = New Core.StringValuePropertyInfo()
            oProperty.Name = "ChangedBy"
            oProperty.ColumnName = "MODOPER"
            oProperty.Type = GetType(String)
            oProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oProperty.Caption = "Modified by"
            oProperty.Description = "This value property displays the name of the person who last modified the record."
            oProperty.IsValueType = True
            oProperty.MaxLength = 20
            oProperty.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            oProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oProperty.TypeRef = "USER_ID"
            oSchema.Add(oProperty)
            oProperty = Nothing

            oDateProperty = New Core.DateValuePropertyInfo()
            oDateProperty.Name = "ChangedOn"
            oDateProperty.ColumnName = "MODDATE"
            oDateProperty.Type = GetType(DateTime)
            oDateProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oDateProperty.Caption = "Modified on"
            oDateProperty.Description = "This value property displays the date the record was last modified."
            oDateProperty.IsValueType = True
            oDateProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oDateProperty.TypeRef = "datetime"
            oSchema.Add(oDateProperty)
            oDateProperty = Nothing

            oNumericProperty = New Core.LongValuePropertyInfo()
            oNumericProperty.Name = "ConcurrencyId"
            oNumericProperty.ColumnName = "CONCURRENCY_ID"
            oNumericProperty.Type = GetType(Long)
            oNumericProperty.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            oNumericProperty.Caption = "Concurrency ID"
            oNumericProperty.Description = "This value property displays the concurrency ID."
            oNumericProperty.IsValueType = True
            oNumericProperty.IsRequired = True
            ' ConcurrencyId is the only column here with a DefaultValue, 0, so a new object starts
            ' from a known concurrency value.
            oNumericProperty.DefaultValue = 0
            oNumericProperty.MinValue = -999999999999
            oNumericProperty.MaxValue = 999999999999
            oNumericProperty.AccessModifier = Enumerations.AccessModifiers.Read
            oNumericProperty.TypeRef = "CONCURRENCY_ID"
            oSchema.Add(oNumericProperty)
            oNumericProperty = Nothing

            ' The finished schema is registered only after every column has been added to it.
            Me.Schemas.Add(oSchema)
        End Sub

        ''' <summary>
        ''' The property descriptor information is primarily for the rich client to bind their UI to (forms, grids, etc)
        ''' Collects the fields from the schema to allow the rich client to generically databind the values in a property grid or other control.
        ''' </summary>
        ''' <remarks>This method is shared so that the actual code generator that generates the class can use it.</remarks>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' Works without an instance, so the item type is resolved again from the interface
            ' instead of reading _ItemType, which only InitializeClass fills.
            Dim itemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph6))
            ' Looks for a public static PropertyDescriptors method on the item type.
            ' FlattenHierarchy also makes such methods declared on base classes visible. GetMethod
            ' raises an ambiguity error if more than one overload with that name matches.
            Dim method = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
            If method Is Nothing Then
                ' Without a custom method, standard TypeDescriptor reflection over the item type's
                ' properties supplies the descriptors.
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            Else
                ' The method is static, so it is invoked with no target and no arguments, and its
                ' Object result is converted implicitly to PropertyDescriptorCollection.
                Return method.Invoke(Nothing, Nothing)
            End If
        End Function


#End Region


    End Class


End Namespace
