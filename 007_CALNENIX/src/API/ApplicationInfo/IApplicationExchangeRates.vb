' Typed collection contract whose items are IApplicationExchangeRate objects.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationExchangeRates classes implement.
  ''' </summary>
  Public Interface IApplicationExchangeRates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows gives typed indexed reads. Unlike most collections in this namespace,
    ''' this one declares no AddNew or CreateNew, only Add and Remove.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate) As Integer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate)
  End Interface
End Namespace
