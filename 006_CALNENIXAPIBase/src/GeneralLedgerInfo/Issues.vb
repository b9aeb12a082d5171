Namespace GeneralLedgerInfo


End Namespace
