''' <summary>
''' Two ways of measuring error logging history: by date or by item count.
''' </summary>
Public Enum ErrorLoggingHistoryType
	ByDate
	ByNumberOfItems
End Enum
