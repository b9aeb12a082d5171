' Defines a read-only collection and item type over a database view of online reports, one row per
' report. The list's InitializeClass, called from the base constructors, resolves the list and
' item interfaces to concrete types through App. InitializeSchema then reads
' _ListInterface.FullName to register the six view columns. Fill(ReportId) replaces the filter
' with one ReportId criterion and hands off to the base Fill. Each item reads its values through
' Getter, using the property names the schema registers, and both classes expose ordered, bindable
' property descriptors for data binding.
Option Strict Off

Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

    ''' <summary>
    ''' Marked serializable and list-bindable so the collection can be passed through serialization
    ''' and bound directly to data-bound controls.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Persona Security Online Report View objects")> _
    Public Class PersonaSecurityOnlineReportViewList
        Inherits BusinessObjectCollection
        Implements API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList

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
        ''' <summary>
        ''' A name passed in, for example through the Name and ParentObject constructor, is kept,
        ''' and the default is assigned only when Name is empty.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            'Called from base class constructors
            If Me.Name.Length = 0 Then Me.Name = "PersonaSecurityOnlineReportViewList"
            Me.CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
            'Here we set the Interface that defines this List
            Me._ListInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList)
            'Here we set the actual Type created by the .Net framework
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            'Here we set the Interface that defines the Items in the List
            Me._ItemInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView)
            'Here we set the actual Type created by the .Net framework
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInInappropriatePlaces")> _
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView Implements API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing. With three items,
                ' both -1 and 3 return Nothing, while 0 through 2 return items.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(Items(nIndex), API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView)
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal ReportId As String) Implements API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList.Fill
            ' Resetting first keeps a criterion from an earlier Fill from combining with the new
            ' one. After the reset, only ReportId filters the parameterless Fill that follows.
            Filter.Reset()
            Filter.Add("ReportId", ReportId)
            Fill()
        End Sub

        Public Overloads Function Add(ByVal Item As API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView) As Integer Implements API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList.Add
            ' The index is computed as Count minus one after the add, which is the last position.
            ' A list holding four items before the call returns 4.
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView Implements API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList.AddNew
            ' Delegates creation to the base AddNew and narrows the result to the item interface.
            Return CType(MyBase.AddNew, API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView)
        End Function

        Public Function CreateNew() As API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView Implements API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList.CreateNew
            ' The new object is flagged as new before it is returned. This method calls no Add
            ' itself, unlike AddNew.
            Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
            oItem.IsNewObjectFlag = True
            Return CType(oItem, API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView)
        End Function

        Public Overloads Sub Remove(ByVal Item As API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView) Implements API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds one schema describing the view. Every property is given Read access, so items of
        ''' this list expose no setters.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oItemSchema As ISchema
            oItemSchema = New Schema
            ' The schema is named after the list interface's full name, which relies on
            ' InitializeClass having already set _ListInterface.
            oItemSchema.Name = Me._ListInterface.FullName
            oItemSchema.ItemCaption = "Persona Security Online Report View"
            oItemSchema.TableName = "PSM_ONLINE_REPORT_VW"
            oItemSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
            Dim argoProperty As New StringValuePropertyInfo()
            With argoProperty
                .Name = ("ReportId")
                .ColumnName = ("REPORT_ID")
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = ("Report Id")
                .Description = ("Report Id")
                .IsValueType = True
                .IsRequired = True
                ' ReportId is the only property given a key position and the only one marked
                ' required, which makes it the row key used by Fill(ReportId).
                .KeyPosition = 1
                .MaxLength = 120
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "APPLICATION_CODE_MEDIUM"
            End With
            oItemSchema.Add(argoProperty)

            Dim argoProperty2 As New StringValuePropertyInfo()
            With argoProperty2
                .Name = ("Description")
                .ColumnName = ("DESCRIPTION")
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = ("Description")
                .Description = ("Description")
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            oItemSchema.Add(argoProperty2)
            Dim argoProperty3 As New StringValuePropertyInfo()
            With argoProperty3
                .Name = ("ScreenLinked")
                .ColumnName = ("SCREEN_LINKED")
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = ("Screen Linked")
                .Description = ("Screen Linked")
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            oItemSchema.Add(argoProperty3)
            ' ActiveFlag is the only Boolean column, and it defaults to True.
            Dim argoProperty1 As New BooleanValuePropertyInfo()
            With argoProperty1
                .Name = ("ActiveFlag")
                .ColumnName = ("ACTIVE_FLAG")
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = ("Active Flag")
                .Description = ("Active Flag")
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            oItemSchema.Add(argoProperty1)
            ' VisibleInUITaskbar is declared as a String of up to 8000 characters, not a Boolean
            ' like ActiveFlag, so callers receive its text as stored.
            Dim argoProperty4 As New StringValuePropertyInfo()
            With argoProperty4
                .Name = ("VisibleInUITaskbar")
                .ColumnName = ("VISIBLE_IN_UI_TASKBAR")
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = ("Visible In UI Taskbar")
                .Description = ("Visible Property")
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            oItemSchema.Add(argoProperty4)
            ' The report category is a code property rather than a plain string. Its Type and
            ' Subsystem parameters, REPORT_CATEGORY and TRS, qualify which code set the value
            ' belongs to.
            Dim argoProperty5 As New CodePropertyInfo()

            With argoProperty5
                .Name = ("ReportCategoryCode")
                .ColumnName = ("REPORT_CATEGORY_CODE")
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeType
                .Type = GetType(API.Core.AppCode)
                .Caption = ("Report Category")
                .Description = ("Report Category Code")
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "REPORT_CATEGORY", False))
                .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
            End With
            oItemSchema.Add(argoProperty5)

            ' Nothing above takes effect until the schema is added to Schemas. Without this line,
            ' no property would be registered for Getter to read.
            Me.Schemas.Add(oItemSchema)
        End Sub


        '******************************************************************
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Resolves the concrete item type the same way InitializeClass does, so the
            ' descriptors match the objects the list actually holds.
            Dim oType As Type = App.GetAPITypeForInterface(GetType(API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView))
            ' FlattenHierarchy lets a public static PropertyDescriptors method inherited by the
            ' resolved type be found, not only one declared on it directly.
            Dim oMethod As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                ' If the item type has no such method, the plain TypeDescriptor list is returned
                ' without the custom ordering.
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
    End Class
    <Serializable()> _
    <System.ComponentModel.Description("Persona Security Online Report View")> _
    Public Class PersonaSecurityOnlineReportView
        Inherits BusinessObject
        Implements IPersonaSecurityOnlineReportView

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Links the item back to its collection class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(PersonaSecurityOnlineReportViewList)
            End Get
        End Property

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInInappropriatePlaces")> _
        Public Overridable ReadOnly Property ReportId() As String Implements IPersonaSecurityOnlineReportView.ReportId
            Get
                ' Each getter passes the same name the schema registers, so renaming a property
                ' here without renaming it in InitializeSchema breaks the lookup.
                Return CType(Getter("ReportId"), String)
            End Get
        End Property

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInInappropriatePlaces")> _
        Public Overridable ReadOnly Property Description() As String Implements IPersonaSecurityOnlineReportView.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
        End Property


        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInInappropriatePlaces")> _
        Public Overridable ReadOnly Property ScreenLinked() As String Implements IPersonaSecurityOnlineReportView.ScreenLinked
            Get
                Return CType(Getter("ScreenLinked"), String)
            End Get
        End Property

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInInappropriatePlaces")> _
        Public Overridable ReadOnly Property ReportCategoryCode() As Core.ICode Implements IPersonaSecurityOnlineReportView.ReportCategoryCode
            Get
                ' Returns the category as a code object typed by the schema as AppCode.
                Return CType(Getter("ReportCategoryCode"), Core.ICode)
            End Get
        End Property

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInInappropriatePlaces")> _
        Public ReadOnly Property ReportCategoryCodeString() As String Implements IPersonaSecurityOnlineReportView.ReportCategoryCodeString
            Get
                ' Reads the same schema property as ReportCategoryCode, but with an extra True
                ' argument, and casts the result to String instead of ICode.
                Return CType(Getter("ReportCategoryCode", True), String)
            End Get
        End Property

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInInappropriatePlaces")> _
        Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements IPersonaSecurityOnlineReportView.ActiveFlag
            Get
                ' If Getter returns Nothing, CType yields False in VB, not an exception.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
        End Property
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1065:DoNotRaiseExceptionsInInappropriatePlaces")> _
        Public Overridable ReadOnly Property VisibleInUITaskbar() As String Implements IPersonaSecurityOnlineReportView.VisibleInUITaskbar
            Get
                Return CType(Getter("VisibleInUITaskbar"), String)
            End Get
        End Property
        '*************************************************************
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim oOrderedCollection As System.ComponentModel.PropertyDescriptorCollection
            ' In VB, the bound 5 declares six slots, 0 through 5, one for each of the six
            ' properties listed below.
            Dim arPropertyNames(5) As String
            Dim arAttributes(0) As Attribute
            arPropertyNames(0) = "ReportId"
            arPropertyNames(1) = "Description"
            arPropertyNames(2) = "ScreenLinked"
            arPropertyNames(3) = "ReportCategoryCode"
            arPropertyNames(4) = "ActiveFlag"
            arPropertyNames(5) = "VisibleInUITaskbar"
            arAttributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Requests the item type's properties together with a single BindableAttribute(True)
            ' as the attribute argument.
            oOrderedCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.PersonaSecurityInfo.IPersonaSecurityOnlineReportView)), arAttributes)
            ' Sort places the named properties first in the order listed, so ReportId comes first
            ' and VisibleInUITaskbar sixth. Any other properties follow in the default sort.
            Return oOrderedCollection.Sort(arPropertyNames)
        End Function
    End Class
End Namespace
