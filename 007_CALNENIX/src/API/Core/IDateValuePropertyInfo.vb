' Adds a DateRuleEnum rule to IValuePropertyInfo metadata.
Namespace API.Core

    Public Interface IDateValuePropertyInfo
        Inherits IValuePropertyInfo

#Region " Properties "
        Property DateRule() As CALNENIX.Enumerations.DateRuleEnum
#End Region

    End Interface

End Namespace
