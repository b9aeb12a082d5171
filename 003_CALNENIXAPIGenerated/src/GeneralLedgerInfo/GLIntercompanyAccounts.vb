' Hand-written half of the GLIntercompanyAccounts collection: the constructors forward to
' BusinessObjectCollection, and InitializeClass sets the collection name and resolves the list and
' item interfaces to concrete types through App. The generated half reads _ListInterface in
' InitializeSchema, so these fields must be set before the schema is built.
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace GeneralLedgerInfo
    <Serializable(), Description("A collection of GLIntercompanyAccount objects."), ListBindable(True), Bindable(True)> _
    Public Class GLIntercompanyAccounts
        Inherits BusinessObjectCollection
        Implements IGLIntercompanyAccounts

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub


		Public Sub New (ByVal Name as String, ByVal ParentObject as IBusinessObject)
			MyBase.New (Name, ParentObject)
		End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region


#Region " Methods "
		Protected Overrides Sub InitializeClass()
			' Keeps a name already passed to the constructor and falls back to the default only
			' when the name is empty.
			If Name.Length = 0 Then Name = "GLIntercompanyAccounts"
			CALNENIXNamespace = NamespaceEnum.GeneralLedgerInfo
            _ListInterface = GetType(IGLIntercompanyAccounts)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IGLIntercompanyAccount)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region
    End Class 
End Namespace
