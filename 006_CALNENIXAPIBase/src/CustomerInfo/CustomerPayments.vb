Namespace CustomerInfo

End Namespace
