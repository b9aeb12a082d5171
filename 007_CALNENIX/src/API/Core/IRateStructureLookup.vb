' Declares a read-only, disposable rate structure entry with its code, description, a Short sort
' order, and flags for default structure and member pricing.
Imports Microsoft.VisualBasic
Imports System, System.ComponentModel

Namespace API.Core
Public Interface IRateStructureLookup
    Inherits IDisposable

    ReadOnly Property RateStructureCode() As String
    ReadOnly Property RateStructureDescription() As String
    ReadOnly Property SortOrder() As Short
    ReadOnly Property DefaultStructure() As Boolean
    ReadOnly Property MemberPrice() As Boolean

End Interface
End Namespace
