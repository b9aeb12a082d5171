' Gives IPropertyInfo.IsReadOnly separate read-only flags for insert and for update.
Imports Microsoft.VisualBasic
Imports System, System.ComponentModel

Namespace API.Core
Public Interface IPropertyReadonlyInfo
    Property OnInsert() As Boolean
    Property OnUpdate() As Boolean
End Interface
End Namespace
