' Adds wheel, tilt-wheel and middle-drag scrolling to a print preview by reading and writing the
' base control's nonpublic scroll position through reflection. CreateHandle calls BindPosition,
' which looks up the "position" field and the "SetPositionNoInvalidate" method. Each scroll path
' reads the field into Pos, computes a new point, invokes the method, then calls Refresh. Message
' 526 reaches ChangeHScroll through WndProc and FireHScroll, and Shift+wheel reaches it as well.
' Ctrl+wheel changes Zoom instead. Flags such as LOCK3 make a call that arrives while a move is
' still being applied return without moving.
Imports IdeaAI2026
Public Class ScrollPrintPreviewControl
    Inherits PrintPreviewControl
    Private Pos As Point
    Private TYP As Type
    Private FInf As Reflection.FieldInfo
    Private MInf As Reflection.MethodInfo
    Public Sub New()
        MyBase.New()
        DoubleBuffered = True
        ' The size is clamped to at least 1×1 because a Bitmap cannot have zero width or height.
        BackgroundImage = New Bitmap(Math.Max(1, ClientRectangle.Width), Math.Max(1, ClientRectangle.Height))
    End Sub
    Protected Overrides Sub WndProc(ByRef m As Message)

        ' Holding Ctrl+Alt skips the horizontal handling, so the message goes only to the base
        ' control.
        If (ModifierKeys And Keys.Control) = Keys.Control Then
            If (ModifierKeys And Keys.Alt) = Keys.Alt Then
                GoTo jmp1
            End If
        End If
        If Define.GintTiltWheel > 0 Then
            If m.Msg = 526 Then
                ' The base control handles the message first, then the horizontal move is applied.
                ' Exit Sub keeps the message from reaching the base a second time at jmp1.
                If m.HWnd = Handle Then
                    MyBase.WndProc(m)
                    FireHScroll(m.WParam, m.LParam)
                    Refresh()
                    Exit Sub
                End If
            End If
        End If
jmp1:
        MyBase.WndProc(m)

    End Sub
    Public Sub FireHScroll(ByVal wParam As IntPtr, ByVal lParam As IntPtr)
        ' The high 16 bits are read unsigned, so -120 arrives as 65416. Only the sign is passed
        ' on: 120 takes the rightward branch and 1 the leftward one.
        Dim nVal As Long = wParam.ToInt64 >> 16 And 65535
        ChangeHScroll(If(nVal < &H8000, 120, 1))
    End Sub

    ''' <summary>
    ''' Any multiple of 120 (including 0 and -120) moves right by 10, and any other value (such as
    ''' 1) moves left by 10. A right move is refused when Pos.X is below -10. A left move is refused
    ''' only when Pos.X is 0 or less, so X=5 becomes -5.
    ''' </summary>
    Private Sub ChangeHScroll(ByVal nVal As Integer)
        Static LOCK As Boolean
        Dim nStep As Integer = 10
        If nVal Mod 120 = 0 Then
            Pos = FInf.GetValue(Me)
            If Pos.X + 10 < 0 Then
                If Pos.X + 1 < 0 Then nStep = -1
            End If
            If nStep > 0 Then
                Pos = New Point(Pos.X + nStep, Pos.Y)
                ' A nested call returns here without clearing LOCK, and the outer call clears it
                ' at the end.
                If LOCK Then Exit Sub
                LOCK = True
                MInf.Invoke(Me, {Pos})
                Refresh()
            End If
        Else
            Pos = FInf.GetValue(Me)
            If Pos.X - 10 < 0 Then
                If Pos.X - 1 < 0 Then nStep = -1
            End If
            If nStep > 0 Then
                Pos = New Point(Pos.X - nStep, Pos.Y)
                If LOCK Then Exit Sub
                LOCK = True
                MInf.Invoke(Me, {Pos})
                Refresh()
            End If
        End If
        LOCK = False
    End Sub

    ''' <summary>
    ''' Must run before ChangeHScroll, PosChange or SetCurrentPosition, since they use FInf and MInf
    ''' without checking for Nothing. CreateHandle calls it as soon as a handle exists.
    ''' </summary>
    Public Sub BindPosition()
        TYP = GetType(PrintPreviewControl)
        FInf = TYP.GetField("position", Reflection.BindingFlags.NonPublic Or
                            Reflection.BindingFlags.ExactBinding Or
                            Reflection.BindingFlags.Instance)
        MInf = TYP.GetMethod("SetPositionNoInvalidate", Reflection.BindingFlags.NonPublic Or
                             Reflection.BindingFlags.ExactBinding Or
                             Reflection.BindingFlags.Instance)
        Refresh()
    End Sub
    Protected Overrides Sub CreateHandle()
        MyBase.CreateHandle()

        BindPosition()
    End Sub

    Public Sub SetCurrentPosition(ByVal CP As Point)
        Pos = CP
        ' No range check is made; the point goes straight to the base method.
        MInf.Invoke(Me, {Pos})
        Refresh()
    End Sub
    Public Sub PINVP()
        Using g As Graphics = CreateGraphics()
            ' Paints synchronously over the whole client area with a Graphics that is disposed
            ' right after.
            InvokePaint(Me, New PaintEventArgs(g, ClientRectangle))
        End Using
    End Sub
    ''' <summary>
    ''' The ByRef amounts are rewritten to the amounts actually applied. With Pos.X=50: Zoom 0.5 and
    ''' -40 keeps 50-20&gt;0 and gives -20. Zoom 2 and -40 fails scaled but 50-40&gt;0, so -40
    ''' stays. Zoom 1 and -60 falls to a tenth, -6. Zoom 1 and -600 gives 0.
    ''' </summary>
    Public Sub PosChange(ByRef AmountX As Integer,
                         ByRef AmountY As Integer)
        Static LOCK As Boolean
        If LOCK Then Exit Sub
        LOCK = True
        Pos = FInf.GetValue(Me)
        If Pos.X + CInt(AmountX * Zoom) > 0 Then
            AmountX = AmountX * Zoom
        Else
            If Pos.X + AmountX <= 0 Then
                If Pos.X + CInt(AmountX / 10) > 0 Then
                    AmountX = AmountX / 10
                Else
                    AmountX = 0
                End If
            End If
        End If

        If Pos.Y + CInt(AmountY * Zoom) > 0 Then
            AmountY = AmountY * Zoom
        Else
            If Pos.Y + AmountY <= 0 Then
                If Pos.Y + CInt(AmountY / 10) > 0 Then
                    AmountY = AmountY / 10
                Else
                    AmountY = 0
                End If
            End If
        End If

        Pos = New Point(Pos.X + AmountX, Pos.Y + AmountY)

        MInf.Invoke(Me, {Pos})
        Refresh()
        LOCK = False
    End Sub
    ''' <summary>
    ''' Pointer location from the last move without the middle button, used as the anchor of a
    ''' middle-button drag.
    ''' </summary>
    Private ORGP As Point
    Private LOCK3 As Boolean
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If (ModifierKeys And Keys.Alt) = Keys.Alt Then
            LOCK3 = False
            Exit Sub
        End If
        ' One notch of 120 changes Zoom by 0.01 with Ctrl+Shift or 0.1 with Ctrl alone. The change
        ' is made only while the result stays positive, and the new value is copied to
        ' gDblPrintVZoom.
        If (ModifierKeys And Keys.Control) = Keys.Control Then
            If (ModifierKeys And Keys.Shift) = Keys.Shift Then
                If Zoom > 0 And Zoom + (e.Delta / 12000) > 0 Then
                    If LOCK3 Then Exit Sub
                    LOCK3 = True
                    Zoom += (e.Delta / 12000)
                    gDblPrintVZoom = Zoom
                End If
            Else
                If Zoom > 0 And Zoom + (e.Delta / 1200) > 0 Then
                    If LOCK3 Then Exit Sub
                    LOCK3 = True
                    Zoom += (e.Delta / 1200)
                    gDblPrintVZoom = Zoom
                End If
            End If
        Else
            If (ModifierKeys And Keys.Shift) = Keys.Shift Then
                ' Upward Shift+wheel passes 1, which moves left. Downward passes the delta, such
                ' as -120, which moves right.
                If e.Delta > 0 Then
                    ChangeHScroll(1)
                Else
                    ChangeHScroll(e.Delta)
                End If
            Else
                ' A notch of 120 scrolls 10 pixels. Where that would not stay positive, it scrolls
                ' 1 pixel instead. The test uses Pos as last stored, while the move starts from
                ' the freshly read field.
                If Pos.Y - (e.Delta / 12) > 0 Then
                    Pos = FInf.GetValue(Me)
                    Pos = New Point(Pos.X, Pos.Y - (e.Delta / 12))
                    If LOCK3 Then Exit Sub
                    LOCK3 = True
                    MInf.Invoke(Me, {Pos})
                    Refresh()
                Else
                    If Pos.Y - (e.Delta / 120) > 0 Then
                        Pos = FInf.GetValue(Me)
                        Pos = New Point(Pos.X, Pos.Y - (e.Delta / 120))
                        If LOCK3 Then Exit Sub
                        LOCK3 = True
                        MInf.Invoke(Me, {Pos})
                        Refresh()
                    End If
                End If
            End If
        End If
        LOCK3 = False
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)

        Focus()
        If e.Button = MouseButtons.Middle Then
            ' Pos and ORGP stay fixed while the middle button is held, so each move sets the
            ' position to its start plus the total offset since the press. Dragging left raises X.
            If MInf IsNot Nothing Then MInf.Invoke(Me, {Pos + CType((ORGP - e.Location), Size)})
            Refresh()
        Else
            ORGP = e.Location
            If FInf IsNot Nothing Then Pos = FInf.GetValue(Me)
        End If

    End Sub


End Class
