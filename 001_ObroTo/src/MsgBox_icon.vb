''' <summary>
''' msgbox1's rang: 0 the plain message window, 1 the warning window (msgbox1_old).
''' </summary>
Public Enum MsgBox_icon
    information = 0
    warning = 1
End Enum

''' <summary>
''' The noe passed to a screen's _delete: None (0) asks before deleting.
''' </summary>
Public Enum del_mod
    None = 0
End Enum
