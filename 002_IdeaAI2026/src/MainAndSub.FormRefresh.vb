' Refreshes an open form whose concrete type is not known at compile time. The form is matched by
' its Name string, and the matching form-specific routines are called through late binding. Most
' branches call only the form's own paint routine. A few branches first rebuild grids, ordering or
' layout, in a fixed order, before painting.
Imports IdeaAI2026.MainAndSub
Imports io = System.IO
Imports System.Security.Cryptography
Imports Microsoft.Win32

Partial Module MainAndSub

    ''' <summary>
    ''' aobj is typed As Object, so every member call below is resolved at run time. A form lacking
    ''' the called member raises an exception here, not a compile error. The reference is never
    ''' reassigned despite ByRef.
    ''' </summary>
    Sub FrmTHREAD(ByRef aobj As Object)

        ' Hidden forms are skipped entirely, so only forms currently on screen are refreshed.
        If aobj.Visible = True Then
            If aobj.Name = "frmJyugyo" Then
                ' The grid routine runs before the paint call. The form is passed as its own
                ' sender with True as the second argument.
                aobj.grdJyu_ALL()
                aobj.frmJyugyo_Paint(aobj, True)
            ElseIf aobj.Name = "frmTsuika" Then
                aobj.frmTsuika_Paint()
            ElseIf aobj.Name = "frmSJyugyo" Then
                ' Three steps run in this order: the selection change, the grid rebuild, then the
                ' paint.
                aobj.SentakuCHG2()
                aobj.grdSJyu_ALL
                aobj.frmSJyugyo_Paint(aobj)
            ElseIf aobj.Name = "frmClassA" Then
                aobj.frmClassA_Paint(aobj)
            ElseIf aobj.Name = "frmClassJA" Then
                aobj.frmClassJA_Paint(aobj)
            ElseIf aobj.Name = "frmClassJSA" Then
                aobj.frmClassJSA_Paint(aobj)
            ElseIf aobj.Name = "frmClassS" Then
                aobj.frmClassS_Paint(aobj)
            ElseIf aobj.Name = "frmClassT" Then
                aobj.frmClassT_Paint(aobj)
            ElseIf aobj.Name = "frmClassJS" Then
                aobj.frmClassJS_Paint(aobj)
            ElseIf aobj.Name = "frmRoomS" Then
                aobj.frmRoomS_Paint(aobj)
            ElseIf aobj.Name = "frmRoomA" Then
                aobj.frmRoomA_Paint(aobj)
            ElseIf aobj.Name = "frmRoomJA" Then
                aobj.frmRoomJA_Paint(aobj)
            ElseIf aobj.Name = "frmRoomJS" Then
                aobj.frmRoomJS_Paint(aobj)
            ElseIf aobj.Name = "frmLessonA" Then
                aobj.frmLessonA_Paint(aobj)
            ElseIf aobj.Name = "frmLessonJA" Then
                aobj.frmLessonJA_Paint(aobj)
            ElseIf aobj.Name = "frmLessonS" Then
                aobj.frmLessonS_Paint(aobj)
            ElseIf aobj.Name = "frmLessonJS" Then
                aobj.frmLessonJS_Paint(aobj)
            ElseIf aobj.Name = "frmTeachS" Then
                aobj.frmTeachS_Paint(aobj)
            ElseIf aobj.Name = "frmTeachJS" Then
                aobj.frmTeachJS_Paint(aobj)
            ElseIf aobj.Name = "frmTeachA" Then
                aobj.frmTeachA_Paint(aobj)
            ElseIf aobj.Name = "frmTeachKA" Then
                aobj.frmTeachKA_Paint(aobj)
            ElseIf aobj.Name = "frmTeachJA" Then
                aobj.frmTeachJA_Paint(aobj)
            ElseIf aobj.Name = "frmNOKORI" Then
                ' No paint routine is called for this form; its double-click handler is invoked
                ' directly with the form as sender and a new empty EventArgs.
                aobj.frmNOKORI_DoubleClick(aobj, New System.EventArgs)
            ElseIf aobj.Name = "frmTenall2" Then
                ' The three rating forms share the same sequence: ordering setup, layout rebuild,
                ' then paint.
                aobj.sNarabiSET
                aobj.ReDesigner
                aobj.frmTenall2_Paint(aobj)
            ElseIf aobj.Name = "frmTenav2" Then
                aobj.sNarabiSET
                aobj.ReDesigner
                aobj.frmTenav2_Paint(aobj)
            ElseIf aobj.Name = "frmTenav3" Then
                aobj.sNarabiSET
                aobj.ReDesigner
                aobj.frmTenav3_Paint(aobj)
            ElseIf aobj.Name = "frmTeianV" Then
                aobj.frmTeianV_Paint(aobj)
            ElseIf aobj.Name = "frmTestV" Then
                aobj.frmTestV_Paint(aobj)
            ElseIf aobj.Name = "frmSentakuA" Then
                aobj.frmSentakuA_Paint(aobj)
            ElseIf aobj.Name = "frmOption" Then
                ' Picture2 is updated and repainted only while it is visible, but Redesign runs in
                ' either case.
                If aobj.Picture2.Visible = True Then
                    aobj.LessonCHG
                    aobj.Picture2_Paint(aobj.Picture2)
                End If
                aobj.Redesign
            ElseIf aobj.Name = "FrmAssistAI" Then
                aobj.FrmAssistAI_Paint(aobj)
            ElseIf aobj.Name = "frmJyuSpecial" Then
                ' This form is refreshed by reloading its data grid rather than by painting.
                aobj.DGVLoad
            ElseIf aobj.Name = "FrmSJyuAdd" Then
                ' A Name matching none of the branches leaves the form unchanged.
                aobj.FrmSJyuAdd_Paint(aobj)
            End If

        End If

    End Sub
End Module
