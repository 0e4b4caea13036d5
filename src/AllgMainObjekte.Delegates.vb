' Delegate signatures for AllgMainObjekte events: a double-click carrying key, type and new-window
' flag, and a save carrying only the key.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports _Generic_Event_Handler

Partial Public Class AllgMainObjekte

    Inherits UserControl


    Public Delegate Sub Beziehungen_DoubleClickedEventHandler(keyvalue As Integer, Typ As String, NewWindows As Boolean)
    Public Delegate Sub MainObject_SavedEventHandler(KeyValue As Integer)
End Class
