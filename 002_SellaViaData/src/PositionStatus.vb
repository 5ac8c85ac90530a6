''' <summary>
''' The value is the index of the status icon in frmProjectExplorer.StatusIconImageList.
''' </summary>
Public Enum PositionStatus
	Unknown = 0
	Attention = 1
	OK = 2
End Enum
