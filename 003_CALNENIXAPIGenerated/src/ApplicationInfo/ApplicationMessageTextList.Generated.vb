' Holds the application message text rows of table APP_MESSAGE_TEXT as a typed collection over the
' shared business object collection base. InitializeClass resolves the list and item types from
' their interfaces, and InitializeSchema builds the column map that reads _ListInterface, so
' InitializeClass must already have run. The keyed Fill narrows the base query by subsystem,
' message ID and language before loading. Add, AddNew, CreateNew, Remove and the indexer only cast
' between the item interface and the base object type. PropertyDescriptors passes the request on
' to the resolved item type through reflection.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection

Imports CALNENIX.API.Core

Namespace ApplicationInfo
    ''' <summary>
    ''' A collection of <see cref="ApplicationMessageText"/> objects.
    ''' </summary>
    <Serializable> _
    <Description("A collection of ApplicationMessageText objects.")>
    <ListBindable(True)>
    <Bindable(True)>
    Public Class ApplicationMessageTextList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.ApplicationInfo.IApplicationMessageTextList

#Region " Constructors "

        ''' <summary>
        ''' Each constructor passes its arguments to the matching base constructor and adds no state
        ''' of its own.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Serialization constructor; state is restored by the base class from info.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ' Initializes the business class (object).
        Protected Overrides Sub InitializeClass()

            'initialize the class
            If Me.Name.Length = 0 Then
                ' A name that is already set is kept; the class name is used only when Name is
                ' empty.
                Me.Name = "ApplicationMessageTextList"
            End If
            Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
            Me._ListInterface = GetType(API.ApplicationInfo.IApplicationMessageTextList)
            ' The concrete list and item types are looked up from their interfaces through App,
            ' not fixed in this file, so _ListType and _ItemType hold whatever type App maps to
            ' each interface.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(API.ApplicationInfo.IApplicationMessageText)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary>
        '''   Implementation of the indexer method.
        ''' </summary>
        ''' <param name="nIndex">Index of the item to retrieve.</param>
        ''' <returns>An item, cast to the interface type.</returns>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationMessageText

            Get
                ' An index outside 0 to Count - 1 returns Nothing instead of throwing; with three
                ' items, indexes 3 and -1 both give Nothing.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    Return CType(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationMessageText)
                Else
                    Return Nothing
                End If
            End Get

        End Property

        ''' <summary>
        ''' 	Fills the collection with the results of the query.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal MessageId As Long, ByVal Language As String)

            ' Reset drops criteria left by earlier calls, so repeated fills do not pile up
            ' filters. Each value is passed as a string, so MessageId 42 becomes "42". The three
            ' filters cover all three key columns declared in InitializeSchema, and the
            ' parameterless Fill then runs the query with them.
            Filter.Reset()
            Filter.Add("Subsystem", CType(Subsystem, String))
            Filter.Add("MessageId", CType(MessageId, String))
            Filter.Add("Language", CType(Language, String))
            Fill()

        End Sub

        ''' <summary>
        '''   Adds an item to the collection.
        ''' </summary>
        ''' <param name="Item">An item of <see cref="ApplicationMessageText"> </see> type.</param>
        ''' <returns>The index of the item.</returns>
        Public Overloads Function Add(ByVal Item As API.ApplicationInfo.IApplicationMessageText) As Integer Implements API.ApplicationInfo.IApplicationMessageTextList.Add

            ' The returned index is Count - 1, which is the new item's position only when the base
            ' Add appends to the end; after adding to a list of two items it returns 2.
            MyBase.Add(CType(Item, API.Core.IBusinessObject))
            Return Me.Count - 1

        End Function

        ''' <summary>
        '''   Adds a new item to the collection.
        ''' </summary>
        ''' <returns>An item of <see cref="ApplicationMessageText"/> type.</returns>
        Public Overloads Function AddNew() As API.ApplicationInfo.IApplicationMessageText Implements API.ApplicationInfo.IApplicationMessageTextList.AddNew

            ' Creation and insertion are left to the base AddNew; the result is only cast to the
            ' item interface.
            Return CType(MyBase.AddNew(), API.ApplicationInfo.IApplicationMessageText)

        End Function

        ''' <summary>
        '''   Creates a new item.
        ''' </summary>
        ''' <returns>An item of <see cref="ApplicationMessageText"/> type.</returns>
        Public Shadows Function CreateNew() As API.ApplicationInfo.IApplicationMessageText Implements API.ApplicationInfo.IApplicationMessageTextList.CreateNew

            ' Unlike AddNew, this path goes through BaseCreateNew and sets IsNewObjectFlag itself
            ' before the item is returned.
            Dim Item As API.Core.IBusinessObject = MyBase.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return CType(Item, API.ApplicationInfo.IApplicationMessageText)

        End Function

        ''' <summary>
        '''   Removes an item from the collection.
        ''' </summary>
        ''' <param name="Item">A reference to the item that needs to be removed.</param>
        Public Overloads Sub Remove(ByVal Item As API.ApplicationInfo.IApplicationMessageText) Implements API.ApplicationInfo.IApplicationMessageTextList.Remove

            ' The item is cast to the base object interface, so removal follows the base
            ' collection's rules for matching items.
            MyBase.Remove(CType(Item, API.Core.IBusinessObject))

        End Sub

        ''' <summary>
        '''   Initializes the static business object item schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is named after the list interface's full name and maps the item
            ' properties to columns of table APP_MESSAGE_TEXT.
            Dim ItemSchema As API.Core.ISchema = New API.Core.Schema()
            ItemSchema.Name = Me._ListInterface.FullName
            ItemSchema.ItemCaption = "Application Message Text"
            ItemSchema.TableName = "APP_MESSAGE_TEXT"
            ItemSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

            ' First key part: required, at most 4 characters, upper-case rule applied.
            Dim pi As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo() With { _
				.Name = "Subsystem",
				.ColumnName = "SUBSYSTEM",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Subsystem",
				.Description = "This value property displays the subsystem.",
				.IsValueType = True,
				.IsRequired = True,
				.KeyPosition = 1,
				.MaxLength = 4,
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "SUBSYSTEM_CODE"
				}
            ItemSchema.Add(pi)

            ' Second key part: required, limited to 0 through 999999999999, a twelve-digit bound.
            Dim pi0 As API.Core.LongValuePropertyInfo = New API.Core.LongValuePropertyInfo() With { _
				.Name = "MessageId",
				.ColumnName = "MESSAGE_ID",
				.Type = GetType(Long),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Message ID",
				.Description = "This value property displays the message ID.",
				.IsValueType = True,
				.IsRequired = True,
				.KeyPosition = 2,
				.MinValue = 0,
				.MaxValue = 999999999999,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "NUMERIC_ID"
				}
            ItemSchema.Add(pi0)

            ' Third key part: required, at most 6 characters, upper-case rule applied.
            Dim pi1 As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo() With { _
				.Name = "Language",
				.ColumnName = "LANGUAGE",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Language",
				.Description = "This value property displays the language.",
				.IsValueType = True,
				.IsRequired = True,
				.KeyPosition = 3,
				.MaxLength = 6,
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "LANGUAGE_CODE"
				}
            ItemSchema.Add(pi1)

            ' Required but not part of the key; up to 500 characters, and it has no capitalization
            ' rule, so its case is left as given.
            Dim pi2 As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo() With { _
				.Name = "MessageText",
				.ColumnName = "MESSAGE_TEXT",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Message Text",
				.Description = "This value property displays the message text.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 500,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "varchar"
				}
            ItemSchema.Add(pi2)

            ' Maps to column ADDOPER; required, up to 20 characters, upper case. The item exposes
            ' it read-only.
            Dim pi3 As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo() With { _
				.Name = "AddedBy",
				.ColumnName = "ADDOPER",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Added by",
				.Description = "This value property displays the name of the person who added the record.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 20,
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "USER_ID"
				}
            ItemSchema.Add(pi3)

            ' Maps to ADDDATE; unlike AddedBy it does not set IsRequired, and it has no range
            ' limits.
            Dim pi4 As API.Core.DateValuePropertyInfo = New API.Core.DateValuePropertyInfo() With { _
				.Name = "AddedOn",
				.ColumnName = "ADDDATE",
				.Type = GetType(DateTime),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Added on",
				.Description = "This value property displays the date the record was added.",
				.IsValueType = True,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "datetime"
				}
            ItemSchema.Add(pi4)

            ' Maps to MODOPER; same length and case rules as AddedBy but not required.
            Dim pi5 As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo() With { _
				.Name = "ChangedBy",
				.ColumnName = "MODOPER",
				.Type = GetType(String),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Modified by",
				.Description = "This value property displays the name of the person who last modified the record.",
				.IsValueType = True,
				.MaxLength = 20,
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "USER_ID"
				}
            ItemSchema.Add(pi5)

            ' Maps to MODDATE with the same settings as AddedOn.
            Dim pi6 As API.Core.DateValuePropertyInfo = New API.Core.DateValuePropertyInfo() With { _
				.Name = "ChangedOn",
				.ColumnName = "MODDATE",
				.Type = GetType(DateTime),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Modified on",
				.Description = "This value property displays the date the record was last modified.",
				.IsValueType = True,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "datetime"
				}
            ItemSchema.Add(pi6)

            ' Same 0 to 999999999999 range as MessageId, but not a key part and not required; the
            ' item exposes it read-only.
            Dim pi7 As API.Core.LongValuePropertyInfo = New API.Core.LongValuePropertyInfo() With { _
				.Name = "ConcurrencyId",
				.ColumnName = "CONCURRENCY_ID",
				.Type = GetType(Long),
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Concurrency ID",
				.Description = "This value property displays the concurrency ID.",
				.IsValueType = True,
				.MinValue = 0,
				.MaxValue = 999999999999,
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Full,
				.TypeRef = "CONCURRENCY_ID"
				}
            ItemSchema.Add(pi7)

            ' The schema is registered only after all eight property definitions have been added
            ' to it.
            Schemas.Add(ItemSchema)

        End Sub

        ''' <summary>
        ''' 	Returns a collection of property descriptors.
        ''' </summary>
        ''' <returns>A property descriptor collection.</returns>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Reflection is used because the item type is known only at run time through App.
            Dim t As System.Type = Global.App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationMessageText))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
            ' of the resolved type be found as well.
            Dim mi As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' Without such a method, the type's properties are returned as TypeDescriptor
                ' reports them, with no bindable filter and no fixed order.
                Return TypeDescriptor.GetProperties(t)
            Else
                ' The found method is called as a static method with no arguments, and its result
                ' is cast to a descriptor collection.
                Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function


    End Class

End Namespace
