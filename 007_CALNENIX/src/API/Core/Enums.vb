' Operators for joining and grouping expressions, and the two kinds of database object.
Namespace API.Core

    Public Enum ExpressionOperatorEnum
        [And]
        [Or]
        OpenGroup
        CloseGroup
    End Enum

	Public Enum DatabaseObjectTypeEnum
		Table
		View
	End Enum

End Namespace
