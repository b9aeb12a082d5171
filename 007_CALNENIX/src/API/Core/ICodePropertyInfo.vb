' Adds a code parameter list to IValuePropertyInfo metadata.
Namespace API.Core

    Public Interface ICodePropertyInfo
        Inherits IValuePropertyInfo

#Region " Properties "
        Property Parameters() As ICodeParameterList
#End Region

    End Interface

End Namespace
