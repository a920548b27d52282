Option Strict Off
Option Explicit On

''' <summary>COPY_PASTE_MODE の値（PasteData の PasteMode）。</summary>
Public Enum COPY_PASTE_MODES As Integer
    ''' <summary>選択範囲に合わせて行・列を広げて貼る。</summary>
    Copy = 1
    ''' <summary>列を広げて貼る。</summary>
    Copy_v = 2
    ''' <summary>列は表の幅で切り、行方向に貼る。</summary>
    Copy_h = 3
End Enum

Partial Public Class DBDataGridView
    ''' <summary>
    ''' Mirrors COPY_PASTE_MODES member by member with the values 1, 2 and 3, so a value cast from
    ''' one enum to the other keeps its paste behaviour.
    ''' </summary>
    Public Enum AllowCOPY_PASTE_MODE As Integer
        COPY = COPY_PASTE_MODES.Copy
        COPY_V = COPY_PASTE_MODES.Copy_v
        COPY_H = COPY_PASTE_MODES.Copy_h
    End Enum
End Class
