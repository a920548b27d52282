Option Strict Off
Imports System.Windows.Forms

''' <summary>コントロール配列の各要素にハンドラをつける（二重につかないよう外してからつける）。</summary>
Module Handlers

    ''' <summary>
    ''' Calling this again with the same handler still leaves one subscription per box, because
    ''' RemoveHandler drops the earlier one first; on the first call the removal finds nothing and
    ''' does nothing. A Nothing array returns at once.
    ''' </summary>
    Public Sub ControlCheckStateChanged(ByVal cnts() As CheckBox, ByVal h As EventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As CheckBox In cnts
            ' Nothing entries are skipped, so arrays with empty slots can be passed whole.
            If c Is Nothing Then Continue For
            ' RemoveHandler matches by delegate equality, so a fresh AddressOf to the same method
            ' on the same object still finds and removes the earlier subscription.
            RemoveHandler c.CheckStateChanged, h
            AddHandler c.CheckStateChanged, h
        Next
    End Sub

    ''' <summary>
    ''' With AutoCheck, a click in a group raises CheckedChanged on the button turning off as well
    ''' as the one turning on, so h runs for both.
    ''' </summary>
    Public Sub ControlCheckedChanged(ByVal cnts() As RadioButton, ByVal h As EventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As RadioButton In cnts
            If c Is Nothing Then Continue For
            RemoveHandler c.CheckedChanged, h
            AddHandler c.CheckedChanged, h
        Next
    End Sub

    Public Sub ControlLeave(ByVal cnts() As Control, ByVal h As EventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As Control In cnts
            If c Is Nothing Then Continue For
            RemoveHandler c.Leave, h
            AddHandler c.Leave, h
        Next
    End Sub

    ''' <summary>
    ''' Enter and Leave belong to Control itself, so any control type in the array can be wired
    ''' here.
    ''' </summary>
    Public Sub ControlEnter(ByVal cnts() As Control, ByVal h As EventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As Control In cnts
            If c Is Nothing Then Continue For
            RemoveHandler c.Enter, h
            AddHandler c.Enter, h
        Next
    End Sub

    Public Sub ControlKeyPress(ByVal cnts() As Control, ByVal h As KeyPressEventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As Control In cnts
            If c Is Nothing Then Continue For
            RemoveHandler c.KeyPress, h
            AddHandler c.KeyPress, h
        Next
    End Sub

    Public Sub ControlClick(ByVal cnts() As Control, ByVal h As EventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As Control In cnts
            If c Is Nothing Then Continue For
            RemoveHandler c.Click, h
            AddHandler c.Click, h
        Next
    End Sub

    ''' <summary>
    ''' VB picks the overload from the delegate type of h: an EventHandler lands here on
    ''' DoubleClick, and a MouseEventHandler goes to the next overload on MouseDoubleClick.
    ''' </summary>
    Public Sub ControlDoubleClick(ByVal cnts() As Control, ByVal h As EventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As Control In cnts
            If c Is Nothing Then Continue For
            RemoveHandler c.DoubleClick, h
            AddHandler c.DoubleClick, h
        Next
    End Sub

    ''' <summary>マウスの位置が要るハンドラは MouseDoubleClick につける。</summary>
    Public Sub ControlDoubleClick(ByVal cnts() As Control, ByVal h As MouseEventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As Control In cnts
            If c Is Nothing Then Continue For
            RemoveHandler c.MouseDoubleClick, h
            AddHandler c.MouseDoubleClick, h
        Next
    End Sub

    ''' <summary>
    ''' MouseUp passes the released button in e.Button, so one handler can tell left from right
    ''' clicks.
    ''' </summary>
    Public Sub ControlMouseUp(ByVal cnts() As Control, ByVal h As MouseEventHandler)
        If cnts Is Nothing Then Exit Sub
        For Each c As Control In cnts
            If c Is Nothing Then Continue For
            RemoveHandler c.MouseUp, h
            AddHandler c.MouseUp, h
        Next
    End Sub
End Module
