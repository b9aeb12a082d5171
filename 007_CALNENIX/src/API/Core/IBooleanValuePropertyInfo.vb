Namespace API.Core

    ''' <summary>
    ''' A Yes/No property stored as "Y" or "N".
    ''' </summary>
    Public Interface IBooleanValuePropertyInfo
        Inherits IValuePropertyInfo
    End Interface

End Namespace
