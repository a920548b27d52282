' Keeps one shared instance of the form, fills the teacher and class count labels for an entry of
' the current selection, and resets the grdSJyu grid and the two combo boxes. The grid and label
' methods read the shared Define.Sentaku table through sNo, so sNo must point at a valid entry
' before they run. grdSJyu_INS, grdSJyu_DEL and grdSJyu_PASTE first pass each item of the
' selection whose intDnum and intHnum are both positive to komaCHK.sOutKakutei2, and only then
' touch the grid; grdSJyu_ALL skips that step. The grid keeps row 0 apart, sizes itself to
' intCRLTMAX plus two rows, and blanks column 0 from row 1 down.
Partial Public Class frmSJyugyo
    Inherits System.Windows.Forms.Form

    Public WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents TxtintG As REMOVEcrlfTextBox
    Public WithEvents ChkGroup As System.Windows.Forms.CheckBox
    Public WithEvents JyuNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuID As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuTeaName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuLesName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuClaName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuRomName As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuTanISu As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents JyuGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues１ As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents TanIValues32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents ButtonDeleteCircle As System.Windows.Forms.Button

    ''' <summary>
    ''' Creates the shared form on first use and again once the old one is disposed, so callers get
    ''' a live instance rather than a disposed one.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmSJyugyo
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmSJyugyo
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Fills the labels for entry JJ of the current selection's CRLT list. intT picks the teacher
    ''' and intC the class, and each name label is blanked when its index falls outside 1 to the
    ''' current teacher or class count.
    ''' </summary>
    Public Sub subSJCount(ByRef JJ As Integer)

        Dim intTmp As Integer = Define.Sentaku(sNo).CRLT(JJ).intC
        Dim intTTmp As Integer = Define.Sentaku(sNo).CRLT(JJ).intT
        Dim intMax As Integer = Define.Sentaku(sNo).numMAX
        Dim intDS, intJS, intDN, intJN, intZt As Integer
        Dim intCDS, intCJS, intCDN, intCJN As Integer
        ' The teacher label turns red only when fTJcheck returns a positive result and intZt is
        ' not 1. OLE colours are BGR, so 255 is pure red. In every other case the label uses the
        ' OLE system colour &H80000012.
        If AIgogo.fTJcheck(intTTmp, intDS, intJS, intDN, intJN, intZt) > 0 Then
            If intZt <> 1 Then
                _lblT_0.ForeColor = ColorTranslator.FromOle(255)
            Else
                _lblT_0.ForeColor = ColorTranslator.FromOle(&H80000012)
            End If
        Else
            _lblT_0.ForeColor = ColorTranslator.FromOle(&H80000012)
        End If
        If intTTmp <= Define.gintTeach And intTTmp > 0 Then
            _lblT_0.Text = Trim$(Define.Teach(intTTmp).strName) & "先生の授業"
        Else
            _lblT_0.Text = ""
        End If
        ' Shows intJS over intDN as they stand after the fTJcheck call; for example, 3 and 5 give
        ' "3 / 5".
        _lblT_1.Text = intJS & " / " & intDN

        ' The class check mirrors the teacher check but has no intZt exception: any positive
        ' result from fCJcheck turns the class label red.
        If AIgogo.fCJcheck(intTmp, intCDS, intCJS, intCDN, intCJN) > 0 Then
            _lblC_0.ForeColor = ColorTranslator.FromOle(255)
        Else
            _lblC_0.ForeColor = ColorTranslator.FromOle(&H80000012)
        End If
        If intTmp <= Define.gintClass And intTmp > 0 Then
            _lblC_0.Text = Trim$(Define.Class_Renamed(intTmp).strName) & " の授業"
        Else
            _lblC_0.Text = ""
        End If
        _lblC_1.Text = intCJS & " / " & intCDN
    End Sub
    ''' <summary>
    ''' Releases the placed items of the current selection through sOutKakutei2, then sizes the grid
    ''' to intCRLTMAX plus two rows, capped at 51.
    ''' </summary>
    Sub grdSJyu_INS()
        Dim intS, intG, intRom, intMAX As Integer
        If Define.Sentaku(sNo).numMAX > 0 Then
            intMAX = Define.Sentaku(sNo).numMAX
            For intG = 1 To intMAX
                intS = Define.Sentaku(sNo).intDnum(intG)
                intRom = Define.Sentaku(sNo).intHnum(intG)
                ' Items with a zero or negative intDnum or intHnum were never placed, so they are
                ' not passed on.
                If intS > 0 And intRom > 0 Then
                    komaCHK.sOutKakutei2(2, sNo, intG, 0, intS, intRom)
                End If
            Next
        End If
        'DGVは1から

        If Define.Sentaku(sNo).intCRLTMAX < 50 Then
            ' Entries start at row 1 after the separate row 0, and one spare row is added; for
            ' example, intCRLTMAX 10 gives 12 rows. From 49 upward the count is held at 51.
            grdSJyu.RowCount = Define.Sentaku(sNo).intCRLTMAX + 2
        Else
            grdSJyu.RowCount = 51
        End If
        ' Only column 0 of rows 1 onward is blanked; row 0 and the other columns keep their
        ' values.
        For intG = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, intG).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' Runs the same release step as grdSJyu_INS, but rebuilds the grid with no 51-row cap and
    ''' suspends layout while it runs.
    ''' </summary>
    Sub grdSJyu_DEL()
        Try
            grdSJyu.SuspendLayout()
            Dim intS, intG, intRom, intMAX As Integer
            If Define.Sentaku(sNo).numMAX > 0 Then
                intMAX = Define.Sentaku(sNo).numMAX
                For intG = 1 To intMAX
                    intS = Define.Sentaku(sNo).intDnum(intG)
                    intRom = Define.Sentaku(sNo).intHnum(intG)
                    If intS > 0 And intRom > 0 Then
                        komaCHK.sOutKakutei2(2, sNo, intG, 0, intS, intRom)
                    End If
                Next
            End If
            'DGVは1から
            grdSJyu.RowCount = 1
            ' Dropping to one row first throws away every old entry row, so the new count is made
            ' up of fresh rows. With sNo 0 only row 0 remains.
            If sNo > 0 Then
                grdSJyu.RowCount = Define.Sentaku(sNo).intCRLTMAX + 2
            End If
            For intG = 1 To grdSJyu.RowCount - 1
                grdSJyu.Item(0, intG).Value = ""
            Next
        Catch ex As Exception
        End Try
        ' These lines sit after the Try block, which swallows any exception, so the grid is
        ' resumed and made visible either way.
        grdSJyu.ResumeLayout(True)
        grdSJyu.Visible = True
    End Sub
    ''' <summary>
    ''' Resets the grid to the empty shape for the current selection and clears the selection first,
    ''' without calling sOutKakutei2.
    ''' </summary>
    Sub grdSJyu_ALL()
        grdSJyu.SuspendLayout()
        grdSJyu.ClearSelection() 'ADD 00/04/21
        grdSJyu.RowCount = 1
        If sNo > 0 Then
            grdSJyu.RowCount = Define.Sentaku(sNo).intCRLTMAX + 2
        End If
        Dim intG As Integer
        For intG = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, intG).Value = ""
        Next
        grdSJyu.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Runs the same release step but keeps the current row count, only blanking column 0 from row
    ''' 1 down.
    ''' </summary>
    Sub grdSJyu_PASTE()
        Dim intS, intG, intRom, intMAX As Integer
        If Define.Sentaku(sNo).numMAX > 0 Then
            intMAX = Define.Sentaku(sNo).numMAX
            For intG = 1 To intMAX
                intS = Define.Sentaku(sNo).intDnum(intG)
                intRom = Define.Sentaku(sNo).intHnum(intG)
                If intS > 0 And intRom > 0 Then
                    komaCHK.sOutKakutei2(2, sNo, intG, 0, intS, intRom)
                End If
            Next
        End If
        For intG = 1 To grdSJyu.RowCount - 1
            grdSJyu.Item(0, intG).Value = ""
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds both combo boxes, each disabled while its items change. They are re-enabled only at
    ''' the end, so if anything throws, the exception is swallowed and whichever combo was already
    ''' disabled stays disabled.
    ''' </summary>
    Public Sub SentakuCHG()
        Dim intI As Integer
        Try
            ComboS.Enabled = False
            ComboS.Items.Clear()
            ' A blank item at index 0 makes each selection's combo index equal its number in
            ' Define.Sentaku, so SelectedIndex can be set straight from sNo.
            ComboS.Items.Insert(0, "")
            For intI = 1 To Define.gintSJyugyo
                ComboS.Items.Insert(intI, Trim$(Define.Sentaku(intI).strName))
            Next
            ' An sNo past the current count is pulled back to the last selection; for example, sNo
            ' 5 with 4 selections becomes 4. SelectedIndex is written only when
            ' grdSJyu.CausedByMouse is false.
            If sNo <= Define.gintSJyugyo Then
                If Not grdSJyu.CausedByMouse Then ComboS.SelectedIndex = sNo
            Else
                sNo = Define.gintSJyugyo
                If Not grdSJyu.CausedByMouse Then ComboS.SelectedIndex = sNo
            End If

            ComboZ.Enabled = False
            ComboZ.Items.Clear()
            ' Uses the same blank-first layout, so the 14 kinds that follow sit at indices 1 to 14
            ' in the order they are inserted.
            ComboZ.Items.Insert(0, "")
            ComboZ.Items.Insert(1, "同時展開")
            ComboZ.Items.Insert(2, "男女別展開")
            ComboZ.Items.Insert(3, "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)")    '1999/11/10(Wed)
            ComboZ.Items.Insert(4, "少人数指導")      '1999/11/10(Wed)
            ComboZ.Items.Insert(5, "習熟度別")       '2003/11/24(Mon)
            ComboZ.Items.Insert(6, "選択")          '2003/11/24(Mon)
            ComboZ.Items.Insert(7, "合同")          '2007/01/30(Tue)
            ComboZ.Items.Insert(8, "総合")          '2007/01/30(Tue)
            ComboZ.Items.Insert(9, "実習")          '2007/01/30(Tue)
            ComboZ.Items.Insert(10, "抱き合わせ")
            ComboZ.Items.Insert(11, "会議")          '2007/01/30(Tue)
            ComboZ.Items.Insert(12, "研修")          '2007/01/30(Tue)
            ComboZ.Items.Insert(13, "行事")          '2007/01/30(Tue)
            ComboZ.Items.Insert(14, "その他")          '2007/01/30(Tue)
            ComboS.Visible = True
            ComboZ.Visible = True

            ComboS.Enabled = True
            ComboZ.Enabled = True

        Catch ex As Exception
        End Try
    End Sub

End Class
