' Holds a list of read-only rows of Application, ProgramName and SubmitTypeCode values drawn from
' a database view. InitializeClass sets the list name and namespace and resolves the list and item
' types from their interfaces. InitializeSchema then builds a schema that maps each item property
' to a view column, using the _ListInterface that InitializeClass set. Typed Item, Add, AddNew,
' CreateNew and Remove wrap the base collection and cast their results to the item interface.
' PropertyDescriptors hands binding metadata off to the item type's own method when one exists.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports System.Reflection
Imports System.ComponentModel

Namespace ReportingInfo
<Serializable()> _
<System.ComponentModel.Description("A collection of Reporting Application Bo Security View objects")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class ReportingApplicationBoSecurityViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityViewList

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Serialization"

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Initialize()"

    Protected Overrides Sub InitializeClass()
        ' A name already supplied, for example through the Name and ParentObject constructor, is
        ' kept; the class name is used only when Name is empty.
        If Name.Length = 0 Then Name = "ReportingApplicationBoSecurityViewList"
        CALNENIXNamespace = NamespaceEnum.ReportingInfo

        ' InitializeSchema reads _ListInterface for the schema name, so this must be set before
        ' the schema is built.
        _ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityViewList)
        ' The concrete list and item types are looked up from their interfaces, so a different
        ' type mapped to the same interface is used in place of this one.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Property getters/setters"

    ''' <summary>
    ''' Shadows the base indexer with a typed one that returns Nothing instead of reaching the base
    ''' for indexes outside 0 to Items.Count - 1; with 3 items, both 3 and -1 give Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns Count - 1 after the base add, which is the last position; adding to a list of two
    ''' items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView) As Integer Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityViewList.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityViewList.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this builds the object with BaseCreateNew and sets IsNewObjectFlag itself
    ''' before casting the object to the item interface.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityViewList.CreateNew
        Dim NewObject As API.Core.IBusinessObject = BaseCreateNew()
        NewObject.IsNewObjectFlag = True
        Return CType(NewObject, CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView) Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityViewList.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema Property Setup"

    ''' <summary>
    ''' The property names registered here must match the keys that
    ''' ReportingApplicationBoSecurityView passes to Getter: Application, ProgramName and
    ''' SubmitTypeCode.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim NewSch As API.Core.ISchema
        Dim StringValueProperty As API.Core.StringValuePropertyInfo
        Dim ProgramNameProperty As API.Core.StringValuePropertyInfo
        Dim CodeProperty As API.Core.CodePropertyInfo

        NewSch = New Core.Schema
        NewSch.Name = _ListInterface.FullName
        NewSch.ItemCaption = "Reporting Application Bo Security View" ' Leave this as singular
        NewSch.TableName = "TRS_APPL_BO_SECURITY_VW"
        NewSch.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.View


        'Application As String
        StringValueProperty = New API.Core.StringValuePropertyInfo
        With StringValueProperty
            .Name = "Application"
            .ColumnName = "APPLICATION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Application"
            .Description = "This value property displays the application."
            .IsValueType = True
            ' Application is the only property flagged as required; ProgramName leaves IsRequired
            ' unset.
            .IsRequired = True
            .MaxLength = 120
            .AccessModifier = Enumerations.AccessModifiers.[Public]
            .TypeRef = "APPLICATION_CODE_MEDIUM"
        End With
        NewSch.Add(StringValueProperty)

        'ProgramName As String
        ProgramNameProperty = New API.Core.StringValuePropertyInfo
        With ProgramNameProperty
            .Name = "ProgramName"
            .ColumnName = "PROGRAM_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Program Name"
            .Description = "This value property displays the program name."
            .IsValueType = True
            .MaxLength = 200
            .AccessModifier = Enumerations.AccessModifiers.[Public]
            .TypeRef = "FILE_PATH"
        End With
        NewSch.Add(ProgramNameProperty)

        'SubmitTypeCode As ICode
        CodeProperty = New API.Core.CodePropertyInfo
        With CodeProperty
            .Name = "SubmitTypeCode"
            .ColumnName = "SUBMIT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Submit Type Code"
            .Description = "Submit Type Code"
            .AccessModifier = Enumerations.AccessModifiers.[Public]
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SUBMIT_TYPE", False))
        End With
        NewSch.Add(CodeProperty)

        Schemas.Add(NewSch)
    End Sub

#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Looks for a public shared PropertyDescriptors on the item type, including inherited ones
    ''' through FlattenHierarchy, and invokes it with no instance and no arguments. For
    ''' ReportingApplicationBoSecurityView, that yields its bindable properties in Application,
    ''' ProgramName, SubmitTypeCode order.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim ObjectType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView))

        ' Each generated bo will have its own 'PropertyDescriptors()' function.  However, the
        ' concrete BO may also have properties from its interface(s), which would then be
        ' missing if we call the concrete's 'PropertyDescriptors()' function.  Therefore, if
        ' we are generating from the base layer, always call the interface's 'PropertyDescriptors()'
        ' function instead.
        Dim createPropertyDescriptors As MethodInfo = ObjectType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' Without such a method, this falls back to TypeDescriptor.GetProperties, which returns
        ' every property without the Bindable filter or the preferred order.
        If createPropertyDescriptors Is Nothing Then
            Return TypeDescriptor.GetProperties(ObjectType)
        End If
        ' DirectCast requires the invoked method's result to be a PropertyDescriptorCollection;
        ' any other object type throws InvalidCastException.
        Return DirectCast(createPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

#End Region

End Class
End Namespace
