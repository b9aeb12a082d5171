Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace WebInfo
''' <summary>
''' Bindable list of WebSecurityQuestion items over the WEB_SEC_QUESTION table. The list and item
''' types are resolved through App from their interfaces rather than fixed here.
''' </summary>
<Serializable()> <Description("A collection of Web Security Question objects")> <Bindable(True), ListBindable(True)> Public Class WebSecurityQuestions
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.IWebSecurityQuestions

#Region " Constructors "


    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region " Overridable Methods "

#Region " Initializiation Methods "

    Protected Overrides Sub InitializeClass()

        ' Keeps a name already given through the (Name, ParentObject) constructor. Only an empty
        ' name falls back to the default.
        If Me.Name.Length = 0 Then
            Me.Name = "WebSecurityQuestions"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.WebInfo

        _ListInterface = GetType(CALNENIX.API.WebInfo.IWebSecurityQuestions)
        ' Each type is resolved from its interface, so the interface field has to be assigned
        ' before the lookup on this line.
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(CALNENIX.API.WebInfo.IWebSecurityQuestion)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#End Region

#Region " Properties "
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' List/Collection Item Property
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebSecurityQuestion Implements CALNENIX.API.WebInfo.IWebSecurityQuestions.Item
        Get
            ' Out-of-range indexes, negative ones included, return Nothing instead of throwing, so
            ' callers must check the result. With 3 items, index 3 or -1 gives Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebSecurityQuestion)
            Else
                Return Nothing
            End If

        End Get
    End Property

#End Region

#Region "Functions"
    Public Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebSecurityQuestion) As Integer Implements CALNENIX.API.WebInfo.IWebSecurityQuestions.Add

        MyBase.Add(Item)
        ' The result is the last position in the list. Adding to a list of 3 items returns 3.
        Return Me.Count - 1

    End Function

    Public Function AddNew() As CALNENIX.API.WebInfo.IWebSecurityQuestion Implements CALNENIX.API.WebInfo.IWebSecurityQuestions.AddNew

        ' Going through BindingList.AddNew brings in its AddingNew event and the CancelNew
        ' handling of bound controls. Unlike CreateNew, this method does not set IsNewObjectFlag
        ' itself.
        Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.WebInfo.IWebSecurityQuestion)

    End Function

    Public Function CreateNew() As CALNENIX.API.WebInfo.IWebSecurityQuestion Implements CALNENIX.API.WebInfo.IWebSecurityQuestions.CreateNew

        Dim oChildObject As IBusinessObject = MyBase.BaseCreateNew()
        ' Marks the created object as new. AddNew does not do this step itself.
        oChildObject.IsNewObjectFlag = True
        Return CType(oChildObject, CALNENIX.API.WebInfo.IWebSecurityQuestion)

    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebSecurityQuestion) Implements CALNENIX.API.WebInfo.IWebSecurityQuestions.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema Settings"
    ''' <summary>
    ''' Describes the WEB_SEC_QUESTION table, mapping each property Name to a ColumnName. It reads
    ''' _ListInterface, so InitializeClass must have run first or FullName is read from Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        'If this object has an associated schema with properties, then they can be defined here in code
        'First thing is to create a 'Schema' object which represents the database table or view

        Dim schmSchema As ISchema = New Schema
        schmSchema.Name = _ListInterface.FullName
        schmSchema.ItemCaption = "Web Security Question"
        schmSchema.TableName = "WEB_SEC_QUESTION"
        schmSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        Dim QuestionIdProperty As New LongValuePropertyInfo
        With QuestionIdProperty
            .Name = "QuestionId"
            .ColumnName = "QUESTION_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Question Id"
            .IsValueType = True
            ' QuestionId is required and has no PropertySequenceNumber. The others are numbered 1
            ' to 7, in the same order the item's PropertyDescriptors lists them.
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        schmSchema.Add(QuestionIdProperty)

        Dim QuestionProperty As New StringValuePropertyInfo
        With QuestionProperty
            .Name = "Question"
            .ColumnName = "QUESTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Question"
            .IsValueType = True
            .PropertySequenceNumber = 1
            ' Caps the question text at 100 characters.
            .MaxLength = 100
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        schmSchema.Add(QuestionProperty)

        Dim ActiveFlagProperty As New BooleanValuePropertyInfo
        With ActiveFlagProperty
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Active Flag"
            .IsValueType = True
            .PropertySequenceNumber = 2
            ' A question starts inactive until ActiveFlag is set.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        schmSchema.Add(ActiveFlagProperty)

        Dim AddedByProperty As New StringValuePropertyInfo
        With AddedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .IsValueType = True
            .IsRequired = True
            .PropertySequenceNumber = 3
            ' Uppercase applies to the user id on both AddedBy and ChangedBy. AddedBy is also
            ' required.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        schmSchema.Add(AddedByProperty)

        Dim AddedOnProperty As New DateValuePropertyInfo
        With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .IsValueType = True
            .PropertySequenceNumber = 4
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        schmSchema.Add(AddedOnProperty)

        Dim ChangedByProperty As New StringValuePropertyInfo
        With ChangedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified By"
            .IsValueType = True
            .PropertySequenceNumber = 5
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        schmSchema.Add(ChangedByProperty)

        Dim ChangedOnProperty As New StringValuePropertyInfo
        With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            ' ChangedOn is typed String although its TypeRef is datetime.
            ' WebSecurityQuestion.ChangedOn returns String as well, so the two must change
            ' together.
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified On"
            .IsValueType = True
            .PropertySequenceNumber = 6
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        schmSchema.Add(ChangedOnProperty)

        Dim ConcurrencyIdProperty As New LongValuePropertyInfo
        With ConcurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .IsValueType = True
            .PropertySequenceNumber = 7
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        schmSchema.Add(ConcurrencyIdProperty)

        ' Add the schema to the Schemas collection
        ' The Schemas collection is inherited from the BusinessObjectCollection class
        Me.Schemas.Add(schmSchema)

    End Sub


#End Region


#Region " Shared Methods"
    '''''''''''''''''''''''''''''
    ''' <summary>
    ''' Get a list of property descriptors. This allows the UI to 
    ''' bind to a custom list of properties. In this case
    ''' all property names are returned. If a specific list
    ''' of properties is required, create an array of
    ''' strings containing the name of each property
    ''' example: aProperties(0) = "PropertyName"
    ''' 
    ''' Note that the return value is populated via a call to PropertyCollection.Sort()
    ''' This ensures that the returned descriptors are sorted in the same order as
    ''' the input array (properties). The PropertyDescriptors method of the base business
    ''' object class sorts the descriptors based on property sort sequence
    ''' established at design-time. In this regard there is no requirement to sort
    ''' the descriptors in the object overrides. Just return the result from a call to
    ''' the base class (of this library object).
    ''' </summary>
    ''' <returns>A collection of property descriptors for this object</returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        Dim oChildObjectType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebSecurityQuestion))
        Dim oType As System.Reflection.MethodInfo

        ' FlattenHierarchy lets the lookup find a Shared PropertyDescriptors declared on a base
        ' class of the item type. The method found must be Shared and take no parameters, since it
        ' is invoked with no target and no arguments.
        oType = oChildObjectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

        ' If the underlying class (associated with this list object)
        ' has no Shared method named PropertyDescriptors(), all public
        ' properties of the list item type are returned. This should almost never be the 
        ' case unless the underlying list item was not created using
        ' our code generation tool

        If oType Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oChildObjectType)
        Else
            ' if a Shared method for the list item exists,
            ' execute the method and return the results
            Return CType(oType.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

#End Region

End Class
End Namespace
