' Fills combo boxes with lesson, teacher, class or room names: an unset entry at index 0, then
' names 1 to the count, so a selected index equals the array index. Each fill is skipped when the
' caller's ByRef flag already equals the matching module value (LCHGFlg3 and its peers), and the
' routine sets the flag to that value when done. A list is therefore rebuilt only after that value
' changes. After filling, the box may be widened for long names, and ComboB_IndexAdjust reselects
' the entry matching the box's current Text.
Option Strict Off
Option Explicit On

Module modShell
    Public Sub LessonCHG(ByRef comboL As ComboBox, ByRef LCHGFlg0 As Integer, Optional donotsetwidth As Boolean = False)
        ' A flag that is already current means the list is up to date, so the box is not touched.
        If LCHGFlg0 = LCHGFlg3 Then
            Exit Sub
        End If
        ' From here on, errors are skipped line by line, so the flag is still marked current at
        ' the end even if part of the fill failed.
        On Error Resume Next
        Dim i, len2 As Integer
        len2 = 0
        'Start
        comboL.Enabled = False
        comboL.Items.Clear()
        comboL.Items.Insert(0, "未設定")
        For i = 1 To gintLesson
            comboL.Items.Insert(i, Trim(Lesson(i).strName))
            ' len2 tracks the length in characters of the longest trimmed name.
            If len2 < Len(Trim(Lesson(i).strName)) Then
                len2 = Len(Trim(Lesson(i).strName))
            End If
        Next
        'End
        If len2 > 7 Then
            If donotsetwidth = False Then
                comboL.Width = (1 / 15) *
                (1500 + (len2 - 7) * 140)
            End If
        End If
        comboL.Visible = False
        ComboB_IndexAdjust(comboL)
        comboL.Enabled = True
        LCHGFlg0 = LCHGFlg3
    End Sub

    ''' <summary>
    ''' Same pattern as LessonCHG, over the Teach table up to gintTeach.
    ''' </summary>
    Public Sub TeachCHG(ByRef comboT As ComboBox, ByRef TCHGFlg0 As Integer, Optional donotsetwidth As Boolean = False)
        If TCHGFlg0 = TCHGFlg3 Then
            Exit Sub
        End If
        On Error Resume Next
        Dim i, len2 As Integer
        len2 = 0
        'Start
        comboT.Enabled = False
        comboT.Items.Clear()
        comboT.Items.Insert(0, "未設定")
        For i = 1 To gintTeach
            comboT.Items.Insert(i, Trim(Teach(i).strName))
            If len2 < Len(Trim(Teach(i).strName)) Then
                len2 = Len(Trim(Teach(i).strName))
            End If
        Next
        'End
        If len2 > 7 Then
            If donotsetwidth = False Then
                comboT.Width = (1 / 15) *
                (1500 + (len2 - 7) * 140)
            End If
        End If
        comboT.Visible = False
        ComboB_IndexAdjust(comboT)
        comboT.Enabled = True
        TCHGFlg0 = TCHGFlg3
    End Sub

    Public Sub ClassCHG(ByRef comboC As ComboBox, ByRef CCHGFlg0 As Integer, Optional donotsetwidth As Boolean = False)
        If CCHGFlg0 = CCHGFlg3 Then
            Exit Sub
        End If
        On Error Resume Next
        Dim i, maxdropN1 As Integer
        Dim len2 As Integer = 0
        'Start
        comboC.Enabled = False
        ' MaxDropDownItems is saved before the refill and put back if it has grown, so the
        ' drop-down ends up no taller than before.
        maxdropN1 = comboC.MaxDropDownItems
        comboC.Items.Clear()
        comboC.Items.Insert(0, "未設定")
        For i = 1 To gintClass
            comboC.Items.Insert(i, Trim(Class_Renamed(i).strName))
            If len2 < Len(Trim(Class_Renamed(i).strName)) Then
                len2 = Len(Trim(Class_Renamed(i).strName))
            End If
        Next
        If maxdropN1 < comboC.MaxDropDownItems Then
            comboC.MaxDropDownItems = maxdropN1
        End If
        'End
        If len2 > 7 Then
            If donotsetwidth = False Then
                comboC.Width = (1 / 15) *
                (1500 + (len2 - 7) * 140)
            End If
        End If
        comboC.Visible = False
        ComboB_IndexAdjust(comboC)
        comboC.Enabled = True
        CCHGFlg0 = CCHGFlg3
    End Sub

    ''' <summary>
    ''' Selects the item whose text equals the box's Text, comparing late-bound. With duplicate
    ''' names IndexOf returns the first one, and empty Text or any exception leaves the selection
    ''' unchanged.
    ''' </summary>
    Friend Sub ComboB_IndexAdjust(ByRef combob As ComboBox)
        Try
            If Not combob.Items Is Nothing Then
                If combob.Text <> "" Then
                    Dim item1 As Object
                    For Each item1 In combob.Items
                        If combob.Text = item1 Then
                            combob.SelectedIndex = combob.Items.IndexOf(item1)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same fill and width rule as LessonCHG, over the Room table up to gintRoom.
    ''' </summary>
    Public Sub RoomCHG(ByRef comboR As ComboBox, ByRef RCHGFlg0 As Integer, Optional donotsetwidth As Boolean = False)
        If RCHGFlg0 = RCHGFlg3 Then
            Exit Sub
        End If
        On Error Resume Next
        Dim i, maxdropN1 As Integer
        Dim len2 As Integer = 0
        'Start
        comboR.Enabled = False
        maxdropN1 = comboR.MaxDropDownItems
        comboR.Items.Clear()
        comboR.Items.Insert(0, "未設定")
        For i = 1 To gintRoom
            comboR.Items.Insert(i, Trim(Room(i).strName))
            If len2 < Len(Trim(Room(i).strName)) Then
                len2 = Len(Trim(Room(i).strName))
            End If
        Next
        If maxdropN1 <
            comboR.MaxDropDownItems Then
        End If
        'End
        If len2 > 7 Then
            If donotsetwidth = False Then
                comboR.Width = (1 / 15) *
            (1500 + (len2 - 7) * 140)
            End If
        End If
        comboR.Visible = False
        ComboB_IndexAdjust(comboR)
        comboR.Enabled = True
        RCHGFlg0 = RCHGFlg3
    End Sub


End Module
