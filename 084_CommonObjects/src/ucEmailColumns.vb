''' <summary>
''' The columns of the ucEmail grid by index, as the scheduler settings forms read them through
''' ucEmail.GetCellValue: the address, then the filler column.
''' </summary>
Friend Enum eColumns
    emailaddress = 0
    fill = 1
End Enum
