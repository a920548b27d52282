' Holds the shared timetable grids and the lesson record that placement work reads and edits.
' InClass2020, InRoom2020 and InTeach2020 are day-by-hour grids of tblINDH2020 cells, indexed by
' the class, room and teacher numbers stored in tblCRLT rows. TblAllJYUGYO ties those rows to
' numbered slots through the "○" marks in each row's jFlg. Before placement, CheckAndFixJUGYO or
' CheckAndFixSENTAKU turns the slot codes into Knum and Jnum. Then S_PrepareForAI (rows 1 to
' intCRLTMAX) or J_PrepareForAI (row 0 only) builds the lookup dictionaries, available days and
' CannotIn from those rows and grids. GetTblTEIANs later reads the same grids to list the entries
' already sitting in the cells a placement would cover, and the editing routines keep CRLT and the
' three JName arrays at 51 elements each.
Option Strict Off
Option Explicit On
Imports System.Collections.Concurrent
Imports System.Runtime.CompilerServices
Imports System.Runtime.Remoting.Messaging
Imports Microsoft.VisualBasic.ApplicationServices

Module Define2

    ''' <summary>
    ''' Flag and mode integers shared across the program; nothing in this module reads or writes
    ''' them apart from their declarations.
    ''' </summary>
    Public Gint_CTSSJJ As Integer
    Public Gint_CTsjFlg As Integer
    ''' <summary>
    ''' Windows message number for a horizontal mouse-wheel event (hex 020E), for comparison with
    ''' incoming message codes.
    ''' </summary>
    Public Const WM_MOUSEHWHEEL As Integer = 526
    ''' <summary>
    ''' Each value is a list of TeacherKyuAH records, and each record carries a whole tblCRLT row
    ''' together with its intSJ and intNum.
    ''' </summary>
    Public Dic_Kyu_Teachers As ConcurrentDictionary(Of Integer, List(Of TeacherKyuAH))
    Public Dic_Kyu_Class As ConcurrentDictionary(Of Integer, HashSet(Of Integer))
    Public GINT_DBLC_BEHAVIOR As Integer
    Friend GINT_HF_TargetFindMeisho As Integer
    Friend GINT_HF_TargetFindClass As Integer
    Friend GINT_HF_TargetFindRoom As Integer
    Friend GINT_HF_TargetFindLesson As Integer
    Friend GINT_HF_TargetFindTeach As Integer
    Friend GINT_HF_TargetFindJID As Integer
    Friend GINT_HF_TargetFindJUGYO As Integer
    Friend GINT_HF_TargetFindSENTAKU As Integer
    Friend GintLearnAnNOKORI As Integer
    Friend Gint_OPT_DAYS_ONOFF As Integer
    ''' <summary>
    ''' Per-class grid: InClass2020(c).DDHH(D)(H) is the cell of class c at day D and hour H, where
    ''' c is a tblCRLT.intC value. S_PrepareForAI, J_PrepareForAI and GetTblTEIANs read the entry
    ''' codes in these cells.
    ''' </summary>
    Friend InClass2020() As TblIN2020
    ''' <summary>
    ''' Per-room grid indexed by tblCRLT.intR. GetTblTEIANs walks a room cell's entries up to
    ''' Room(r).intLEN positions.
    ''' </summary>
    Friend InRoom2020() As TblIN2020
    Friend InLesson2020() As TblIN2020
    ''' <summary>
    ''' Per-teacher grid indexed by tblCRLT.intT. The prepare routines treat entries with codes
    ''' 20-23 or 40-43 here as blocking that hour, just as they do in the class grid.
    ''' </summary>
    Friend InTeach2020() As TblIN2020
    Friend HnClass2020() As TblIN2020
    Friend HnRoom2020() As TblIN2020
    Friend HnTeach2020() As TblIN2020
    Friend GSTRLHRname As String
    Public GSTR_CurrentActiveChild As String = ""
    Public GStrConvertSentakuName As String = ""
    Friend GSTR_AR_WARNING__LIST() As String = {"教育課", "教育委", "総務室", "教育局"}
    ''' <summary>
    ''' Each of these eight arrays is declared with upper bounds 3 and 4, so it has 4 by 5 elements
    ''' (indices 0..3 and 0..4).
    ''' </summary>
    Public GINT_DBLC_BJYU_C(3, 4) As Integer
    Public GINT_DBLC_BJYU_R(3, 4) As Integer
    Public GINT_DBLC_BJYU_L(3, 4) As Integer
    Public GINT_DBLC_BJYU_T(3, 4) As Integer
    Public GINT_DBLC_BSEN_C(3, 4) As Integer
    Public GINT_DBLC_BSEN_R(3, 4) As Integer
    Public GINT_DBLC_BSEN_L(3, 4) As Integer
    Public GINT_DBLC_BSEN_T(3, 4) As Integer
    ''' <summary>
    ''' Single shared instance of the per-day options. Call Clone on it to edit a copy without
    ''' touching the live dictionaries.
    ''' </summary>
    Friend CLOPT_DAYS_ONOFF As New CL_OPT_DAYS_ONOFF
    ''' <summary>
    ''' Nine option labels starting at index 0, unlike CL_OPT_DAYS_ONOFF.STR_OPT_NAMES, which leaves
    ''' index 0 empty.
    ''' </summary>
    Public OPTstringsLesson() As String = {"授業としてカウントしない(ノーカウント)", "２単位以上の時二日連続で配置しない(連続不可)", "２単位の時のみ適用：二日連続で配置しない", "週末曜日と週先頭曜日を連続可とする", "２単位以上の時一つは午前に配置", "２単位の時のみ適用：午前配置", "１日に２度授業しない指定でも1日複数配置(複数可)", "～時限まで配置", "授業可能な日には必ず１単位は配置"}
    Friend GIntOptTimeBaloon As Integer = 2000

    ''' <summary>
    ''' Returns a copy made by TblAllJYUGYO.Clones. The arrays are copied, but the dictionaries stay
    ''' shared with target because Clones starts from a shallow MemberwiseClone.
    ''' </summary>
    Friend Function tblGoudoClones(target As TblAllJYUGYO) As TblAllJYUGYO
        Return target.Clones
    End Function

    Friend Sub InitTbGOUDO(ByRef tbl() As TblAllJYUGYO)
        ' A ByRef parameter cannot be captured by a lambda in VB, so the array reference is copied
        ' to a local first. Both names point at the same array, so the caller still sees the
        ' changes.
        Dim wktbl() As TblAllJYUGYO = tbl
        ' Each index is handled by exactly one iteration, and Initialize only resizes arrays of
        ' its own element. Parallel iterations therefore never write the same structure. Because
        ' the elements are structures, wktbl(i).Initialize() changes the element inside the array,
        ' not a copy.
        Parallel.For(0, tbl.Length, Sub(i) wktbl(i).Initialize())
    End Sub

    ''' <summary>
    ''' Sizes each grid to the larger of CompareIntDay/gintDay and CompareIntHour/gintHour (see
    ''' TblIN2020.Initialize2), so existing cells are kept even if the current sizes are smaller.
    ''' </summary>
    Friend Sub InitTblHN(ByRef tbl() As TblIN2020)
        For i As Integer = 0 To tbl.Length - 1
            tbl(i).Initialize2()
        Next
    End Sub

    ''' <summary>
    ''' Sizes each grid to exactly gintDay by gintHour through TblIN2020.Initialize. Unlike
    ''' InitTblHN, this can cut off days or hours beyond the current sizes.
    ''' </summary>
    Friend Sub InitTbINand2(ByRef tbl() As TblIN2020)
        For i As Integer = 0 To tbl.Length - 1
            tbl(i).Initialize()
        Next
    End Sub

    ''' <summary>
    ''' Five option maps, each keyed by day number from 1 to gintDay. GENERATE_SAVESTRING writes
    ''' them as five comma-separated fields, and the array constructor reads them back from index 1
    ''' of each field.
    ''' </summary>
    Friend Class CL_OPT_DAYS_ONOFF
        ''' <summary>
        ''' Equals the number of option dictionaries below and the number of non-empty labels in
        ''' STR_OPT_NAMES (indices 1..5).
        ''' </summary>
        Friend ElementCount As Integer = 5
        ''' <summary>
        ''' Per-day values where -1 means no value of its own. Fix_MAX_REN replaces -1 with the
        ''' global gintOPTREN (or 0). DIC_OPT_OPTMAX_ONOFF below works the same way with gintOPTMAX.
        ''' </summary>
        Friend DIC_OPT_OPTREN_ONOFF As New ConcurrentDictionary(Of Integer, Integer)
        Friend DIC_OPT_OPTMAX_ONOFF As New ConcurrentDictionary(Of Integer, Integer)
        ''' <summary>
        ''' The array constructor stores only 0 or -1 in this map and the two below it: any parsed
        ''' non-zero value becomes -1.
        ''' </summary>
        Friend DIC_OPT_OPT1JKN_ONOFF As New ConcurrentDictionary(Of Integer, Integer)
        Friend DIC_OPT_OPTTCLSRen_ONOFF As New ConcurrentDictionary(Of Integer, Integer)
        Friend DIC_OPT_OPTNoTndm_ONOFF As New ConcurrentDictionary(Of Integer, Integer)
        ''' <summary>
        ''' Index 0 is empty so that index n (1..5) lines up with the option number.
        ''' </summary>
        Friend STR_OPT_NAMES() As String = {"", "一日の授業時間を制限する", "授業の連続を制限する", "一日に最低Ｎ時間空ける", "同じクラスの授業を連続させない", "同じ教科の科目を連続させない"}

        ''' <summary>
        ''' Leaves every dictionary empty. Clone relies on this so that it can fill the copy entry
        ''' by entry without default -1 values getting in the way.
        ''' </summary>
        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Copies every key/value pair of the five maps into a new instance. The values are
        ''' Integers, so later edits to either instance do not affect the other.
        ''' </summary>
        Friend Function Clone() As CL_OPT_DAYS_ONOFF
            Dim wkclone As New CL_OPT_DAYS_ONOFF
            For Each kvp In DIC_OPT_OPTREN_ONOFF
                wkclone.DIC_OPT_OPTREN_ONOFF.TryAdd(kvp.Key, kvp.Value)
            Next
            For Each kvp In DIC_OPT_OPTMAX_ONOFF
                wkclone.DIC_OPT_OPTMAX_ONOFF.TryAdd(kvp.Key, kvp.Value)
            Next
            For Each kvp In DIC_OPT_OPT1JKN_ONOFF
                wkclone.DIC_OPT_OPT1JKN_ONOFF.TryAdd(kvp.Key, kvp.Value)
            Next
            For Each kvp In DIC_OPT_OPTTCLSRen_ONOFF
                wkclone.DIC_OPT_OPTTCLSRen_ONOFF.TryAdd(kvp.Key, kvp.Value)
            Next
            For Each kvp In DIC_OPT_OPTNoTndm_ONOFF
                wkclone.DIC_OPT_OPTNoTndm_ONOFF.TryAdd(kvp.Key, kvp.Value)
            Next
            Return wkclone
        End Function

        ''' <summary>
        ''' Builds the maps from string arrays whose element 0 is ignored, so element i sets day i.
        ''' Each array is handled the same way; only the value rule differs for the last three.
        ''' </summary>
        Friend Sub New(itemsren() As String, itemsmax() As String, itemsoptijkn() As String, Optional itemsclsren() As String = Nothing, Optional itemsnotndm() As String = Nothing)
            Dim wkval As Integer
            ' An array of length 0 or 1 carries no day values, so that case falls through to the
            ' default fill below.
            If itemsmax IsNot Nothing AndAlso itemsmax.Length > 1 Then
                For i As Integer = 1 To itemsmax.Length - 1
                    ' Elements that are not integers are skipped, so that day has no key. For
                    ' example, {"x","3","abc","0"} gives {1:3, 3:0}; Fix_MAX_REN later adds day 2
                    ' with the global value.
                    If Integer.TryParse(itemsmax(i), wkval) Then DIC_OPT_OPTMAX_ONOFF.TryAdd(i, wkval)
                Next
            Else
                ' Without input, days 1..gintDay get -1, meaning "use the global setting".
                For i As Integer = 1 To gintDay
                    DIC_OPT_OPTMAX_ONOFF.TryAdd(i, -1)
                Next
            End If
            If itemsren IsNot Nothing AndAlso itemsren.Length > 1 Then
                For i As Integer = 1 To itemsren.Length - 1
                    If Integer.TryParse(itemsren(i), wkval) Then DIC_OPT_OPTREN_ONOFF.TryAdd(i, wkval)
                Next
            Else
                For i As Integer = 1 To gintDay
                    DIC_OPT_OPTREN_ONOFF.TryAdd(i, -1)
                Next
            End If
            If itemsoptijkn IsNot Nothing AndAlso itemsoptijkn.Length > 1 Then
                For i As Integer = 1 To itemsoptijkn.Length - 1
                    If Integer.TryParse(itemsoptijkn(i), wkval) Then
                        ' Normalises to a two-state value: "0" stays 0, while "5" or "-3" becomes
                        ' -1, so only zero and non-zero matter for this option.
                        If wkval <> 0 Then wkval = -1
                        DIC_OPT_OPT1JKN_ONOFF.TryAdd(i, wkval)
                    End If
                Next
            Else
                For i As Integer = 1 To gintDay
                    DIC_OPT_OPT1JKN_ONOFF.TryAdd(i, -1)
                Next
            End If
            ' Optional arrays; Nothing gives the same -1 default for all days as an empty array
            ' does.
            If itemsclsren IsNot Nothing AndAlso itemsclsren.Length > 1 Then
                For i As Integer = 1 To itemsclsren.Length - 1
                    If Integer.TryParse(itemsclsren(i), wkval) Then
                        If wkval <> 0 Then wkval = -1
                        DIC_OPT_OPTTCLSRen_ONOFF.TryAdd(i, wkval)
                    End If
                Next
            Else
                For i As Integer = 1 To gintDay
                    DIC_OPT_OPTTCLSRen_ONOFF.TryAdd(i, -1)
                Next
            End If
            If itemsnotndm IsNot Nothing AndAlso itemsnotndm.Length > 1 Then
                For i As Integer = 1 To itemsnotndm.Length - 1
                    If Integer.TryParse(itemsnotndm(i), wkval) Then
                        If wkval <> 0 Then wkval = -1
                        DIC_OPT_OPTNoTndm_ONOFF.TryAdd(i, wkval)
                    End If
                Next
            Else
                For i As Integer = 1 To gintDay
                    DIC_OPT_OPTNoTndm_ONOFF.TryAdd(i, -1)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Replaces every -1 and every missing day 1..gintDay in the MAX and REN maps with the
        ''' global values. Keys above gintDay and explicit values such as 0 are left alone, and the
        ''' other three maps are not touched.
        ''' </summary>
        Friend Sub Fix_MAX_REN()
            Dim intMAXval As Integer
            ' A non-positive global becomes 0. With gintOPTMAX = 6 and gintDay = 3, {1:-1, 2:4}
            ' becomes {1:6, 2:4, 3:6}.
            If gintOPTMAX > 0 Then
                intMAXval = gintOPTMAX
            Else
                intMAXval = 0
            End If
            Dim intRENval As Integer
            If gintOPTREN > 0 Then
                intRENval = gintOPTREN
            Else
                intRENval = 0
            End If
            For d As Integer = 1 To gintDay
                If DIC_OPT_OPTMAX_ONOFF.ContainsKey(d) Then
                    ' Only the "not set" marker is overwritten; a day with its own limit keeps it.
                    If DIC_OPT_OPTMAX_ONOFF(d) = -1 Then DIC_OPT_OPTMAX_ONOFF(d) = intMAXval
                Else
                    ' Days the constructor skipped (unparseable input) also get the global value
                    ' here.
                    DIC_OPT_OPTMAX_ONOFF.TryAdd(d, intMAXval)
                End If
            Next
            For d As Integer = 1 To gintDay
                If DIC_OPT_OPTREN_ONOFF.ContainsKey(d) Then
                    If DIC_OPT_OPTREN_ONOFF(d) = -1 Then DIC_OPT_OPTREN_ONOFF(d) = intRENval
                Else
                    DIC_OPT_OPTREN_ONOFF.TryAdd(d, intRENval)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Serialises the five maps as "REN,MAX,1JKN,CLSRen,NoTndm". Within each field, values for
        ''' keys 0..gintDay are joined by ":", and a missing key is written as -1.
        ''' </summary>
        Friend Function GENERATE_SAVESTRING() As String
            Dim strREN As String = ""
            Dim strMAX As String = ""
            Dim str1JKN As String = ""
            Dim strCLSRen As String = ""
            Dim strNoTndm As String = ""

            ' Nothing in this class ever adds key 0, so each field starts with -1. This
            ' placeholder sits at the index the constructor skips. Example: gintDay = 2 and REN
            ' {1:0, 2:3} gives "-1:0:3".
            For d As Integer = 0 To gintDay
                If DIC_OPT_OPTREN_ONOFF.ContainsKey(d) Then
                    strREN &= DIC_OPT_OPTREN_ONOFF(d).ToString
                Else
                    strREN &= CStr(-1)
                End If
                ' The separator is left off after the last day, so the field has gintDay+1 values
                ' with no trailing colon.
                If Not d = gintDay Then strREN &= ":"
            Next
            ' Keys beyond gintDay (from input arrays longer than the week) are added after one
            ' more ":". The tail runs up to key = Count, so it covers every key only when keys run
            ' from 1 without gaps.
            If DIC_OPT_OPTREN_ONOFF.Count > gintDay Then
                strREN &= ":"
                ' Example: gintDay = 5 and keys 1..7 (Count 7) gives "-1:v1:v2:v3:v4:v5:v6:v7".
                For d As Integer = gintDay + 1 To DIC_OPT_OPTREN_ONOFF.Count
                    If DIC_OPT_OPTREN_ONOFF.ContainsKey(d) Then
                        strREN &= DIC_OPT_OPTREN_ONOFF(d).ToString
                    Else
                        strREN &= CStr(-1)
                    End If
                    If Not d = DIC_OPT_OPTREN_ONOFF.Count Then strREN &= ":"
                Next
            End If

            For d As Integer = 0 To gintDay
                If DIC_OPT_OPTMAX_ONOFF.ContainsKey(d) Then
                    strMAX &= DIC_OPT_OPTMAX_ONOFF(d).ToString
                Else
                    strMAX &= CStr(-1)
                End If
                If Not d = gintDay Then strMAX &= ":"
            Next
            If DIC_OPT_OPTMAX_ONOFF.Count > gintDay Then
                strMAX &= ":"
                For d As Integer = gintDay + 1 To DIC_OPT_OPTMAX_ONOFF.Count
                    If DIC_OPT_OPTMAX_ONOFF.ContainsKey(d) Then
                        strMAX &= DIC_OPT_OPTMAX_ONOFF(d).ToString
                    Else
                        strMAX &= CStr(-1)
                    End If
                    If Not d = DIC_OPT_OPTMAX_ONOFF.Count Then strMAX &= ":"
                Next
            End If

            For d As Integer = 0 To gintDay
                If DIC_OPT_OPT1JKN_ONOFF.ContainsKey(d) Then
                    str1JKN &= DIC_OPT_OPT1JKN_ONOFF(d).ToString
                Else
                    str1JKN &= CStr(-1)
                End If
                If Not d = gintDay Then str1JKN &= ":"
            Next
            If DIC_OPT_OPT1JKN_ONOFF.Count > gintDay Then
                str1JKN &= ":"
                For d As Integer = gintDay + 1 To DIC_OPT_OPT1JKN_ONOFF.Count
                    If DIC_OPT_OPT1JKN_ONOFF.ContainsKey(d) Then
                        str1JKN &= DIC_OPT_OPT1JKN_ONOFF(d).ToString
                    Else
                        str1JKN &= CStr(-1)
                    End If
                    If Not d = DIC_OPT_OPT1JKN_ONOFF.Count Then str1JKN &= ":"
                Next
            End If

            For d As Integer = 0 To gintDay
                If DIC_OPT_OPTTCLSRen_ONOFF.ContainsKey(d) Then
                    strCLSRen &= DIC_OPT_OPTTCLSRen_ONOFF(d).ToString
                Else
                    strCLSRen &= CStr(-1)
                End If
                If Not d = gintDay Then strCLSRen &= ":"
            Next
            If DIC_OPT_OPTTCLSRen_ONOFF.Count > gintDay Then
                strCLSRen &= ":"
                For d As Integer = gintDay + 1 To DIC_OPT_OPTTCLSRen_ONOFF.Count
                    If DIC_OPT_OPTTCLSRen_ONOFF.ContainsKey(d) Then
                        strCLSRen &= DIC_OPT_OPTTCLSRen_ONOFF(d).ToString
                    Else
                        strCLSRen &= CStr(-1)
                    End If
                    If Not d = DIC_OPT_OPTTCLSRen_ONOFF.Count Then strCLSRen &= ":"
                Next
            End If

            For d As Integer = 0 To gintDay
                If DIC_OPT_OPTNoTndm_ONOFF.ContainsKey(d) Then
                    strNoTndm &= DIC_OPT_OPTNoTndm_ONOFF(d).ToString
                Else
                    strNoTndm &= CStr(-1)
                End If
                If Not d = gintDay Then strNoTndm &= ":"
            Next
            If DIC_OPT_OPTNoTndm_ONOFF.Count > gintDay Then
                strNoTndm &= ":"
                For d As Integer = gintDay + 1 To DIC_OPT_OPTNoTndm_ONOFF.Count
                    If DIC_OPT_OPTNoTndm_ONOFF.ContainsKey(d) Then
                        strNoTndm &= DIC_OPT_OPTNoTndm_ONOFF(d).ToString
                    Else
                        strNoTndm &= CStr(-1)
                    End If
                    If Not d = DIC_OPT_OPTNoTndm_ONOFF.Count Then strNoTndm &= ":"
                Next
            End If

            ' The field order must match the constructor's parameter order (ren, max, 1jkn,
            ' clsren, notndm) for a saved string to load back into the right maps.
            Return strREN & "," & strMAX & "," & str1JKN & "," & strCLSRen & "," & strNoTndm
        End Function
    End Class

    ''' <summary>
    ''' One assignment row: intC, intR, intL and intT index the class, room, lesson and teacher
    ''' tables (0 means none). intG is a group number. jFlg marks, at index jn-1, each slot jn the
    ''' row takes part in, using "○".
    ''' </summary>
    Friend Structure tblCRLT
        Public intC As Integer
        Public intR As Integer
        Public intL As Integer
        Public intT As Integer
        Public intG As Integer
        Public jFlg() As Char
        Public intSQ As Integer


        ''' <summary>
        ''' Allocates jFlg with 33 characters (indices 0..32), all ChrW(0). The Boolean only exists
        ''' because a VB structure cannot declare a parameterless constructor.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Sub New(reNew As Boolean)
            ReDim jFlg(32)
        End Sub

        ''' <summary>
        ''' ReDim Preserve keeps any flags already set and creates the 33-character array when jFlg
        ''' is Nothing.
        ''' </summary>
        Friend Sub Initialize()
            ReDim Preserve jFlg(32)
        End Sub

        ''' <summary>
        ''' Returns the position of the last "○" plus one, not the number of marks. Flags "○ ○" give
        ''' 3, and no mark at all gives -1 + 1 = 0.
        ''' </summary>
        Friend Function JFlgCount() As Integer
            Return Array.FindLastIndex(jFlg, Function(cc) cc = "○"c) + 1
        End Function

        ''' <summary>
        ''' Blanks every flag at index Maximum or above with a full-width space, keeping the first
        ''' Maximum entries. With Maximum = 3, indices 3..32 are cleared.
        ''' </summary>
        Friend Sub ConvertMax(ByVal Maximum As Integer)
            ' A missing or short flag array is replaced by a fresh 33-element one, which drops any
            ' existing marks.
            If jFlg Is Nothing OrElse jFlg = "" OrElse jFlg.Length < 32 Then
                ReDim jFlg(32)
            Else
                For i As Integer = 0 To 32
                    If i >= Maximum Then jFlg(i) = "　"c
                Next
            End If
        End Sub

        ''' <summary>
        ''' Two rows count as equal when class, room, lesson and teacher match; intG, intSQ and the
        ''' flags are ignored.
        ''' </summary>
        Friend Overloads Function Equals(target As tblCRLT) As Boolean

            Return target.intC = intC AndAlso target.intR = intR AndAlso target.intL = intL AndAlso target.intT = intT
        End Function

        ''' <summary>
        ''' Copies the row, then gives the copy its own jFlg array so flag edits on one do not show
        ''' on the other.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Friend Function Clones() As tblCRLT

            Dim wkr As New tblCRLT
            ' MemberwiseClone copies the value fields but leaves jFlg pointing at the same array,
            ' which the next line replaces.
            wkr = CType(MemberwiseClone(), tblCRLT)
            wkr.jFlg = CType(jFlg.Clone, Char())
            Return wkr
        End Function

    End Structure

    ''' <summary>
    ''' Lesson record holding up to 50 CRLT rows (index 0 serves the single-row case), up to 32
    ''' slots described by intNKJH/intDnum/intHnum, and the lookup tables built by the prepare
    ''' routines.
    ''' </summary>
    Friend Structure TblAllJYUGYO
        Public lngColor As Integer
        Public intPRTJun As Integer '優先順　実行前に使用
        Public intNum As Integer
        Public strName As String
        Public strName1 As String
        Public strName2 As String
        Public CannotIn As Boolean
        Public FileState As Integer
        ''' <summary>
        ''' K* maps are keyed by slot number jn. Each value is the distinct class, room, lesson or
        ''' teacher numbers of the rows marked "○" for that slot, filled by S_PrepareForAI.
        ''' </summary>
        Public KCCdict As ConcurrentDictionary(Of Short, Integer())
        Public KRRdict As ConcurrentDictionary(Of Short, Integer())
        Public KLLdict As ConcurrentDictionary(Of Short, Integer())
        Public KTTdict As ConcurrentDictionary(Of Short, Integer())

        Public JABCdictLL As ConcurrentDictionary(Of Short, HashSet(Of Integer))
        Public KAfterTE_ABdictLL As ConcurrentDictionary(Of Short, HashSet(Of Integer))
        Public KBeforeTE_ABdictLL As ConcurrentDictionary(Of Short, HashSet(Of Integer))
        Public KAfterCL_ABdictLL As ConcurrentDictionary(Of Short, HashSet(Of Integer))
        Public KBeforeCL_ABdictLL As ConcurrentDictionary(Of Short, HashSet(Of Integer))
        ''' <summary>
        ''' Keyed by a slot's Jnum. Each value holds the days on which at least one hour passes
        ''' every blocking check for all rows marked for that slot.
        ''' </summary>
        Public AvailableDays As ConcurrentDictionary(Of Short, ConcurrentDictionary(Of Integer, Boolean))
        ''' <summary>
        ''' J* maps have the same content as the K* maps but are keyed by intJnum. Slots that share
        ''' a Jnum therefore pool their numbers into one entry.
        ''' </summary>
        Public JCCdict As ConcurrentDictionary(Of Short, Integer())
        Public JRRdict As ConcurrentDictionary(Of Short, Integer())
        Public JLLdict As ConcurrentDictionary(Of Short, Integer())
        Public JTTdict As ConcurrentDictionary(Of Short, Integer())

        ''' <summary>
        ''' Keyed by Jnum. Each value is the product of intNOCount over the lessons tied to that
        ''' Jnum, so a single 0 makes the whole entry 0.
        ''' </summary>
        Public JOPT_NoCountOrnot As ConcurrentDictionary(Of Short, Integer)
        ''' <summary>
        ''' Holds slot numbers jn (not Jnum) whose Jnum ended up missing from any of the four J*
        ''' maps.
        ''' </summary>
        Public DisabledJnums As HashSet(Of Short)

        ''' <summary>
        ''' Room number to an array indexed by slot: how many entries that room must provide per
        ''' slot. The value is capped at Room(r).intLEN; with groups enabled it counts marked groups
        ''' instead.
        ''' </summary>
        Public DiciRR_Renamed As ConcurrentDictionary(Of Integer, Short())
        ''' <summary>
        ''' Teacher number to the set of lesson numbers that teacher appears with in marked rows.
        ''' </summary>
        Public DicTTandLL As ConcurrentDictionary(Of Integer, HashSet(Of Integer))
        Public iLock As Integer
        ''' <summary>
        ''' Sized 13 by 17 (indices 0..12, 0..16) by the constructors and Initialize.
        ''' </summary>
        Public iOPT(,) As Integer
        Public intCRLTMAX As Integer
        ''' <summary>
        ''' 51 rows. The multi-row routines use rows 1..intCRLTMAX, and the single-row routines
        ''' (J_PrepareForAI, HasAnyRelationships type 1) use row 0.
        ''' </summary>
        Public CRLT() As tblCRLT
        Public intSpecialP As Integer
        ''' <summary>
        ''' Row names kept index-aligned with CRLT by every insert and remove routine. Empty slots
        ''' hold 16 spaces.
        ''' </summary>
        Public JName() As String
        Public JName1() As String
        Public JName2() As String
        Public numMAX As Integer
        ''' <summary>
        ''' Per-slot codes, with slots 1..numMAX in use. intHOPT classifies each slot, intJnum
        ''' points at the first slot of its run, and intKnum is the slot's own index.
        ''' </summary>
        Public intNKJH() As TblNKJH
        Public intDnum() As Short
        Public intHnum() As Short
        ''' <summary>
        ''' intLenJ(jn) is the number of slots whose Jnum equals jn's Jnum, as counted by LenGET.
        ''' </summary>
        Public intLenJ() As Integer
        Public intRoomOpt As Integer
        ''' <summary>
        ''' Working copies of intDnum/intHnum. The prepare routines reset them from the stored
        ''' values, and fLL2NoAfterNoon reads them.
        ''' </summary>
        Public WK_Dnum() As Short
        Public WK_Hnum() As Short
        Public intDifficulty As Integer
        Public intDifficulty2 As Integer
        ''' <summary>
        ''' Highest intG found among CRLT rows. S_PrepareForAI uses it to size the per-slot group
        ''' flags.
        ''' </summary>
        Public intGroupMax As Short
        Public bolGroupEnabled As Boolean
        Public intPRjnum As Short

        ''' <summary>
        ''' Rewrites Knum and Jnum from the codes 30-33 when checkWkSENTAKU accepts the sequence.
        ''' When it rejects the sequence, every slot becomes a standalone 30.
        ''' </summary>
        Friend Sub CheckAndFixSENTAKU()
            'SENTAKUパターンチェック＆修正
            ' 選択(31)のペア不整合、連続31など
            If checkWkSENTAKU() Then
                ' パターン正常
                ' KNUMの決定。同KNUM付与
                Dim intSousahi As Integer
                Dim intKoshin As Integer
                ' Code 31 opens a run and records its slot; 32 and 33 inherit that start slot as
                ' Jnum. Example: codes [30,31,32,33,30] give Jnum [1,2,2,2,5].
                For i2 As Integer = 1 To numMAX
                    intNKJH(i2).intKnum = i2
                    Select Case intNKJH(i2).intHOPT
                        Case 30
                            intNKJH(i2).intJnum = i2
                        Case 31
                            intNKJH(i2).intJnum = i2
                            intSousahi = i2
                        Case 32
                            intNKJH(i2).intJnum = intSousahi
                        Case 33
                            intNKJH(i2).intJnum = intSousahi
                            intKoshin = i2
                    End Select
                Next i2
            Else
                ' パターン不正
                ' 一旦すべて(30),KNUM=JNUM
                For i2 As Integer = 1 To numMAX
                    ' Fallback: every slot becomes its own one-slot run, so no later step sees a
                    ' half-formed run.
                    intNKJH(i2).intJnum = CShort(i2)
                    intNKJH(i2).intKnum = CShort(i2)
                    intNKJH(i2).intHOPT = 30
                Next i2
            End If
        End Sub

        ''' <summary>
        ''' Validates the 30-33 sequence and stamps Knum = index on each slot it visits. Example
        ''' results: [31,32,33] and [31,33] pass, while [31,32], [32,33] and [31,31,33] fail.
        ''' </summary>
        Private Function checkWkSENTAKU() As Boolean
            ' パターンチェック
            Dim Ren31 As TriState = TriState.UseDefault
            Dim Mat33 As TriState = TriState.UseDefault
            ' Codes other than 31-33 that are above zero (such as 30) pass through without
            ' changing state.
            For i As Integer = 1 To numMAX
                intNKJH(i).intKnum = CShort(i) ' KNUM付加
                ' With a single slot, the slot is forced to a standalone 30 and the check passes.
                ' With numMAX = 0 the loop does not run and the result is True.
                If numMAX > 1 Then
                    Select Case intNKJH(i).intHOPT
                        ' A 31 in the last slot cannot be followed by anything, and a 31 while a
                        ' run is already open would nest runs; both fail.
                        Case 31 ' 選択元
                            If numMAX = i Then
                                Return False
                            Else
                                If Mat33 = TriState.UseDefault Then
                                    Mat33 = TriState.False
                                    Ren31 = TriState.True
                                Else
                                    Return False
                                End If
                            End If
                        ' A 32 inside a run leaves the state as it is; outside a run it poisons
                        ' the state so that the final test fails.
                        Case 32
                            If Ren31 = TriState.UseDefault Then
                                Ren31 = TriState.True
                            Else
                                ' すでにTRUE
                            End If
                            If Mat33 = TriState.UseDefault Then
                                Mat33 = TriState.True
                            Else
                                ' すでにTRUE
                            End If
                        ' A 33 closes the run only when one was opened by 31. Any other state
                        ' returns False at once.
                        Case 33
                            If Mat33 = TriState.False Then
                                Ren31 = TriState.UseDefault
                                Mat33 = TriState.UseDefault
                            Else
                                Return False
                            End If
                        ' Non-positive codes are reset to 30 before failing, although the caller
                        ' then resets every slot anyway.
                        Case Is <= 0
                            intNKJH(i).intHOPT = 30
                            Return False
                    End Select
                Else
                    intNKJH(i).intHOPT = 30
                    intNKJH(i).intJnum = CShort(i)
                End If
            Next i
            ' The sequence passes only when no run is left open at the end.
            If Ren31 = TriState.UseDefault AndAlso Mat33 = TriState.UseDefault Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same as CheckAndFixSENTAKU but for codes 10-13. It also clears slots numMAX+1..32 so
        ''' stale placements beyond the slot count cannot be read later.
        ''' </summary>
        Friend Sub CheckAndFixJUGYO()
            'JUGYOパターンチェック＆修正
            Dim intSousahi As Integer
            Dim intKoshin As Integer
            ' Example: codes [10,11,12,13] give Jnum [1,2,2,2], so slots 2-4 form one run starting
            ' at slot 2.
            If checkWkJUGYO() Then
                ' パターン正常
                ' KNUMの決定。同KNUM付与
                For i2 As Integer = 1 To numMAX
                    intNKJH(i2).intKnum = CShort(i2)
                    Select Case intNKJH(i2).intHOPT
                        Case 10
                            intNKJH(i2).intJnum = CShort(i2)
                        Case 11
                            intNKJH(i2).intJnum = CShort(i2)
                            intSousahi = i2
                        Case 12
                            intNKJH(i2).intJnum = CShort(intSousahi)
                        Case 13
                            intNKJH(i2).intJnum = CShort(intSousahi)
                            intKoshin = i2
                    End Select
                Next i2
            Else
                ' パターン不正
                ' 一旦すべて(10),KNUM=JNUM
                For i2 As Integer = 1 To numMAX
                    intNKJH(i2).intJnum = CShort(i2)
                    intNKJH(i2).intKnum = CShort(i2)
                    intNKJH(i2).intHOPT = 10
                Next i2
            End If
            ' Needs intNKJH, intDnum, intHnum, WK_Dnum and WK_Hnum to have at least 33 elements,
            ' which the constructors and Initialize guarantee; intLenJ is not cleared here.
            If numMAX < 32 Then
                ' 念のため0クリア
                For i2 As Integer = numMAX + 1 To 32
                    intNKJH(i2) = Nothing
                    intDnum(i2) = 0
                    intHnum(i2) = 0
                    WK_Dnum(i2) = 0
                    WK_Hnum(i2) = 0
                Next i2
            End If
        End Sub

        ''' <summary>
        ''' Same state machine as checkWkSENTAKU with 11 opening, 12 continuing and 13 closing a
        ''' run. For example [11,12,13,10] passes and [12,13] fails.
        ''' </summary>
        Private Function checkWkJUGYO() As Boolean
            ' パターンチェック
            Dim Ren11 As TriState = TriState.UseDefault
            Dim Mat13 As TriState = TriState.UseDefault
            For i As Integer = 1 To numMAX
                intNKJH(i).intKnum = CShort(i) ' KNUM付加
                If numMAX > 1 Then
                    Select Case intNKJH(i).intHOPT
                        Case 11 ' 選択元
                            If numMAX = i Then
                                Return False
                            Else
                                If Mat13 = TriState.UseDefault Then
                                    Ren11 = TriState.True
                                    Mat13 = TriState.False
                                Else
                                    Return False
                                End If
                            End If
                        Case 12
                            If Ren11 = TriState.UseDefault Then
                                Ren11 = TriState.True
                            Else
                                ' すでにTRUE
                            End If
                            If Mat13 = TriState.UseDefault Then
                                Mat13 = TriState.True
                            Else
                                ' すでにTRUE
                            End If
                        Case 13
                            If Mat13 = TriState.False Then
                                Ren11 = TriState.UseDefault
                                Mat13 = TriState.UseDefault
                            Else
                                Return False
                            End If
                        Case Is <= 0
                            intNKJH(i).intHOPT = 10
                            Return False
                    End Select
                Else
                    intNKJH(i).intHOPT = 10
                    intNKJH(i).intJnum = CShort(i)
                End If
            Next i
            If Ren11 = TriState.UseDefault AndAlso Mat13 = TriState.UseDefault Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Builds an empty record: 51 CRLT rows with 33-flag arrays, 51 names of 16 spaces each,
        ''' and 33-element slot arrays.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Friend Sub New(reNew As Boolean)
            ' 新規作成
            ReDim iOPT(12, 16)
            ReDim CRLT(50)
            ' ConvertAll gives every row its own jFlg array; copying one row into all of them
            ' would share a single flag array.
            CRLT = Array.ConvertAll(CRLT, Function(dd) New tblCRLT(True))
            ReDim JName(50)
            ReDim JName1(50)
            ReDim JName2(50)
            ' Strings are immutable, so copying the same padded strings into JName1 and JName2 is
            ' enough to keep the three arrays independent.
            JName = Array.ConvertAll(JName, Function(str) New String(" "c, 16))
            Array.Copy(JName, JName1, JName.Length)
            Array.Copy(JName, JName2, JName.Length)
            strName = ""
            strName1 = ""
            strName2 = ""
            ' ReDim Preserve on a Nothing array simply allocates it, so these lines work on a
            ' fresh structure.
            ReDim Preserve intNKJH(32)
            ReDim Preserve intDnum(32)
            ReDim Preserve intHnum(32)
            ReDim Preserve intLenJ(32)
            ReDim Preserve WK_Dnum(32)
            ReDim Preserve WK_Hnum(32)
        End Sub

        ''' <summary>
        ''' Same as the Boolean constructor, but each row takes its own clone of inherit_jflg when
        ''' that array has at least 33 flags. The name fields stay Nothing here.
        ''' </summary>
        Friend Sub New(inherit_jflg As Char())
            ' crlt初期化
            ReDim iOPT(12, 16)
            ReDim CRLT(50)
            CRLT = Array.ConvertAll(CRLT, Function(dd) New tblCRLT(True))
            ReDim JName(50)
            ReDim JName1(50)
            ReDim JName2(50)
            JName = Array.ConvertAll(JName, Function(str) New String(" "c, 16))
            Array.Copy(JName, JName1, JName.Length)
            Array.Copy(JName, JName2, JName.Length)
            CRLT = Array.ConvertAll(CRLT, Function(wkcrlt)
                                              ' A shorter or missing template is ignored, so the
                                              ' row keeps the blank 33-element array from New
                                              ' tblCRLT(True).
                                              If inherit_jflg IsNot Nothing AndAlso inherit_jflg.Length >= 33 Then
                                                  wkcrlt.jFlg = CType(inherit_jflg.Clone, Char())
                                              End If
                                              Return wkcrlt
                                          End Function)
            ReDim Preserve intNKJH(32)
            ReDim Preserve intDnum(32)
            ReDim Preserve intHnum(32)
            ReDim Preserve intLenJ(32)
            ReDim Preserve WK_Dnum(32)
            ReDim Preserve WK_Hnum(32)
        End Sub

        ''' <summary>
        ''' Replaces every row's flags with 33 plain spaces, which removes all "○" marks. Returns
        ''' False only when an exception is thrown, for example if CRLT is Nothing.
        ''' </summary>
        Friend Function DeleteCircle() As Boolean
            Try
                CRLT = Array.ConvertAll(CRLT, Function(wkinside)
                                                  ' An empty string padded to 33 gives exactly 33
                                                  ' spaces, matching the size used everywhere else.
                                                  wkinside.jFlg = (New String(CType("", Char()))).PadRight(33).ToCharArray
                                                  Return wkinside
                                              End Function)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Returns 0 when another slot is already placed at or before hour gintHiruyasumi, or when
        ''' gintHiruyasumi is not positive; otherwise it returns 40. Both 0 results need numMAX of
        ''' at least 2.
        ''' </summary>
        Friend Function fLL2NoAfterNoon(jnum As Integer) As Integer
            If numMAX >= 2 Then
                For jn As Integer = 1 To numMAX
                    ' Example: gintHiruyasumi = 4, jnum = 1, WK_Dnum(2) = 3 and WK_Hnum(2) = 2
                    ' gives 0. If slot 2 instead sat at hour 5, the result would be 40.
                    If (jn <> jnum AndAlso WK_Dnum(jn) > 0 AndAlso WK_Hnum(jn) > 0 AndAlso WK_Hnum(jn) <= gintHiruyasumi) OrElse gintHiruyasumi <= 0 Then
                        Return 0
                    End If
                Next jn
            End If
            Return 40
        End Function

        ''' <summary>
        ''' Rebuilds every derived table of a multi-row record from rows 1..intCRLTMAX and the
        ''' global grids. Returns True only for the early exit when intNum is 0. Otherwise it
        ''' returns False, with CannotIn saying whether the record can be placed.
        ''' </summary>
        Friend Function S_PrepareForAI(ByVal intNKJHintNum As Integer) As Boolean
            ' AI実行前準備

            For Each wkcrlt In CRLT
                ' Scans all 51 rows, not only the used ones, and raises intGroupMax to the largest
                ' group number, which sizes the per-slot group flags below.
                If wkcrlt.intG > intGroupMax Then intGroupMax = CShort(wkcrlt.intG)
            Next
            Dim support_fxgroup = intGroupMax

            ' Also sizes the per-slot arrays (boolTmp, wkar, wkAVailDic) as numMAX+1 so that slot
            ' numbers can be used as indexes directly.
            Dim intMaxjn As Short = CShort(numMAX)

            Dim dicAVT As ConcurrentDictionary(Of Integer, HashSet(Of Integer)) = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))  ' 準備用。設定時になくす。
            Dim dicAVR As ConcurrentDictionary(Of Integer, HashSet(Of Integer)) = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))  ' 準備用。設定時になくす。
            Dim dicAVC As ConcurrentDictionary(Of Integer, HashSet(Of Integer)) = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))  ' 準備用。設定時になくす。
            intSpecialP = 0 '-1:不在なし 0:初期値 1:通常 2:不在中

            intRoomOpt = 0
            ' The arrays are resized and then replaced by clones of the stored day/hour arrays, so
            ' the work copies start from the saved placement.
            ReDim Preserve WK_Dnum(32)
            ReDim Preserve WK_Hnum(32)

            WK_Dnum = CType(intDnum.Clone, Short())
            WK_Hnum = CType(intHnum.Clone, Short())

            Dim dicCC As Dictionary(Of Short, HashSet(Of Integer)) = New Dictionary(Of Short, HashSet(Of Integer))
            Dim dicRR As Dictionary(Of Short, HashSet(Of Integer)) = New Dictionary(Of Short, HashSet(Of Integer))
            Dim dicTT As Dictionary(Of Short, HashSet(Of Integer)) = New Dictionary(Of Short, HashSet(Of Integer))
            Dim dicLL As Dictionary(Of Short, HashSet(Of Integer)) = New Dictionary(Of Short, HashSet(Of Integer))

            Dim dicCCj As Dictionary(Of Short, HashSet(Of Integer)) = New Dictionary(Of Short, HashSet(Of Integer))
            Dim dicRRj As Dictionary(Of Short, HashSet(Of Integer)) = New Dictionary(Of Short, HashSet(Of Integer))
            Dim dicTTj As Dictionary(Of Short, HashSet(Of Integer)) = New Dictionary(Of Short, HashSet(Of Integer))
            Dim dicLLj As Dictionary(Of Short, HashSet(Of Integer)) = New Dictionary(Of Short, HashSet(Of Integer))
            DisabledJnums = New HashSet(Of Short)

            Dim dicRRT As Dictionary(Of Integer, Boolean()()) = New Dictionary(Of Integer, Boolean()())
            ' Jagged flags [slot][group]; it is rebuilt for each new room before being stored in
            ' dicRRT.
            Dim boolTmp(intMaxjn)() As Boolean
            boolTmp = Array.ConvertAll(boolTmp, Function(wkinside) New Boolean(support_fxgroup) {})

            DicTTandLL = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))

            KCCdict = New ConcurrentDictionary(Of Short, Integer())
            KRRdict = New ConcurrentDictionary(Of Short, Integer())
            KLLdict = New ConcurrentDictionary(Of Short, Integer())
            KTTdict = New ConcurrentDictionary(Of Short, Integer())

            JCCdict = New ConcurrentDictionary(Of Short, Integer())
            JRRdict = New ConcurrentDictionary(Of Short, Integer())
            JLLdict = New ConcurrentDictionary(Of Short, Integer())
            JTTdict = New ConcurrentDictionary(Of Short, Integer())

            JOPT_NoCountOrnot = New ConcurrentDictionary(Of Short, Integer)

            ' CRLT作成
            ' NOSEN出来ない場合全体的に中止
            If intNum = 0 AndAlso intNKJHintNum > 0 Then intNum = intNKJHintNum
            ' If the caller's number also is 0, the record cannot be placed. The dictionaries were
            ' already replaced with empty ones, so any leftover tables are gone too.
            If intNum = 0 Then
                CannotIn = True
                Return True
            Else
                CannotIn = False
            End If

            ' DiciRR作成
            If Not bolGroupEnabled Then DiciRR_Renamed = New ConcurrentDictionary(Of Integer, Short())

            '各授業の行数を取得
            For jn As Integer = 1 To numMAX Step 1

                ' intLenJ is counted with the Jnum values as they are before the 30/40 reset
                ' below.
                intLenJ(jn) = LenGET(intNKJH(jn).intJnum)
                intNKJH(jn).intNum = CShort(intNKJHintNum)
                intNKJH(jn).intKnum = CShort(jn)

                ' JNUM初期化
                Select Case intNKJH(jn).intHOPT
                    ' Codes 30 and 40 are treated as standalone slots here, so Jnum is pointed
                    ' back at the slot itself.
                    Case 30, 40
                        intNKJH(jn).intJnum = intNKJH(jn).intKnum
                End Select

                ' まだ入っていれば
                For i As Integer = 1 To intCRLTMAX
                    ' Only rows marked for this slot feed its tables. Slot jn maps to flag index
                    ' jn-1.
                    If CRLT(i).jFlg(jn - 1) = "○"c Then
                        ' Numbers above the current table sizes are zeroed in the row itself, so
                        ' every later lookup indexes a valid table entry and the fix persists in
                        ' CRLT.
                        If CRLT(i).intC > gintClass Then
                            CRLT(i).intC = 0
                        End If
                        If CRLT(i).intR > gintRoom Then
                            CRLT(i).intR = 0
                        End If
                        If CRLT(i).intL > gintLesson Then
                            CRLT(i).intL = 0
                        End If
                        If CRLT(i).intT > gintTeach Then
                            CRLT(i).intT = 0
                        End If

                        ' TEMPADDITION SPECIALGORITHM
                        If intSpecialP = 0 Then
                            ' The first marked row sets intSpecialP to its class-by-lesson
                            ' product. A later row whose product is 0 turns it to -1, unless it is
                            ' still 0, in which case the next row sets it again.
                            intSpecialP = Class_Renamed(CRLT(i).intC).intSpecialP * Lesson(CRLT(i).intL).intSpecialP
                        ElseIf (Class_Renamed(CRLT(i).intC).intSpecialP * Lesson(CRLT(i).intL).intSpecialP) = 0 Then
                            intSpecialP = -1
                        End If

                        ' DiciRR作成
                        If bolGroupEnabled Then
                            ' 選択授業があり、授業部屋が複数の場合。
                            ' R/G/W
                            If Not dicRRT.ContainsKey(CRLT(i).intR) Then
                                ' Each room gets a fresh set of inner arrays, so marks for one
                                ' room never land in another room's flags.
                                Array.Clear(boolTmp, 0, boolTmp.Length)
                                boolTmp = Array.ConvertAll(boolTmp, Function(wkinside) New Boolean(support_fxgroup) {})

                                ' Marks that this slot uses group intG in this room. Later rows
                                ' for the same room add marks to the arrays already stored.
                                boolTmp(jn)(CRLT(i).intG) = True
                                dicRRT.Add(CRLT(i).intR, CType(boolTmp.Clone, Boolean()()))
                            Else

                                ' The stored jagged array is updated in place, because dicRRT
                                ' holds a reference to it.
                                dicRRT(CRLT(i).intR)(jn)(CRLT(i).intG) = True
                            End If
                        Else

                            ' Without groups, the count is simply how many rows use each room per
                            ' slot. For example, rows 3 and 5 both in room 7 and marked for slot 2
                            ' give DiciRR_Renamed(7)(2) = 2.
                            Dim wkar(intMaxjn) As Short

                            ' A new room starts from a zeroed array clone so rooms do not share
                            ' counters.
                            If Not DiciRR_Renamed.ContainsKey(CRLT(i).intR) Then

                                Array.Clear(wkar, 0, wkar.Length)

                                DiciRR_Renamed.TryAdd(CRLT(i).intR, CType(wkar.Clone, Short()))

                                DiciRR_Renamed(CRLT(i).intR)(jn) += 1

                            Else

                                DiciRR_Renamed(CRLT(i).intR)(jn) += 1


                            End If
                        End If

                        If dicCC.ContainsKey(jn) Then
                            dicCC(CShort(jn)).Add(CRLT(i).intC)
                        Else
                            dicCC.Add(CShort(jn), New HashSet(Of Integer) From {CRLT(i).intC})
                        End If

                        If dicRR.ContainsKey(jn) Then
                            dicRR(CShort(jn)).Add(CRLT(i).intR)
                        Else
                            dicRR.Add(CShort(jn), New HashSet(Of Integer) From {CRLT(i).intR})
                        End If

                        If dicLL.ContainsKey(jn) Then
                            dicLL(CShort(jn)).Add(CRLT(i).intL)
                        Else
                            dicLL.Add(CShort(jn), New HashSet(Of Integer) From {CRLT(i).intL})
                        End If

                        If dicTT.ContainsKey(jn) Then
                            dicTT(CShort(jn)).Add(CRLT(i).intT)
                        Else
                            dicTT.Add(CShort(jn), New HashSet(Of Integer) From {CRLT(i).intT})
                        End If

                        ' Teacher-to-lessons pairs are collected across all slots, not per slot.
                        If DicTTandLL.ContainsKey(CRLT(i).intT) Then
                            DicTTandLL(CRLT(i).intT).Add(CRLT(i).intL)
                        Else
                            DicTTandLL.TryAdd(CRLT(i).intT, New HashSet(Of Integer) From {CRLT(i).intL})
                        End If

                        ' Keyed by Jnum, so all slots of one run add to the same set.
                        If dicCCj.ContainsKey(intNKJH(jn).intJnum) Then
                            dicCCj(intNKJH(jn).intJnum).Add(CRLT(i).intC)
                        Else
                            dicCCj.Add(intNKJH(jn).intJnum, New HashSet(Of Integer) From {CRLT(i).intC})
                        End If

                        If dicRRj.ContainsKey(intNKJH(jn).intJnum) Then
                            dicRRj(intNKJH(jn).intJnum).Add(CRLT(i).intR)
                        Else
                            dicRRj.Add(intNKJH(jn).intJnum, New HashSet(Of Integer) From {CRLT(i).intR})
                        End If

                        If dicLLj.ContainsKey(intNKJH(jn).intJnum) Then
                            dicLLj(intNKJH(jn).intJnum).Add(CRLT(i).intL)
                        Else
                            dicLLj.Add(intNKJH(jn).intJnum, New HashSet(Of Integer) From {CRLT(i).intL})
                        End If

                        If dicTTj.ContainsKey(intNKJH(jn).intJnum) Then
                            dicTTj(intNKJH(jn).intJnum).Add(CRLT(i).intT)
                        Else
                            dicTTj.Add(intNKJH(jn).intJnum, New HashSet(Of Integer) From {CRLT(i).intT})
                        End If

                        '選択した主体（今のところ教師限定で交差計算するので教師が「その他」の場合の処理として入れた（2016.0328)
                        'チームティーチングオフ普通教科用
                        If dicAVT.ContainsKey(CRLT(i).intG) Then
                            dicAVT(CRLT(i).intG).Add(CRLT(i).intL)
                        Else
                            dicAVT.TryAdd(CRLT(i).intG, New HashSet(Of Integer) From {CRLT(i).intL})
                        End If
                        If dicAVR.ContainsKey(CRLT(i).intC) Then
                            dicAVR(CRLT(i).intC).Add(CRLT(i).intG)
                        Else
                            dicAVR.TryAdd(CRLT(i).intC, New HashSet(Of Integer) From {CRLT(i).intG})
                        End If
                        If dicAVC.ContainsKey(CRLT(i).intT) Then
                            dicAVC(CRLT(i).intT).Add(CRLT(i).intG)
                        Else
                            dicAVC.TryAdd(CRLT(i).intT, New HashSet(Of Integer) From {CRLT(i).intG})
                        End If

                    End If

                Next i
                ' A slot whose Jnum has no class, room, lesson or teacher entry yet is disabled. A
                ' later slot of the same run finds the entries its run start already added and is
                ' not disabled.
                If Not dicCCj.ContainsKey(intNKJH(jn).intJnum) OrElse Not dicRRj.ContainsKey(intNKJH(jn).intJnum) OrElse Not dicLLj.ContainsKey(intNKJH(jn).intJnum) OrElse Not dicTTj.ContainsKey(intNKJH(jn).intJnum) Then
                    DisabledJnums.Add(CShort(jn))
                End If
            Next jn


            ' The HashSets are frozen into arrays for the lookups done during placement.
            For Each kvp_tmp In dicCC
                KCCdict.TryAdd(kvp_tmp.Key, kvp_tmp.Value.ToArray)
            Next

            For Each kvp_tmp In dicRR
                KRRdict.TryAdd(kvp_tmp.Key, kvp_tmp.Value.ToArray)
            Next

            For Each kvp_tmp In dicLL
                KLLdict.TryAdd(kvp_tmp.Key, kvp_tmp.Value.ToArray)
            Next

            For Each kvp_tmp In dicTT
                KTTdict.TryAdd(kvp_tmp.Key, kvp_tmp.Value.ToArray)
            Next

            For Each kvp_tmp In dicCCj
                JCCdict.TryAdd(kvp_tmp.Key, kvp_tmp.Value.ToArray)
            Next

            For Each kvp_tmp In dicRRj
                JRRdict.TryAdd(kvp_tmp.Key, kvp_tmp.Value.ToArray)
            Next

            For Each kvp_tmp In dicLLj
                JLLdict.TryAdd(kvp_tmp.Key, kvp_tmp.Value.ToArray)
            Next

            For Each kvp_tmp In dicTTj
                JTTdict.TryAdd(kvp_tmp.Key, kvp_tmp.Value.ToArray)
            Next


            ' Per-slot counter reused for each room in the group case; it is cleared before each
            ' room and cloned when stored.
            Dim wkAVailDic(intMaxjn) As Short

            ' With groups, the per-room counts are rebuilt as the number of distinct groups marked
            ' per slot, replacing the row counts.
            If bolGroupEnabled Then
                ' 選択授業があり、授業部屋が複数の場合。
                ' R/G/W
                DiciRR_Renamed = New ConcurrentDictionary(Of Integer, Short())

                For Each kvp In dicRRT
                    Array.Clear(wkAVailDic, 0, wkAVailDic.Length)

                    ' Example: room 4 with slot 1 marked for groups 1 and 3 gives
                    ' DiciRR_Renamed(4)(1) = 2.
                    For n_jnum As Integer = 1 To numMAX
                        Array.ForEach(kvp.Value(n_jnum), Sub(wkwkbol)
                                                             If wkwkbol Then
                                                                 wkAVailDic(n_jnum) += 1S
                                                             End If
                                                         End Sub)
                        ' RRのgroup制限を超えた数なら。
                        If wkAVailDic(n_jnum) = 0 Then wkAVailDic(n_jnum) = 0
                    Next n_jnum
                    ' A clone is stored because wkAVailDic is cleared and reused for the next
                    ' room.
                    DiciRR_Renamed.TryAdd(kvp.Key, CType(wkAVailDic.Clone, Short()))
                Next
            Else
                ' When JName(0) holds exactly the label tested here, every per-slot count becomes
                ' 1, so each room supplies a single entry per slot.
                If JName IsNot Nothing AndAlso JName(0) IsNot Nothing _
                AndAlso JName(0) = "ＴＴ(ﾁｰﾑﾃｨｰﾁﾝｸﾞ)" Then
                    ' Updating a ConcurrentDictionary while enumerating it does not throw, so
                    ' TryUpdate is allowed inside this loop.
                    For Each kvp_tmp In DiciRR_Renamed
                        Dim wkp_tmp1 As Short() = CType(kvp_tmp.Value.Clone, Short())
                        wkp_tmp1 = Array.ConvertAll(Of Short, Short)(wkp_tmp1, Function(wkinside) CShort(1))
                        DiciRR_Renamed.TryUpdate(kvp_tmp.Key, CType(wkp_tmp1.Clone, Short()), kvp_tmp.Value)
                    Next

                End If
            End If

            ' Caps every per-slot count at the room's intLEN.
            If DiciRR_Renamed IsNot Nothing Then
                ' 教室の授業可能開講時間数をオーバーしているGROUPを削る
                For Each kvp_tmp In DiciRR_Renamed
                    ' Only rooms inside the Room table are capped; other keys keep their counts.
                    If kvp_tmp.Key < Room.Length Then
                        Dim wkp_tmp As Short() = CType(kvp_tmp.Value.Clone, Short())

                        ' Example: Room(r).intLEN = 2 with counts {0,3,1} gives {0,2,1}.
                        wkp_tmp = Array.ConvertAll(Of Short, Short)(wkp_tmp, Function(wkinside) If(Room(kvp_tmp.Key).intLEN < wkinside, CShort(Room(kvp_tmp.Key).intLEN), wkinside))
                        DiciRR_Renamed.TryUpdate(kvp_tmp.Key, wkp_tmp, kvp_tmp.Value)

                    End If
                Next
            End If

            ' Built per Jnum, with wkday collecting the days found for each Jnum across its slots.
            AvailableDays = New ConcurrentDictionary(Of Short, ConcurrentDictionary(Of Integer, Boolean))
            ' Indexed by Jnum, so a Jnum must not exceed numMAX.
            Dim wkday(numMAX) As HashSet(Of Short)
            wkday = Array.ConvertAll(wkday, Function(wkinside) New HashSet(Of Short))

            For jn As Integer = 1 To numMAX
                ' TryAdd fails for later slots of the same run, and they keep adding to the first
                ' slot's map.
                AvailableDays.TryAdd(intNKJH(jn).intJnum, New ConcurrentDictionary(Of Integer, Boolean))

                ' For each day, hours are tried in order, and the day counts as available at the
                ' first hour with no blocking condition.
                For D As Integer = 1 To gintDay
                    For H As Integer = 1 To gintHour
                        Dim boolAvai As Boolean
                        ' An hour starts as available, and any marked row can veto it.
                        boolAvai = True

                        ' tmpCRLTForJudge Optionの導入がからむので単純ではない。
                        ' cc,rr,ll,tt間の関係はUtilityにて生成後、クラスメンバにて保存するのが速い。
                        For i As Integer = 1 To intCRLTMAX
                            If CRLT(i).jFlg(jn - 1) = "○"c Then

                                ' A class cell entry with code 20-23 or 40-43 blocks the hour.
                                ' Exit For only leaves the entry loop.
                                If CRLT(i).intC > 0 AndAlso InClass2020(CRLT(i).intC).DDHH(D)(H).IntNumZero > 0 Then
                                    For i1 As Integer = 1 To InClass2020(CRLT(i).intC).DDHH(D)(H).IntNumZero
                                        Select Case InClass2020(CRLT(i).intC).DDHH(D)(H).IntNKJH_AR(i1).intHOPT
                                            Case 20, 21, 22, 23
                                                boolAvai = False
                                                Exit For
                                            Case 40, 41, 42, 43
                                                boolAvai = False
                                                Exit For
                                            Case Else
                                        End Select
                                    Next i1
                                End If

                                If CRLT(i).intR > 0 Then
                                    ' Evaluated only until one marked room has a room option set;
                                    ' after that intRoomOpt stays 1.
                                    If intRoomOpt = 0 Then
                                        Dim wkroomopt As Boolean = CRLT(i).intR > 0 AndAlso (Room(CRLT(i).intR).intNoGakkouRenzoku > 0 OrElse Room(CRLT(i).intR).intNoGakunenRenzoku > 0 OrElse Room(CRLT(i).intR).intRNoGakkouTime > 0 _
                                            OrElse Room(CRLT(i).intR).intRNoGakunenTime > 0)
                                        ' CInt(True) is -1 in VB, so negating it gives 1 when the
                                        ' room has any of the four options and 0 otherwise.
                                        intRoomOpt = CShort(-CInt(wkroomopt))
                                    End If
                                    ' Room code 0, 90 or 99 at (D,H) blocks the hour.
                                    Select Case Room(CRLT(i).intR).iOPT.iNM(D, H)
                                        Case 0, 90, 99
                                            boolAvai = False
                                    End Select
                                ElseIf gSPFlg2 = 0 Then
                                    ' A row with no room makes the record unplaceable unless
                                    ' gSPFlg2 is non-zero.
                                    CannotIn = True
                                End If

                                If CRLT(i).intL > 0 Then
                                    ' Lesson code 0, 90, 91 or 99 blocks the hour; other codes
                                    ' leave it open.
                                    Select Case Lesson(CRLT(i).intL).iOPT.iNM(D, H)
                                        Case 0
                                            boolAvai = False
                                        Case 90, 91, 99
                                            boolAvai = False
                                        Case Else
                                    End Select
                                End If

                                If CRLT(i).intT > 0 Then
                                    ' Teacher codes are checked the same way as lesson codes.
                                    Select Case Teach(CRLT(i).intT).iOPT.iNM(D, H)
                                        Case 0
                                            boolAvai = False
                                        Case 90, 91, 99
                                            boolAvai = False
                                        Case Else
                                    End Select

                                    ' Existing entries with codes 20-23 or 40-43 in the teacher's
                                    ' cell also block the hour.
                                    If InTeach2020(CRLT(i).intT).DDHH(D)(H).IntNumZero > 0 Then
                                        For i1 As Integer = 1 To InTeach2020(CRLT(i).intT).DDHH(D)(H).IntNumZero
                                            Select Case InTeach2020(CRLT(i).intT).DDHH(D)(H).IntNKJH_AR(i1).intHOPT
                                                Case 20, 21, 22, 23
                                                    boolAvai = False
                                                Case 40, 41, 42, 43
                                                    boolAvai = False
                                                Case Else
                                            End Select
                                        Next i1
                                    End If
                                ElseIf gSPFlg = 0 Then
                                    ' A row with no teacher makes the record unplaceable unless
                                    ' gSPFlg is non-zero.
                                    CannotIn = True
                                End If
                                ' A row needs both a class and a lesson. The same test runs for
                                ' unmarked rows below, so any used row with a zero class or lesson
                                ' sets CannotIn.
                                If CRLT(i).intC = 0 OrElse CRLT(i).intL = 0 Then CannotIn = True
                            Else
                                If CRLT(i).intC = 0 OrElse CRLT(i).intL = 0 Then CannotIn = True
                            End If

                        Next
                        ' The first open hour is enough to mark the day, so the remaining hours of
                        ' that day are skipped.
                        If boolAvai Then
                            wkday(CInt(intNKJH(jn).intJnum)).Add(CShort(D))
                            Exit For
                        End If
                    Next H
                    ' The day is recorded for this Jnum only if some hour passed.
                    If wkday(intNKJH(jn).intJnum).Contains(CShort(D)) Then
                        AvailableDays(intNKJH(jn).intJnum).TryAdd(D, True)
                    End If
                Next D
            Next jn

            ' CannotIn stays True if any row check set it, and it also becomes True when any of
            ' the J* maps ended up empty.
            If CannotIn OrElse (JCCdict.Count = 0 OrElse JRRdict.Count = 0 OrElse JLLdict.Count = 0) OrElse JTTdict.Count = 0 Then
                CannotIn = True
            Else
                CannotIn = False
            End If

            ' The relation maps below are keyed by Jnum and hold lesson numbers tied to the slot's
            ' lessons by the global option tables.
            JABCdictLL = New ConcurrentDictionary(Of Short, HashSet(Of Integer))
            KAfterCL_ABdictLL = New ConcurrentDictionary(Of Short, HashSet(Of Integer))
            KBeforeCL_ABdictLL = New ConcurrentDictionary(Of Short, HashSet(Of Integer))
            KAfterTE_ABdictLL = New ConcurrentDictionary(Of Short, HashSet(Of Integer))
            KBeforeTE_ABdictLL = New ConcurrentDictionary(Of Short, HashSet(Of Integer))
            For jn As Integer = 1 To numMAX

                Dim wkjnum As Integer = intNKJH(jn).intJnum
                ' For each option column AB, rows 1-3 of gintOPTKam hold up to three lesson
                ' numbers. A slot containing one of them gets the other positive ones, for example
                ' column (5,8,0) with lesson 5 adds {8}.
                If gintABC <> 0 Then
                    For AB As Integer = 1 To gintOPTKamMAX
                        If JLLdict.ContainsKey(CShort(wkjnum)) Then
                            Dim arrAFTER() As Integer = JLLdict(CShort(wkjnum))
                            Dim arrpoint As Integer = 0
                            Do While arrpoint < arrAFTER.Length
                                Dim kick As Integer = arrAFTER(arrpoint)

                                ' ホームルーム、オールオプションであれば
                                If gintOPTKam(1, AB) > 0 Then
                                    ' The set is created only when one of the column's lessons is
                                    ' present, so the Add calls below always find it.
                                    If gintOPTKam(1, AB) = kick OrElse gintOPTKam(2, AB) = kick OrElse gintOPTKam(3, AB) = kick Then
                                        If JABCdictLL.ContainsKey(CShort(wkjnum)) Then
                                            'すでにある
                                        Else
                                            JABCdictLL.TryAdd(CShort(wkjnum), New HashSet(Of Integer))
                                        End If
                                    End If
                                    If gintOPTKam(1, AB) = kick Then
                                        If gintOPTKam(2, AB) > 0 Then
                                            JABCdictLL(CShort(wkjnum)).Add(gintOPTKam(2, AB))
                                        End If
                                        If gintOPTKam(3, AB) > 0 Then
                                            JABCdictLL(CShort(wkjnum)).Add(gintOPTKam(3, AB))
                                        End If
                                    ElseIf gintOPTKam(2, AB) = kick Then
                                        If gintOPTKam(1, AB) > 0 Then
                                            JABCdictLL(CShort(wkjnum)).Add(gintOPTKam(1, AB))
                                        End If
                                        If gintOPTKam(3, AB) > 0 Then
                                            JABCdictLL(CShort(wkjnum)).Add(gintOPTKam(3, AB))
                                        End If
                                    ElseIf gintOPTKam(3, AB) = kick Then
                                        If gintOPTKam(1, AB) > 0 Then
                                            JABCdictLL(CShort(wkjnum)).Add(gintOPTKam(1, AB))
                                        End If
                                        If gintOPTKam(2, AB) > 0 Then
                                            JABCdictLL(CShort(wkjnum)).Add(gintOPTKam(2, AB))
                                        End If

                                    End If

                                End If
                                arrpoint += 1
                            Loop
                        End If
                    Next AB
                End If

                ' For each enabled column, row 2 is the first lesson and row 3 the second. A slot
                ' with the first gets the second in KAfterCL, and a slot with the second gets the
                ' first in KBeforeCL.
                If GintAfter_CLAB > 0 Then
                    For AB As Integer = 1 To gintOPTAfterCLMAX
                        If JLLdict.ContainsKey(CShort(wkjnum)) Then
                            Dim arrAFTER() As Integer = JLLdict(CShort(wkjnum))
                            Dim arrpoint As Integer = 0
                            Do While arrpoint < arrAFTER.Length
                                Dim kick As Integer = arrAFTER(arrpoint)

                                ' ホームルーム、オールオプションであれば
                                If gintOPTAfterCLs(0, AB) > 0 Then
                                    ' Example: column with row 2 = 5 and row 3 = 9 puts 9 into
                                    ' KAfterCL_ABdictLL for a slot teaching lesson 5, and 5 into
                                    ' KBeforeCL_ABdictLL for a slot teaching lesson 9.
                                    If gintOPTAfterCLs(2, AB) = kick Then
                                        If KAfterCL_ABdictLL.ContainsKey(CShort(wkjnum)) Then
                                            'すでにある
                                        Else
                                            KAfterCL_ABdictLL.TryAdd(CShort(wkjnum), New HashSet(Of Integer))
                                        End If
                                        If gintOPTAfterCLs(3, AB) > 0 Then
                                            KAfterCL_ABdictLL(CShort(wkjnum)).Add(gintOPTAfterCLs(3, AB))
                                        End If
                                    End If
                                    If gintOPTAfterCLs(3, AB) = kick Then
                                        If KBeforeCL_ABdictLL.ContainsKey(CShort(wkjnum)) Then
                                            'すでにある
                                        Else
                                            KBeforeCL_ABdictLL.TryAdd(CShort(wkjnum), New HashSet(Of Integer))
                                        End If
                                        If gintOPTAfterCLs(2, AB) > 0 Then
                                            KBeforeCL_ABdictLL(CShort(wkjnum)).Add(gintOPTAfterCLs(2, AB))
                                        End If
                                    End If

                                End If
                                arrpoint += 1
                            Loop
                        End If
                    Next AB
                End If

                ' Same pairing as the CL block above, but driven by gintOPTAfterTEs and filling
                ' the TE maps.
                If GintAfter_TEAB > 0 Then
                    For AB As Integer = 1 To gintOPTAfterTEMAX
                        If JLLdict.ContainsKey(CShort(wkjnum)) Then
                            Dim arrAFTER() As Integer = JLLdict(CShort(wkjnum))
                            Dim arrpoint As Integer = 0
                            Do While arrpoint < arrAFTER.Length
                                Dim kick As Integer = arrAFTER(arrpoint)

                                ' ホームルーム、オールオプションであれば
                                If gintOPTAfterTEs(0, AB) > 0 Then
                                    If gintOPTAfterTEs(2, AB) = kick Then
                                        If KAfterTE_ABdictLL.ContainsKey(CShort(wkjnum)) Then
                                            'すでにある
                                        Else
                                            KAfterTE_ABdictLL.TryAdd(CShort(wkjnum), New HashSet(Of Integer))
                                        End If
                                        If gintOPTAfterTEs(3, AB) > 0 Then
                                            KAfterTE_ABdictLL(CShort(wkjnum)).Add(gintOPTAfterTEs(3, AB))
                                        End If
                                    End If
                                    If gintOPTAfterTEs(3, AB) = kick Then
                                        If KBeforeTE_ABdictLL.ContainsKey(CShort(wkjnum)) Then
                                            'すでにある
                                        Else
                                            KBeforeTE_ABdictLL.TryAdd(CShort(wkjnum), New HashSet(Of Integer))
                                        End If
                                        If gintOPTAfterTEs(2, AB) > 0 Then
                                            KBeforeTE_ABdictLL(CShort(wkjnum)).Add(gintOPTAfterTEs(2, AB))
                                        End If
                                    End If

                                End If
                                arrpoint += 1
                            Loop
                        End If
                    Next AB
                End If
                'Jnumに紐づいた科目が複数の場合の選択。

                If JLLdict.ContainsKey(intNKJH(wkjnum).intJnum) Then
                    ' Multiplies intNOCount over the lessons of this Jnum. The step repeats for
                    ' every slot sharing the Jnum, and a zero from any lesson forces 0.
                    Dim arrAFTER() As Integer = JLLdict(intNKJH(wkjnum).intJnum)
                    Dim arrpoint As Integer = 0
                    Do While arrpoint < arrAFTER.Length
                        Dim kick As Integer = arrAFTER(arrpoint)
                        If Not JOPT_NoCountOrnot.ContainsKey(intNKJH(wkjnum).intJnum) Then
                            JOPT_NoCountOrnot.TryAdd(intNKJH(wkjnum).intJnum, Lesson(kick).intNOCount)
                        Else
                            JOPT_NoCountOrnot(intNKJH(wkjnum).intJnum) *= Lesson(kick).intNOCount
                        End If
                        arrpoint += 1
                    Loop
                End If
            Next jn
            ' False means the preparation ran to the end; the caller reads CannotIn for the
            ' outcome.
            Return False
        End Function

        ''' <summary>
        ''' Checks stored placements. It returns 0 when all are fine, 1 when a day exceeded gintDay,
        ''' 2 when an hour or run problem followed a day problem, and 3 for an hour or run problem
        ''' otherwise. Each bad placement is cleared.
        ''' </summary>
        Friend Function Verify() As Integer
            Dim intResult As Integer = 0
            Try
                ' Nothing is checked unless both arrays exist and have the same length.
                If intDnum IsNot Nothing AndAlso intHnum IsNot Nothing AndAlso intDnum.Length = intHnum.Length Then
                    For jn As Integer = 1 To intDnum.Length - 1
                        If intDnum(jn) > 0 Then
                            If intDnum(jn) > gintDay Then
                                intResult = 1
                                ' Clears from the run's first slot up to this slot. For example,
                                ' slot 4 with Jnum 2 clears slots 2..4, leaving later slots of the
                                ' run as they are.
                                For ki As Integer = intNKJH(jn).intJnum To jn
                                    intDnum(ki) = 0
                                    intHnum(ki) = 0
                                Next
                            End If
                        End If
                    Next

                    For jn As Integer = 1 To intHnum.Length - 1
                        ' Within a run, each slot must be on the same day as the previous slot and
                        ' at an equal or later hour. Example: slots 2 and 3 sharing Jnum 2 on days
                        ' 1 and 2 fail and are cleared.
                        If (intHnum(jn) > 0 AndAlso intHnum(jn) > gintHour) OrElse (intNKJH(jn).intJnum = intNKJH(jn - 1).intJnum AndAlso (intHnum(jn) < intHnum(jn - 1) OrElse intDnum(jn) <> intDnum(jn - 1))) Then
                            ' After a 1 the next problem gives 2; any further problem, including
                            ' one after a 2, gives 3.
                            Select Case intResult
                                Case 1
                                    intResult = 2
                                Case Else
                                    intResult = 3
                            End Select

                            For ki As Integer = intNKJH(jn).intJnum To jn
                                intDnum(ki) = 0
                                intHnum(ki) = 0
                            Next
                        End If

                    Next

                End If


            Catch ex As Exception

            End Try
            ' Exceptions are swallowed, so the result reflects whatever was found before the
            ' failure.
            Return intResult

        End Function

        ''' <summary>
        ''' Single-row version of S_PrepareForAI: only CRLT(0) is used, and it rebuilds the
        ''' available days and the NOCount product. Nothing here clears CannotIn, so a True value
        ''' from earlier stays.
        ''' </summary>
        Friend Sub J_PrepareForAI(ByVal intNKJHintNum As Integer)

            ' AI実行前準備
            ReDim Preserve WK_Dnum(32)
            ReDim Preserve WK_Hnum(32)

            ' The work arrays restart from the stored placement, as in S_PrepareForAI.
            WK_Dnum = CType(intDnum.Clone, Short())
            WK_Hnum = CType(intHnum.Clone, Short())

            AvailableDays = New ConcurrentDictionary(Of Short, ConcurrentDictionary(Of Integer, Boolean))
            Dim wkday(numMAX) As HashSet(Of Short)
            wkday = Array.ConvertAll(wkday, Function(wkinside) New HashSet(Of Short))

            JOPT_NoCountOrnot = New ConcurrentDictionary(Of Short, Integer)
            Dim boolAvai As Boolean

            boolAvai = True
            ' Reads row 0 before the range fixes below, so row 0 must already hold valid class and
            ' lesson numbers here.
            intSpecialP = Class_Renamed(CRLT(0).intC).intSpecialP * Lesson(CRLT(0).intL).intSpecialP
            Dim wkroomopt As Boolean = (CRLT(0).intR > 0 AndAlso (Room(CRLT(0).intR).intNoGakkouRenzoku > 0 OrElse Room(CRLT(0).intR).intNoGakunenRenzoku > 0 OrElse Room(CRLT(0).intR).intRNoGakkouTime > 0 _
OrElse Room(CRLT(0).intR).intRNoGakunenTime > 0))

            ' 1 when row 0's room has any of the four room options, otherwise 0; CInt(True) is -1
            ' in VB, hence the negation.
            intRoomOpt = CShort(-CInt(wkroomopt))
            For jn As Integer = 1 To numMAX
                intNKJH(jn).intKnum = CShort(jn)
                intNKJH(jn).intNum = CShort(intNKJHintNum)

                ' intLenJ is counted before codes 10 and 20 reset Jnum to the slot itself.
                intLenJ(jn) = LenGET(intNKJH(jn).intJnum)

                Select Case intNKJH(jn).intHOPT
                    Case 10, 20
                        intNKJH(jn).intJnum = intNKJH(jn).intKnum
                End Select

                ' The second TryAdd cannot succeed when the first failed, because the key already
                ' exists; the existing map is kept.
                If Not AvailableDays.TryAdd(intNKJH(jn).intJnum, New ConcurrentDictionary(Of Integer, Boolean)) Then
                    AvailableDays.TryAdd(intNKJH(jn).intJnum, New ConcurrentDictionary(Of Integer, Boolean))
                End If

                ' Same day scan as S_PrepareForAI: a day is available when one hour passes every
                ' check for row 0.
                For D As Integer = 1 To gintDay
                    For H As Integer = 1 To gintHour
                        boolAvai = True

                        ' cc,rr,ll,tt間の関係はUtilityにて生成後、クラスメンバにて保存するのが速い。

                        '範囲外を0にする
                        If CRLT(0).intC > 0 AndAlso CRLT(0).intC > gintClass Then CRLT(0).intC = 0
                        ' Out-of-range numbers are zeroed inside the loop, before the grid lookups
                        ' that depend on them.
                        If CRLT(0).intR > 0 AndAlso CRLT(0).intR > gintRoom Then CRLT(0).intR = 0
                        If CRLT(0).intL > 0 AndAlso CRLT(0).intL > gintLesson Then CRLT(0).intL = 0
                        If CRLT(0).intT > 0 AndAlso CRLT(0).intT > gintTeach Then CRLT(0).intT = 0
                        ' Class cell entries with code 20-23 or 40-43 block the hour.
                        If CRLT(0).intC > 0 AndAlso InClass2020(CRLT(0).intC).DDHH(D)(H).IntNumZero > 0 Then
                            For i1 As Integer = 1 To InClass2020(CRLT(0).intC).DDHH(D)(H).IntNumZero
                                Select Case InClass2020(CRLT(0).intC).DDHH(D)(H).IntNKJH_AR(i1).intHOPT
                                    Case 20, 21, 22, 23
                                        boolAvai = False
                                        Exit For
                                    Case 40, 41, 42, 43
                                        boolAvai = False
                                        Exit For
                                    Case Else
                                End Select
                            Next i1
                        End If
                        ' Room code 0, 90 or 99 blocks the hour. A missing room sets CannotIn
                        ' unless gSPFlg2 is non-zero.
                        If CRLT(0).intR > 0 Then
                            Select Case Room(CRLT(0).intR).iOPT.iNM(D, H)
                                Case 0, 90, 99
                                    boolAvai = False
                            End Select
                        ElseIf gSPFlg2 = 0 Then
                            CannotIn = True
                        End If

                        If CRLT(0).intL > 0 Then
                            Select Case Lesson(CRLT(0).intL).iOPT.iNM(D, H)
                                Case 0
                                    boolAvai = False
                                Case 90, 91, 99
                                    boolAvai = False
                                Case Else
                            End Select
                        End If

                        If CRLT(0).intT > 0 Then
                            Select Case Teach(CRLT(0).intT).iOPT.iNM(D, H)
                                Case 0
                                    boolAvai = False
                                Case 90, 91, 99
                                    boolAvai = False
                                Case Else
                            End Select

                            If InTeach2020(CRLT(0).intT).DDHH(D)(H).IntNumZero > 0 Then
                                For i1 As Integer = 1 To InTeach2020(CRLT(0).intT).DDHH(D)(H).IntNumZero
                                    Select Case InTeach2020(CRLT(0).intT).DDHH(D)(H).IntNKJH_AR(i1).intHOPT
                                        Case 20, 21, 22, 23
                                            boolAvai = False
                                        Case 40, 41, 42, 43
                                            boolAvai = False
                                        Case Else
                                    End Select
                                Next i1
                            End If
                        ElseIf gSPFlg = 0 Then
                            CannotIn = True
                        End If


                        ' Row 0 without a class or lesson can never be placed.
                        If CRLT(0).intC = 0 OrElse CRLT(0).intL = 0 Then
                            CannotIn = True
                        End If

                        ' The first open hour adds the day and skips the rest of that day's hours.
                        If boolAvai Then
                            wkday(intNKJH(jn).intJnum).Add(CShort(D))
                            Exit For
                        End If
                    Next H
                    If wkday(intNKJH(jn).intJnum).Contains(CShort(D)) Then
                        AvailableDays(intNKJH(jn).intJnum).TryAdd(D, True)
                    End If
                Next D

                ' Each slot multiplies in row 0's lesson NOCount again, so a zero value makes the
                ' Jnum entry 0.
                If JOPT_NoCountOrnot.ContainsKey(intNKJH(jn).intJnum) Then
                    JOPT_NoCountOrnot(intNKJH(jn).intJnum) *= Lesson(CRLT(0).intL).intNOCount
                Else
                    JOPT_NoCountOrnot.TryAdd(intNKJH(jn).intJnum, Lesson(CRLT(0).intL).intNOCount)
                End If
            Next jn

        End Sub

        ''' <summary>
        ''' Counts slots 1..numMAX whose Jnum equals jnum, giving the run length. Jnum values
        ''' [1,2,2,2,5] give LenGET(2) = 3.
        ''' </summary>
        Friend Function LenGET(jnum As Short) As Integer
            Dim talen As Integer
            For ti As Integer = 1 To numMAX
                If intNKJH(ti).intJnum = jnum Then
                    talen += 1
                End If
            Next
            Return talen
        End Function

        ''' <summary>
        ''' Returns True when this record and tbAll share a teacher, class or room; lessons are not
        ''' compared. Type 1 uses row 0, and type 2 uses rows 1..intCRLTMAX.
        ''' </summary>
        Friend Function HasAnyRelationships(tbAll As TblAllJYUGYO, type As Short, tbAllType As Short) As Boolean
            ' Equal numbers match even when both are 0, so two rows with no room count as related.
            Select Case type
                Case 1
                    Select Case tbAllType
                        Case 1 ' tbAll 教科科目
                            ' Both sides are single-row records, so only their row 0 values are
                            ' compared.
                            If tbAll.CRLT(0).intT = CRLT(0).intT OrElse tbAll.CRLT(0).intC = CRLT(0).intC OrElse tbAll.CRLT(0).intR = CRLT(0).intR Then
                                Return True
                            End If
                        Case 2 ' tbAll 行動
                            For i2 As Integer = 1 To tbAll.intCRLTMAX
                                If tbAll.CRLT(i2).intT = CRLT(0).intT OrElse tbAll.CRLT(i2).intC = CRLT(0).intC OrElse tbAll.CRLT(i2).intR = CRLT(0).intR Then
                                    Return True
                                End If
                            Next
                    End Select
                ' This record is multi-row: each of its rows is tested against tbAll.
                Case 2 ' 自分が行動
                    For ci As Integer = 1 To intCRLTMAX
                        Select Case tbAllType
                            Case 1 ' tbAll 教科科目
                                If tbAll.CRLT(0).intT = CRLT(ci).intT OrElse tbAll.CRLT(0).intC = CRLT(ci).intC OrElse tbAll.CRLT(0).intR = CRLT(ci).intR Then
                                    Return True
                                End If
                            Case 2 ' tbAll 行動
                                For i2 As Integer = 1 To intCRLTMAX
                                    If tbAll.CRLT(i2).intT = CRLT(ci).intT OrElse tbAll.CRLT(i2).intC = CRLT(ci).intC OrElse tbAll.CRLT(i2).intR = CRLT(ci).intR Then
                                        Return True
                                    End If
                                Next
                        End Select
                    Next
            End Select

            ' Nothing converts to False for a Boolean result.
            Return Nothing
        End Function
        ''' <summary>
        ''' Like HasAnyRelationships but per slot. It compares only the fields whose check flag is
        ''' set, including lessons, and multi-row sides are read through their J* maps at the given
        ''' Jnum.
        ''' </summary>
        Friend Function HasCRLTRelationships(myjnum As Integer, tbAll As TblAllJYUGYO, tballjnum As Integer,
                                             type As Short, tbAllType As Short,
                                             check_C As Boolean, check_R As Boolean, check_L As Boolean, check_T As Boolean) As Boolean
            ' Single-row sides use their row 0 values. Multi-row sides use their J* arrays, so
            ' S_PrepareForAI must have run on them first.
            Select Case type
                Case 1
                    Select Case tbAllType
                        Case 1 ' tbAll 教科科目
                            If (check_C AndAlso tbAll.CRLT(0).intC = CRLT(0).intC) OrElse (check_R AndAlso tbAll.CRLT(0).intR = CRLT(0).intR) OrElse (check_L AndAlso tbAll.CRLT(0).intL = CRLT(0).intL) OrElse (check_T AndAlso tbAll.CRLT(0).intT = CRLT(0).intT) Then
                                Return True
                            End If
                        Case 2 ' tbAll 行動

                            ' Single-row self against multi-row tbAll: True when tbAll's arrays
                            ' for tballjnum contain this row-0 number.
                            If check_C AndAlso tbAll.JCCdict.ContainsKey(CShort(tballjnum)) AndAlso Array.IndexOf(tbAll.JCCdict(CShort(tballjnum)), CRLT(0).intC) > -1 Then
                                Return True
                            End If
                            If check_R AndAlso tbAll.JRRdict.ContainsKey(CShort(tballjnum)) AndAlso Array.IndexOf(tbAll.JRRdict(CShort(tballjnum)), CRLT(0).intR) > -1 Then
                                Return True
                            End If
                            If check_L AndAlso tbAll.JLLdict.ContainsKey(CShort(tballjnum)) AndAlso Array.IndexOf(tbAll.JLLdict(CShort(tballjnum)), CRLT(0).intL) > -1 Then
                                Return True
                            End If
                            If check_T AndAlso tbAll.JTTdict.ContainsKey(CShort(tballjnum)) AndAlso Array.IndexOf(tbAll.JTTdict(CShort(tballjnum)), CRLT(0).intT) > -1 Then
                                Return True
                            End If

                    End Select
                Case 2 ' 自分が行動
                    Select Case tbAllType
                        Case 1 ' tbAll 教科科目
                            ' Multi-row self against single-row tbAll: the same lookup with the
                            ' roles reversed.
                            If check_C AndAlso JCCdict.ContainsKey(CShort(myjnum)) AndAlso Array.IndexOf(JCCdict(CShort(myjnum)), tbAll.CRLT(0).intC) > -1 Then
                                Return True
                            End If
                            If check_R AndAlso JRRdict.ContainsKey(CShort(myjnum)) AndAlso Array.IndexOf(JRRdict(CShort(myjnum)), tbAll.CRLT(0).intR) > -1 Then
                                Return True
                            End If
                            If check_L AndAlso JLLdict.ContainsKey(CShort(myjnum)) AndAlso Array.IndexOf(JLLdict(CShort(myjnum)), tbAll.CRLT(0).intL) > -1 Then
                                Return True
                            End If
                            If check_T AndAlso JTTdict.ContainsKey(CShort(myjnum)) AndAlso Array.IndexOf(JTTdict(CShort(myjnum)), tbAll.CRLT(0).intT) > -1 Then
                                Return True
                            End If

                        Case 2 ' tbAll 行動
                            ' Both sides multi-row: True when the two arrays for the selected
                            ' field share any value.
                            If check_C AndAlso tbAll.JCCdict.ContainsKey(CShort(tballjnum)) Then
                                For Each _c In tbAll.JCCdict(CShort(tballjnum))
                                    If JCCdict.ContainsKey(CShort(myjnum)) AndAlso Array.IndexOf(JCCdict(CShort(myjnum)), _c) > -1 Then
                                        Return True
                                    End If
                                Next
                            End If
                            If check_R AndAlso tbAll.JRRdict.ContainsKey(CShort(tballjnum)) Then
                                For Each _c In tbAll.JRRdict(CShort(tballjnum))
                                    If JRRdict.ContainsKey(CShort(myjnum)) AndAlso Array.IndexOf(JRRdict(CShort(myjnum)), _c) > -1 Then
                                        Return True
                                    End If
                                Next
                            End If
                            If check_L AndAlso tbAll.JLLdict.ContainsKey(CShort(tballjnum)) Then
                                For Each _c In tbAll.JLLdict(CShort(tballjnum))
                                    If JLLdict.ContainsKey(CShort(myjnum)) AndAlso Array.IndexOf(JLLdict(CShort(myjnum)), _c) > -1 Then
                                        Return True
                                    End If
                                Next
                            End If
                            If check_T AndAlso tbAll.JTTdict.ContainsKey(CShort(tballjnum)) Then
                                For Each _c In tbAll.JTTdict(CShort(tballjnum))
                                    If JTTdict.ContainsKey(CShort(myjnum)) AndAlso Array.IndexOf(JTTdict(CShort(myjnum)), _c) > -1 Then
                                        Return True
                                    End If
                                Next
                            End If

                    End Select
            End Select

            Return False
        End Function


        ''' <summary>
        ''' Lists the distinct entries already occupying the cells from hour HH for teianWK.intLEN
        ''' hours on day DD, as seen from this record's classes, teachers and rooms. An empty array
        ''' means nothing is in the way; Nothing means the range is rejected.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Friend Function GetTblTEIANs(teianWK As TENAOSI.tblTEIAN, ByVal DD As Integer, ByVal HH As Integer) As TENAOSI.tblTEIAN()
            Dim tc As Integer
            Dim ic As Integer

            Dim wkTEIAN As TENAOSI.tblTEIAN
            Dim tekiSUM As Integer
            ' intLEN consecutive hours starting at HH are examined, so HH+intLEN-1 must still be a
            ' valid hour.
            Dim intLEN As Integer = teianWK.intLEN
            Dim intJ As Short
            Dim intY As Integer
            Dim intRoomLEN As Integer
            Dim intRoop As Short
            Dim intX As Short

            ' Starts empty rather than Nothing, so the caller can tell "no conflicts" from
            ' "rejected".
            Dim teians() As TENAOSI.tblTEIAN = New TENAOSI.tblTEIAN() {}
            Dim wkjnum As Integer = teianWK.intJnum
            ' wkTEIAN is one variable reused for every proposal. intSDD is set once, and each
            ' branch overwrites the other fields before the copy is stored.
            wkTEIAN.intSDD = CShort(DD)

            ' intSJ = 2 takes the multi-row path, which reads the K* maps per slot; any other
            ' value uses CRLT(0) directly.
            If teianWK.intSJ = 2 Then
                For teiRoop As Integer = 1 To intLEN
                    Dim wkINcls As Integer() = Nothing
                    Dim wkHH As Integer
                    Dim tmpINDH As tblINDH2020

                    ' Offset k maps hour HH+k to slot wkjnum+k, so the run is laid over
                    ' consecutive hours.
                    Dim intKupos As Integer = teiRoop - 1
                    wkHH = HH + intKupos

                    ' Each class of the slot is checked through its grid cell; only the cell's
                    ' first entry is turned into a proposal.
                    If KCCdict.TryGetValue(CShort(wkjnum + intKupos), wkINcls) Then

                        For Each tc In wkINcls  '見本情報取り出し
                            ic = tc
                            tmpINDH = InClass2020(ic).DDHH(DD)(wkHH)
                            ' Class cells are skipped when intSpecialP is 1.
                            If tc > 0 AndAlso tmpINDH.IntNumZero > 0 AndAlso Not intSpecialP = 1 Then
                                wkTEIAN.intSHH = CShort(wkHH)
                                ' Codes 10-13 produce intSJ 1 with lengths from Jugyo, and codes
                                ' 30-33 produce intSJ 2 with lengths from Sentaku. Codes 10 and 30
                                ' are single-hour entries.
                                With tmpINDH.IntNKJH_AR(1)
                                    Select Case .intHOPT
                                        Case 10
                                            wkTEIAN.intSJ = 1
                                            wkTEIAN.intLEN = 1
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intKnum = .intKnum
                                            wkTEIAN.intJnum = .intJnum
                                        Case 11
                                            wkTEIAN.intSJ = 1
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intKnum = .intKnum
                                            wkTEIAN.intJnum = .intJnum
                                            wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                        Case 30
                                            wkTEIAN.intSJ = 2
                                            wkTEIAN.intLEN = 1

                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intKnum = .intKnum
                                            wkTEIAN.intJnum = .intJnum
                                        Case 31
                                            wkTEIAN.intSJ = 2
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intKnum = .intKnum
                                            wkTEIAN.intJnum = .intJnum
                                            wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                        Case 12, 13
                                            wkTEIAN.intSJ = 1
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intJnum = .intJnum
                                            ' Continuation entries point back to the run start.
                                            ' For example, intKnum 4 and intJnum 2 found at hour 6
                                            ' gives intSHH = 6 - (4 - 2) = 4 and Knum 2, so every
                                            ' cell of one run yields the same values.
                                            wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                            wkTEIAN.intKnum = wkTEIAN.intJnum
                                            wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                        Case 32, 33
                                            wkTEIAN.intSJ = 2
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intJnum = .intJnum
                                            wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                            wkTEIAN.intKnum = wkTEIAN.intJnum
                                            wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                        ' Unknown codes become a proposal with intNum 0 and intSJ
                                        ' -1, which is still added here.
                                        Case Else
                                            wkTEIAN.intNum = 0
                                            wkTEIAN.intSJ = -1
                                    End Select
                                    ' Linear duplicate check against every proposal kept so far; a
                                    ' new one is appended by growing the array by one.
                                    tekiSUM = 0
                                    For Each teiUMU In teians
                                        If teiUMU = wkTEIAN Then
                                            'すでにある
                                            tekiSUM = 1
                                            Exit For
                                        Else
                                            ' なし
                                        End If
                                    Next

                                    If tekiSUM = 0 Then
                                        intY += 1
                                        ReDim Preserve teians(intY - 1)
                                        teians(intY - 1) = wkTEIAN
                                    End If

                                End With
                            End If
                        Next
                    End If

                    ' Teacher cells are scanned the same way; this branch has no Case Else, so an
                    ' unknown code changes only intSHH.
                    If KTTdict.TryGetValue(CShort(wkjnum + intKupos), wkINcls) Then

                        For Each tc In wkINcls  '見本情報取り出し
                            ic = tc
                            tmpINDH = InTeach2020(ic).DDHH(DD)(wkHH)
                            If tc > 0 AndAlso tmpINDH.IntNumZero > 0 Then
                                wkTEIAN.intSHH = CShort(wkHH)
                                With tmpINDH.IntNKJH_AR(1)

                                    Select Case .intHOPT
                                        Case 10
                                            wkTEIAN.intSJ = 1
                                            wkTEIAN.intLEN = 1
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intKnum = .intKnum
                                            wkTEIAN.intJnum = .intJnum
                                        Case 11
                                            wkTEIAN.intSJ = 1
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intKnum = .intKnum
                                            wkTEIAN.intJnum = .intJnum
                                            wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                        Case 30
                                            wkTEIAN.intSJ = 2
                                            wkTEIAN.intLEN = 1
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intKnum = .intKnum
                                            wkTEIAN.intJnum = .intJnum
                                        Case 31
                                            wkTEIAN.intSJ = 2
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intKnum = .intKnum
                                            wkTEIAN.intJnum = .intJnum
                                            wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                        Case 12, 13
                                            wkTEIAN.intSJ = 1
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intJnum = .intJnum
                                            wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                            wkTEIAN.intKnum = wkTEIAN.intJnum
                                            wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                        Case 32, 33
                                            wkTEIAN.intSJ = 2
                                            wkTEIAN.intNum = .intNum
                                            wkTEIAN.intJnum = .intJnum
                                            wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                            wkTEIAN.intKnum = wkTEIAN.intJnum
                                            wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                    End Select

                                    tekiSUM = 0
                                    For Each teiUMU In teians
                                        If teiUMU = wkTEIAN Then
                                            'すでにある
                                            tekiSUM = 1
                                            Exit For
                                        Else
                                            ' なし
                                        End If
                                    Next

                                    If tekiSUM = 0 Then
                                        intY += 1
                                        ReDim Preserve teians(intY - 1)
                                        teians(intY - 1) = wkTEIAN
                                    End If

                                End With
                            End If
                        Next
                    End If
                    ' For each room, up to DiciRR_Renamed(room)(slot) entries are collected from
                    ' its cell, scanning positions 1..Room(room).intLEN.
                    If KRRdict.TryGetValue(CShort(wkjnum + intKupos), wkINcls) Then

                        For Each tc In wkINcls  '見本情報取り出し
                            ic = tc
                            tmpINDH = InRoom2020(ic).DDHH(DD)(wkHH)
                            intRoomLEN = Room(ic).intLEN
                            ' intX is how many entries this room must give up for the slot and is
                            ' counted down as proposals are taken.
                            intX = DiciRR_Renamed(ic)(wkjnum + intKupos)

                            If ic > 0 AndAlso tmpINDH.IntNumZero > 0 Then

                                intRoop = 1
                                ' Each pass takes the next non-empty position and converts it; a
                                ' position with no entry (intNum 0) ends the scan for this room.
                                Do While intX > 0
                                    ' Running past the room's capacity before collecting intX
                                    ' entries rejects the whole range.
                                    If intRoop > intRoomLEN Then
                                        GetTblTEIANs = Nothing
                                        Exit Function
                                    End If
                                    If tmpINDH.IntNKJH_AR(intRoop).intNum > 0 Then
                                        wkTEIAN.intSHH = CShort(wkHH)
                                        Do
                                            With tmpINDH.IntNKJH_AR(intRoop)

                                                Select Case .intHOPT
                                                    ' Code 0 stops collecting for this room.
                                                    Case 0
                                                        intX = 0
                                                        Exit Do
                                                    Case 10
                                                        wkTEIAN.intSJ = 1
                                                        wkTEIAN.intLEN = 1
                                                        wkTEIAN.intNum = .intNum
                                                        wkTEIAN.intKnum = .intKnum
                                                        wkTEIAN.intJnum = .intJnum
                                                        Exit Do
                                                    Case 11
                                                        wkTEIAN.intSJ = 1
                                                        wkTEIAN.intNum = .intNum
                                                        wkTEIAN.intKnum = .intKnum
                                                        wkTEIAN.intJnum = .intJnum
                                                        wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                                        Exit Do
                                                    Case 30
                                                        wkTEIAN.intLEN = 1
                                                        wkTEIAN.intSJ = 2
                                                        wkTEIAN.intNum = .intNum
                                                        wkTEIAN.intKnum = .intKnum
                                                        wkTEIAN.intJnum = .intJnum
                                                        Exit Do
                                                    Case 31
                                                        wkTEIAN.intSJ = 2
                                                        wkTEIAN.intNum = .intNum
                                                        wkTEIAN.intKnum = .intKnum
                                                        wkTEIAN.intJnum = .intJnum
                                                        wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                                        Exit Do

                                                    Case 12, 13
                                                        wkTEIAN.intSJ = 1
                                                        wkTEIAN.intNum = .intNum
                                                        wkTEIAN.intJnum = .intJnum
                                                        wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                                        wkTEIAN.intKnum = wkTEIAN.intJnum
                                                        wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                                        Exit Do

                                                    Case 32, 33
                                                        wkTEIAN.intSJ = 2
                                                        wkTEIAN.intNum = .intNum
                                                        wkTEIAN.intJnum = .intJnum
                                                        wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                                        wkTEIAN.intKnum = wkTEIAN.intJnum
                                                        wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                                        Exit Do

                                                    ' Unknown codes are skipped by moving to the next
                                                    ' position. At the last position, the proposal is
                                                    ' marked intNum 0 and intSJ -1, which rejects the
                                                    ' range below.
                                                    Case Else
                                                        If intRoop < intRoomLEN Then
                                                            intRoop += 1S
                                                        Else
                                                            wkTEIAN.intNum = 0
                                                            wkTEIAN.intSJ = -1
                                                            Exit Do
                                                        End If
                                                End Select
                                            End With
                                        Loop

                                        ' A non-zero intNum means a usable entry was found.
                                        If Not wkTEIAN.intNum = 0 Then
                                            tekiSUM = 0
                                            For Each teiUMU In teians
                                                If teiUMU = wkTEIAN Then
                                                    'すでにある
                                                    tekiSUM = 1
                                                    Exit For
                                                Else
                                                    ' なし
                                                End If
                                            Next

                                            If tekiSUM = 0 Then
                                                intY += 1
                                                ReDim Preserve teians(intY - 1)
                                                teians(intY - 1) = wkTEIAN
                                            End If

                                            ' Only a known entry (intSJ 1 or 2) uses up one of the
                                            ' intX needed and moves the scan on.
                                            If wkTEIAN.intSJ > 0 Then
                                                intX -= 1S
                                                intRoop += 1S
                                            End If
                                        Else

                                            ' Reaching the end without a usable entry rejects the
                                            ' whole range.
                                            GetTblTEIANs = Nothing
                                            Exit Function
                                        End If

                                    Else
                                        intX = 0
                                    End If
                                Loop

                            End If
                        Next

                    End If

                Next
            Else
                ' Single-row path: uses row 0's class, teacher and room for each hour
                ' HH..HH+intLEN-1.
                For teiRoop As Integer = 1 To intLEN
                    Dim wkHH As Integer

                    Dim intKupos As Integer = teiRoop - 1
                    wkHH = HH + intKupos

                    Dim tc1 As Integer = CRLT(0).intC

                    Dim tmpINDH2 As tblINDH2020 = InClass2020(tc1).DDHH(DD)(wkHH)
                    ' Skipped for class 0 or an empty cell, and also when intSpecialP is 1.
                    If tc1 > 0 AndAlso tmpINDH2.IntNumZero > 0 AndAlso Not intSpecialP = 1 Then
                        wkTEIAN.intSHH = CShort(wkHH)
                        With tmpINDH2.IntNKJH_AR(1)

                            Select Case .intHOPT
                                Case 10
                                    wkTEIAN.intSJ = 1
                                    wkTEIAN.intLEN = 1
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intKnum = .intKnum
                                    wkTEIAN.intJnum = .intJnum
                                Case 11
                                    wkTEIAN.intSJ = 1
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intKnum = .intKnum
                                    wkTEIAN.intJnum = .intJnum
                                    wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                Case 30
                                    wkTEIAN.intSJ = 2
                                    wkTEIAN.intLEN = 1
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intKnum = .intKnum
                                    wkTEIAN.intJnum = .intJnum
                                Case 31
                                    wkTEIAN.intSJ = 2
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intKnum = .intKnum
                                    wkTEIAN.intJnum = .intJnum
                                    wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                Case 12, 13
                                    wkTEIAN.intSJ = 1
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intJnum = .intJnum
                                    wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                    wkTEIAN.intKnum = wkTEIAN.intJnum
                                    wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                Case 32, 33
                                    wkTEIAN.intSJ = 2
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intJnum = .intJnum
                                    wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                    wkTEIAN.intKnum = wkTEIAN.intJnum
                                    wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                Case Else
                                    wkTEIAN.intNum = 0
                                    wkTEIAN.intSJ = -1
                            End Select
                            tekiSUM = 0
                            For Each teiUMU In teians
                                If (teiUMU = wkTEIAN) Then
                                    'すでにある
                                    tekiSUM = 1
                                    Exit For
                                Else
                                    ' なし
                                End If
                            Next

                            If tekiSUM = 0 Then
                                intY += 1
                                ReDim Preserve teians(intY - 1)
                                teians(intY - 1) = wkTEIAN
                            End If

                        End With
                    End If
                    ' Row 0's teacher cell is read the same way as in the multi-row path.
                    Dim tc2 As Integer = CRLT(0).intT

                    Dim tmpINDH3 As tblINDH2020 = InTeach2020(tc2).DDHH(DD)(wkHH)
                    If tc2 > 0 AndAlso tmpINDH3.IntNumZero > 0 Then
                        wkTEIAN.intSHH = CShort(wkHH)
                        With tmpINDH3.IntNKJH_AR(1)
                            Select Case .intHOPT
                                Case 10
                                    wkTEIAN.intSJ = 1
                                    wkTEIAN.intLEN = 1
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intKnum = .intKnum
                                    wkTEIAN.intJnum = .intJnum
                                Case 11
                                    wkTEIAN.intSJ = 1
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intKnum = .intKnum
                                    wkTEIAN.intJnum = .intJnum
                                    wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                Case 30
                                    wkTEIAN.intSJ = 2
                                    wkTEIAN.intLEN = 1
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intKnum = .intKnum
                                    wkTEIAN.intJnum = .intJnum
                                Case 31
                                    wkTEIAN.intSJ = 2
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intKnum = .intKnum
                                    wkTEIAN.intJnum = .intJnum
                                    wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                Case 12, 13
                                    wkTEIAN.intSJ = 1
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intJnum = .intJnum
                                    wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                    wkTEIAN.intKnum = wkTEIAN.intJnum
                                    wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)

                                Case 32, 33
                                    wkTEIAN.intSJ = 2
                                    wkTEIAN.intNum = .intNum
                                    wkTEIAN.intJnum = .intJnum
                                    wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                    wkTEIAN.intKnum = wkTEIAN.intJnum
                                    wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                            End Select

                            tekiSUM = 0
                            For Each teiUMU In teians
                                If teiUMU = wkTEIAN Then
                                    'すでにある
                                    tekiSUM = 1
                                    Exit For
                                Else
                                    ' なし
                                End If
                            Next

                            If tekiSUM = 0 Then
                                intY += 1
                                ReDim Preserve teians(intY - 1)
                                teians(intY - 1) = wkTEIAN
                            End If

                        End With
                    End If
                    ' In the single-row case exactly one room entry would have to give way (intX =
                    ' 1).
                    Dim tc3 As Integer = CRLT(0).intR
                    intX = 1
                    intRoop = 1
                    Dim tmpINDH4 As tblINDH2020 = InRoom2020(tc3).DDHH(DD)(wkHH)
                    intRoomLEN = Room(tc3).intLEN
                    ' The room is checked only when it is full: with intLEN 2 and 2 entries, 2 + 1
                    ' > 2, so one entry must be displaced.
                    Dim wkBOOl As Boolean = tc3 > 0 AndAlso (tmpINDH4.IntNumZero + intX > intRoomLEN)
                    If wkBOOl Then
                        Do While intX > 0
                            If intRoop > intRoomLEN Then
                                GetTblTEIANs = Nothing
                                Exit Function
                            End If
                            If tmpINDH4.IntNKJH_AR(intRoop).intNum > 0 Then
                                wkTEIAN.intSHH = CShort(wkHH)
                                Do
                                    With tmpINDH4.IntNKJH_AR(intRoop)
                                        Select Case .intHOPT
                                            Case 0
                                                intX = 0
                                                Exit Do
                                            Case 10
                                                wkTEIAN.intSJ = 1
                                                wkTEIAN.intLEN = 1
                                                wkTEIAN.intNum = .intNum
                                                wkTEIAN.intKnum = .intKnum
                                                wkTEIAN.intJnum = .intJnum
                                                Exit Do
                                            Case 11
                                                wkTEIAN.intSJ = 1
                                                wkTEIAN.intNum = .intNum
                                                wkTEIAN.intKnum = .intKnum
                                                wkTEIAN.intJnum = .intJnum
                                                wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                                Exit Do
                                            Case 30
                                                wkTEIAN.intLEN = 1
                                                wkTEIAN.intSJ = 2
                                                wkTEIAN.intNum = .intNum
                                                wkTEIAN.intKnum = .intKnum
                                                wkTEIAN.intJnum = .intJnum
                                                Exit Do
                                            Case 31
                                                wkTEIAN.intSJ = 2
                                                wkTEIAN.intNum = .intNum
                                                wkTEIAN.intKnum = .intKnum
                                                wkTEIAN.intJnum = .intJnum
                                                wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                                Exit Do

                                            Case 12, 13
                                                wkTEIAN.intSJ = 1
                                                wkTEIAN.intNum = .intNum
                                                wkTEIAN.intJnum = .intJnum
                                                wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                                wkTEIAN.intKnum = wkTEIAN.intJnum
                                                wkTEIAN.intLEN = Jugyo(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                                Exit Do

                                            Case 32, 33
                                                wkTEIAN.intSJ = 2
                                                wkTEIAN.intNum = .intNum
                                                wkTEIAN.intJnum = .intJnum
                                                wkTEIAN.intSHH -= CShort(.intKnum - wkTEIAN.intJnum)
                                                wkTEIAN.intKnum = wkTEIAN.intJnum
                                                wkTEIAN.intLEN = Sentaku(wkTEIAN.intNum).intLenJ(wkTEIAN.intJnum)
                                                Exit Do

                                            Case Else
                                                If intRoop < intRoomLEN Then
                                                    intRoop += 1S
                                                Else
                                                    wkTEIAN.intNum = 0
                                                    wkTEIAN.intSJ = -1
                                                    Exit Do
                                                End If
                                        End Select
                                    End With
                                Loop

                                If Not wkTEIAN.intNum = 0 Then
                                    tekiSUM = 0
                                    For Each teiUMU In teians
                                        If teiUMU = wkTEIAN Then
                                            'すでにある
                                            tekiSUM = 1
                                            Exit For
                                        Else
                                            ' なし
                                        End If
                                    Next

                                    If tekiSUM = 0 Then
                                        intY += 1
                                        ReDim Preserve teians(intY - 1)
                                        teians(intY - 1) = wkTEIAN
                                    End If

                                    If wkTEIAN.intSJ > 0 Then
                                        intX -= 1S
                                        intRoop += 1S
                                    End If
                                Else
                                    ' intSJ 0 means nothing was set and the scan just stops. intSJ
                                    ' -1 comes from an unknown code at the last position and
                                    ' rejects the range.
                                    If wkTEIAN.intSJ = 0 Then
                                        intX = 0
                                    Else
                                        GetTblTEIANs = Nothing
                                        Exit Function
                                    End If

                                End If
                            Else
                                intX = 0
                            End If
                        Loop
                    End If

                Next
            End If

            ' At TenaLEVEL 1 the list is returned without the limits below.
            If Not TENAOSI.TenaLEVEL = 1 Then
                ' Rejects lists that would push the depth past gintSIKO, or past gintSIKO + 3 when
                ' IsISTKTry is off (CInt(True) is -1). With CurPhase set, it also caps one-hour
                ' lists at CurPhase proposals and longer ones at twice that.
                If intY + TENAOSINEXT.iSTKCNT + TENAOSI.TenaLEVEL > gintSIKO - 3 * CInt(Not TENAOSINEXT.IsISTKTry) OrElse
                        (TENAOSINEXT.CurPhase > 0 AndAlso
                        ((intLEN = 1 AndAlso intY > TENAOSINEXT.CurPhase) OrElse
                        (intLEN > 1 AndAlso intY > TENAOSINEXT.CurPhase * 2))) Then Return Nothing

                ' 不可1はここに来たとき必ず前つんである
                For Each bf In TENAOSI.TELVL

                    For Each bb In teians
                        ' The product of the two intSJ values is 1 when both are 1 (or both -1), 4
                        ' when both are 2, and otherwise the kinds differ.
                        intJ = CShort(bf.intSJ * bb.intSJ)

                        ' A proposal already present in TENAOSI.TELVL rejects the list. With
                        ' SwitchTeNA off, the same intNum, the same kind and the same length also
                        ' reject it.
                        If bf = bb OrElse (Not TENAOSINEXT.SwitchTeNA AndAlso bf.intNum = bb.intNum AndAlso (intJ = 1 OrElse intJ = 4) AndAlso bf.intLEN = bb.intLEN) Then
                            teians = Nothing
                            Exit For
                        End If
                    Next
                    ' Exit For above leaves only the inner loop, so this test ends the outer loop
                    ' once the list is rejected.
                    If teians Is Nothing Then Exit For

                Next

            End If

            ' Returns either the proposal list (possibly empty) or Nothing.
            GetTblTEIANs = teians
        End Function

        ''' <summary>
        ''' Inserts each JArray element's row 0 and names at FromIndex, shifting later rows down.
        ''' Arrays stay at 51 entries, and intCRLTMAX grows by the number inserted.
        ''' </summary>
        Friend Function InsertRange(ByVal FromIndex As Short, JArray() As Define2.TblAllJYUGYO) As Boolean
            Try
                ' Rows 1..50 are the usable range. A result above 50 shows a message owned by
                ' mdi2020.Instance and changes nothing.
                If intCRLTMAX + JArray.Length > 50 Then
                    MessageBox.Show(mdi2020.Instance, "選択授業は50行までしか登録できません。選択授業の変更を中止します。", "設定行数オーバー", MessageBoxButtons.OK)
                    Return False
                Else
                    Dim intbefore As Integer = numMAX
                    ' ArrayList copies let rows be inserted and removed in the middle, and are
                    ' converted back to arrays at the end.
                    Dim currentCRLTs As New ArrayList(Me.CRLT)
                    Dim currentJNames As New ArrayList(Me.JName)
                    Dim currentJNames1 As New ArrayList(Me.JName1)
                    Dim currentJNames2 As New ArrayList(Me.JName2)

                    ' Under VB comparison an empty string also equals Nothing, so both cases end
                    ' up as "".
                    Dim tbJArray() As Define2.TblAllJYUGYO = Array.ConvertAll(JArray, Function(wkinside)
                                                                                         If wkinside.strName = Nothing Then wkinside.strName = ""
                                                                                         If wkinside.strName1 = Nothing Then wkinside.strName1 = ""
                                                                                         If wkinside.strName2 = Nothing Then wkinside.strName2 = ""

                                                                                         Return wkinside
                                                                                     End Function)

                    ' The new rows and names are gathered in parallel lists so that all four
                    ' arrays get the same insert.
                    Dim arg_list As New ArrayList(New tblCRLT() {})
                    Dim arg_listname As New ArrayList(New String() {})
                    Dim arg_listname1 As New ArrayList(New String() {})
                    Dim arg_listname2 As New ArrayList(New String() {})

                    Array.ForEach(tbJArray, Sub(tbj)
                                                arg_listname.Add(tbj.strName)
                                                arg_listname1.Add(tbj.strName1)
                                                arg_listname2.Add(tbj.strName2)
                                                arg_list.Add(tbj.CRLT(0))
                                            End Sub)

                    ' The row count is raised before the arrays are rebuilt.
                    intCRLTMAX += tbJArray.Length
                    currentCRLTs.InsertRange(FromIndex, arg_list)
                    currentJNames.InsertRange(FromIndex, arg_listname)
                    currentJNames1.InsertRange(FromIndex, arg_listname1)
                    currentJNames2.InsertRange(FromIndex, arg_listname2)
                    ' Inserting n items makes each list n longer, so n entries are removed from
                    ' the end. Example: 51 + 3 = 54, and the last 3 go, leaving 51; the limit
                    ' check keeps those tail rows unused.
                    currentCRLTs.RemoveRange(currentCRLTs.Count - arg_list.Count, arg_list.Count)
                    currentJNames.RemoveRange(currentJNames.Count - arg_listname.Count, arg_listname.Count)
                    currentJNames1.RemoveRange(currentJNames1.Count - arg_listname1.Count, arg_listname1.Count)
                    currentJNames2.RemoveRange(currentJNames2.Count - arg_listname2.Count, arg_listname2.Count)

                    Me.CRLT = CType(currentCRLTs.ToArray(GetType(tblCRLT)), tblCRLT())
                    ' Every row's flags are cut to the numMAX slots that existed before the insert
                    ' and padded back to 33 with spaces. For example, with 3 slots the first 3
                    ' flags are kept and the rest are blanked.
                    Me.CRLT = Array.ConvertAll(Me.CRLT,
                        Function(wkcrlt__1)
                            If intbefore > 0 Then
                                ' The lambda receives a copy of the row, and ReDim Preserve gives
                                ' that copy a new array, so the old flag array is left as it was.
                                ReDim Preserve wkcrlt__1.jFlg(intbefore - 1)
                                wkcrlt__1.jFlg = (New String(wkcrlt__1.jFlg)).PadRight(33).ToCharArray

                            End If
                            Return wkcrlt__1
                        End Function)
                    Me.JName = CType(currentJNames.ToArray(GetType(String)), String())
                    Me.JName1 = CType(currentJNames1.ToArray(GetType(String)), String())
                    Me.JName2 = CType(currentJNames2.ToArray(GetType(String)), String())


                    Return True
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Deletes rows FromIndex..ToIndex from CRLT and the three name arrays, appending the same
        ''' number of blank entries so each array keeps its length.
        ''' </summary>
        Friend Function RemoveRange(ByVal FromIndex As Short, ByRef ToIndex As Short) As Boolean
            Try
                Dim currentCRLTs As New ArrayList(Me.CRLT)
                Dim currentJNames As New ArrayList(Me.JName)
                Dim currentJNames1 As New ArrayList(Me.JName1)
                Dim currentJNames2 As New ArrayList(Me.JName2)
                Dim intcount As Short
                ' ToIndex is ByRef, so the caller sees the clamped value.
                If ToIndex > intCRLTMAX Then ToIndex = CShort(intCRLTMAX)
                ' Example: From 2, To 4 removes 3 rows; rows 5.. move up to 2.., and intCRLTMAX
                ' drops by 3. A negative count throws and the method returns False.
                intcount = CShort(ToIndex - FromIndex + 1)
                currentCRLTs.RemoveRange(FromIndex, intcount)
                currentJNames.RemoveRange(FromIndex, intcount)
                currentJNames1.RemoveRange(FromIndex, intcount)
                currentJNames2.RemoveRange(FromIndex, intcount)
                ' Blank rows come with their own 33-flag arrays, and blank names are 16 spaces,
                ' matching the constructors.
                currentCRLTs.AddRange(Array.ConvertAll(New tblCRLT(intcount - 1) {}, Function(dd) New tblCRLT(True)))
                currentJNames.AddRange(Array.ConvertAll(New String(intcount - 1) {}, Function(dd) New String(" "c, 16)))
                currentJNames1.AddRange(Array.ConvertAll(New String(intcount - 1) {}, Function(dd) New String(" "c, 16)))
                currentJNames2.AddRange(Array.ConvertAll(New String(intcount - 1) {}, Function(dd) New String(" "c, 16)))


                Me.CRLT = CType(currentCRLTs.ToArray(GetType(tblCRLT)), tblCRLT())
                Me.JName = CType(currentJNames.ToArray(GetType(String)), String())
                Me.JName1 = CType(currentJNames1.ToArray(GetType(String)), String())
                Me.JName2 = CType(currentJNames2.ToArray(GetType(String)), String())
                ' The count is floored at 0 in case more rows were removed than were counted.
                intCRLTMAX -= intcount
                If intCRLTMAX < 0 Then intCRLTMAX = 0
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Multiplies each row's class, room, lesson and teacher by the matching field of tbCRLT. A
        ''' 0 field clears that field in every row, and a 1 keeps it.
        ''' </summary>
        Friend Function DeadOrAliveCRLT(ByVal tbCRLT As tblCRLT) As SByte

            Try
                If CRLT IsNot Nothing Then
                    ' Every one of the 51 rows is processed, including row 0 and unused rows.
                    CRLT = Array.ConvertAll(CRLT, Function(tcrlt)
                                                      tcrlt.intC *= tbCRLT.intC
                                                      tcrlt.intR *= tbCRLT.intR
                                                      tcrlt.intL *= tbCRLT.intL
                                                      tcrlt.intT *= tbCRLT.intT
                                                      Return tcrlt
                                                  End Function)
                Else
                    ' When there are no rows yet, the record is given its standard-size arrays
                    ' instead.
                    Me.Initialize()
                End If
                ' -1 reports success and 0 an exception.
                Return -1
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' DeadOrAliveCRLT を掛けた後の自分を返す（Array.ConvertAll から使う）。
        ''' </summary>
        Friend Function SetCRLT(ByVal tbCRLT As tblCRLT) As TblAllJYUGYO
            ' Runs on this structure, so the returned copy already holds the multiplied rows;
            ' inside ConvertAll the new array receives the changed values.
            DeadOrAliveCRLT(tbCRLT)
            Return Me
        End Function

        ''' <summary>
        ''' Removes every row sharing a non-zero class, lesson, room or teacher with tbCRLT,
        ''' appending blank rows and names to keep the lengths. Returns the new intCRLTMAX, -2 when
        ''' nothing matched, or -1 on an exception.
        ''' </summary>
        Friend Function RemoveCRLT(ByVal tbCRLT As tblCRLT) As SByte
            Try
                Dim currentCRLTs As New ArrayList(Me.CRLT)
                Dim crltRemoved As New ArrayList(New tblCRLT() {})
                Dim currentJNames As New ArrayList(Me.JName)
                Dim currentJNames1 As New ArrayList(Me.JName1)
                Dim currentJNames2 As New ArrayList(Me.JName2)

                ' The whole CRLT array is scanned, including row 0 and blank rows.
                Array.ForEach(Me.CRLT, Sub(crlt)
                                           Select Case True
                                               ' A zero field in tbCRLT is never a match, so blank
                                               ' rows are not removed unless another field of
                                               ' tbCRLT matches them.
                                               Case tbCRLT.intC = 0 OrElse tbCRLT.intC <> crlt.intC
                                                   Select Case True
                                                       Case tbCRLT.intL = 0 OrElse tbCRLT.intL <> crlt.intL
                                                           Select Case True
                                                               Case tbCRLT.intR = 0 OrElse tbCRLT.intR <> crlt.intR
                                                                   Select Case True
                                                                       Case tbCRLT.intT = 0 OrElse tbCRLT.intT <> crlt.intT
                                                                       Case Else
                                                                           crltRemoved.Add(crlt)
                                                                   End Select
                                                               Case Else
                                                                   crltRemoved.Add(crlt)
                                                           End Select
                                                       Case Else
                                                           crltRemoved.Add(crlt)
                                                   End Select
                                               Case Else
                                                   crltRemoved.Add(crlt)
                                           End Select
                                       End Sub)
                ' A non-zero count converts to True here.
                If crltRemoved.Count Then

                    Array.ForEach(crltRemoved.ToArray, Sub(crlt As tblCRLT)
                                                           ' ArrayList.IndexOf uses Object.Equals, which
                                                           ' compares every field of the structure. The stored
                                                           ' copy carries the same jFlg array, so it finds the
                                                           ' original row.
                                                           Dim intIndex As Integer = currentCRLTs.IndexOf(crlt)
                                                           currentCRLTs.RemoveAt(intIndex)
                                                           ' Adding a blank row for each one removed keeps CRLT
                                                           ' at 51 rows.
                                                           currentCRLTs.Add(CType(New tblCRLT(True), tblCRLT))
                                                           currentJNames.RemoveAt(intIndex)
                                                           currentJNames.Add("                ")
                                                           currentJNames1.RemoveAt(intIndex)
                                                           currentJNames1.Add("                ")
                                                           currentJNames2.RemoveAt(intIndex)
                                                           currentJNames2.Add("                ")
                                                       End Sub)


                    Me.CRLT = CType(currentCRLTs.ToArray(GetType(tblCRLT)), tblCRLT())
                    Me.JName = CType(currentJNames.ToArray(GetType(String)), String())
                    Me.JName1 = CType(currentJNames1.ToArray(GetType(String)), String())
                    Me.JName2 = CType(currentJNames2.ToArray(GetType(String)), String())
                    ' The row count drops by the number removed.
                    intCRLTMAX -= crltRemoved.Count

                    Return intCRLTMAX
                Else
                    'なにもなかった
                    Return -2
                End If
            Catch ex As Exception
                Return -1
            End Try

        End Function


        ''' <summary>
        ''' Ensures every array has its standard size without losing content: iOPT 13x17, 51 rows
        ''' and names, 33 slots, and 33 flags per row.
        ''' </summary>
        Friend Sub Initialize()
            ' ReDim Preserve on a two-dimensional array may only change the last dimension. Once
            ' iOPT exists at 13 rows, only its 17 columns can be adjusted here.
            ReDim Preserve iOPT(12, 16)

            ReDim Preserve CRLT(50)

            ReDim Preserve JName(50)
            ReDim Preserve JName1(50)
            ReDim Preserve JName2(50)
            ' In VB, "" = Nothing is True, so both missing and empty names become 16 spaces.
            JName = Array.ConvertAll(Of String, String)(JName, Function(strs)
                                                                   If strs = Nothing Then strs = "                "
                                                                   Return strs
                                                               End Function)
            JName1 = Array.ConvertAll(Of String, String)(JName1, Function(strs) If(strs = Nothing, "                ", strs))
            JName2 = Array.ConvertAll(Of String, String)(JName2, Function(strs) If(strs = Nothing, "                ", strs))
            ReDim Preserve intNKJH(32)
            ReDim Preserve intDnum(32)
            ReDim Preserve intHnum(32)
            ReDim Preserve intLenJ(32)
            ReDim Preserve WK_Dnum(32)
            ReDim Preserve WK_Hnum(32)

            ' Each row's flag array is created or kept at 33 characters, so index jn-1 is valid
            ' for slots 1..33.
            For i As Byte = 0 To 50
                ReDim Preserve CRLT(i).jFlg(32)
            Next i
        End Sub


        ''' <summary>
        ''' Deep-copies the arrays so the copy can be edited independently. The dictionaries, sets
        ''' and DisabledJnums stay shared with the original, since MemberwiseClone copies only
        ''' references.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Friend Function Clones() As TblAllJYUGYO

            Dim wkr As New TblAllJYUGYO
            wkr = CType(MemberwiseClone(), TblAllJYUGYO)
            wkr.iOPT = CType(iOPT.Clone, Integer(,))
            ' Each row is cloned so the copy gets its own jFlg arrays.
            wkr.CRLT = Array.ConvertAll(CRLT, Function(fcrlt) fcrlt.Clones)
            wkr.JName = CType(JName.Clone, String())
            wkr.JName1 = CType(JName1.Clone, String())
            wkr.JName2 = CType(JName2.Clone, String())
            wkr.intNKJH = CType(intNKJH.Clone, TblNKJH())
            wkr.intLenJ = CType(intLenJ.Clone, Integer())
            wkr.intDnum = CType(intDnum.Clone, Short())
            wkr.intHnum = CType(intHnum.Clone, Short())
            wkr.WK_Dnum = CType(WK_Dnum.Clone, Short())
            wkr.WK_Hnum = CType(WK_Hnum.Clone, Short())
            Return wkr
        End Function

        ''' <summary>
        ''' Splits rows FromIndex..ToIndex into separate single-row records. Each result gets the
        ''' row as its CRLT(0) and all slots set to standalone code 10.
        ''' </summary>
        Friend Function ConvertToJyugyo(ByRef FromIndex As Short, ByVal ToIndex As Short) As TblAllJYUGYO()

            ' A range that runs backwards gives Nothing instead of an array.
            If CShort(ToIndex - FromIndex) < 0 Then
                Return Nothing
            Else
                ' Row 0 is never exported. FromIndex is ByRef, so the caller sees the change from
                ' 0 to 1.
                If FromIndex = 0 Then FromIndex = 1
                ' Example: From 2, To 4 makes three records. From 0, To 0 becomes From 1, To 0 and
                ' returns an empty array.
                Dim retArray(CShort(ToIndex - FromIndex)) As TblAllJYUGYO
                retArray = Array.ConvertAll(retArray, Function(wkinside) New TblAllJYUGYO(True))
                Dim intIdx As Short

                For i As Short = FromIndex To ToIndex
                    ' Each record gets its own clone of the row, so its flags are independent of
                    ' this record.
                    retArray(intIdx).CRLT(0) = CRLT(i).Clones
                    retArray(intIdx).numMAX = numMAX
                    ' Every slot becomes its own run (Jnum = Knum = slot) with code 10.
                    For j As Short = 1 To numMAX
                        retArray(intIdx).intNKJH(j).intHOPT = 10
                        retArray(intIdx).intNKJH(j).intJnum = j
                        retArray(intIdx).intNKJH(j).intKnum = j
                    Next j

                    retArray(intIdx).strName = JName(i)
                    retArray(intIdx).strName1 = JName1(i)
                    retArray(intIdx).strName2 = JName2(i)
                    intIdx += 1S

                Next
                Return retArray
            End If

        End Function

        ''' <summary>
        ''' Writes row 0 and the names of each JArray element into rows from FromIndex on, the
        ''' reverse of ConvertToJyugyo.
        ''' </summary>
        Friend Sub ConvertFromJyugyo(ByRef JArray() As TblAllJYUGYO, ByVal FromIndex As Integer)
            ' A FromIndex of 0 or below starts at row 1, which keeps row 0 untouched.
            If FromIndex > 0 Then

            Else
                FromIndex = 1
            End If
            Dim j3 As Short = CShort(FromIndex)
            For Each tbj In JArray
                JName(j3) = tbj.strName
                JName1(j3) = tbj.strName1
                JName2(j3) = tbj.strName2
                ' tbj is a copy of the element but shares its CRLT array, so this also sets group
                ' 0 in the caller's JArray row.
                tbj.CRLT(0).intG = 0
                Me.CRLT(j3) = tbj.CRLT(0).Clones
                j3 += 1S

            Next
            ' At least one group is kept, so group-sized arrays built later have room for index 1.
            If Me.intGroupMax <= 0 Then
                Me.intGroupMax = 1
            End If
            ' intCRLTMAX grows to cover the last written row but never shrinks. For example, From
            ' 3 with 4 elements ensures at least 6.
            If intCRLTMAX < FromIndex + JArray.Length - 1 Then intCRLTMAX = FromIndex + JArray.Length - 1
        End Sub
    End Structure


    ''' <summary>
    ''' One cell entry: intNum identifies the record, intKnum the slot, intJnum its run start, and
    ''' intHOPT the slot code.
    ''' </summary>
    Friend Structure TblNKJH
        Public intNum As Short
        Public intKnum As Short
        Public intJnum As Short
        Public intHOPT As Short
        ''' <summary>
        ''' Equality ignores intKnum, so every slot of one run compares equal. For example, (5, Knum
        ''' 3, Jnum 2, code 12) equals (5, Knum 4, Jnum 2, code 12).
        ''' </summary>
        Public Shared Operator =(left As TblNKJH, right As TblNKJH) As Boolean
            Return left.intNum = right.intNum AndAlso left.intHOPT = right.intHOPT AndAlso left.intJnum = right.intJnum
        End Operator

        ''' <summary>
        ''' Exact negation of the = operator above, so intKnum is ignored here too.
        ''' </summary>
        Public Shared Operator <>(left As TblNKJH, right As TblNKJH) As Boolean
            Return Not (left.intNum = right.intNum AndAlso left.intHOPT = right.intHOPT) OrElse Not left.intJnum = right.intJnum
        End Operator

    End Structure

    ''' <summary>
    ''' One day-hour cell: entries sit at IntNKJH_AR(1..IntNumZero), with index 0 unused by the
    ''' loops.
    ''' </summary>
    Friend Structure tblINDH2020
        ''' <summary>
        ''' Count of entries in use; loops read positions 1 through this value.
        ''' </summary>
        Public IntNumZero As Integer
        Public IntCountOrNot As Integer
        ''' <summary>
        ''' 21 elements once allocated, so a cell holds up to 20 entries.
        ''' </summary>
        Public IntNKJH_AR() As TblNKJH
        Public iBADCount As Byte
        Public iBadFLG1 As Byte
        Public iBadFLG2 As Byte
        Public iBadFLG3 As Byte
        Public iBadFLG4 As Byte
        Public iBadFLG5 As Byte

        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Sub New(reNew As Boolean)
            ReDim IntNKJH_AR(20)
        End Sub

        ''' <summary>
        ''' Keeps the first keep entries: those after them are cleared, with hopt as their pattern
        ''' code, and IntNumZero becomes keep.
        ''' </summary>
        Friend Sub KeepFirst(keep As Integer, hopt As Short)
            ' The loop does not run when keep is already at or above IntNumZero.
            For i As Integer = keep + 1 To IntNumZero
                IntNKJH_AR(i) = Nothing
                IntNKJH_AR(i).intHOPT = hopt
            Next i
            IntNumZero = keep
        End Sub

        ''' <summary>
        ''' Removes every entry equal to wktarget (see TblNKJH =) and packs the rest to the front.
        ''' It also resets IntCountOrNot to 0.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Friend Sub OutKoma(wktarget As TblNKJH)

            IntCountOrNot = 0
            ' With at most one entry, only position 1 is tested.
            If IntNumZero < 2 Then
                '１行以下
                If IntNKJH_AR(1) = wktarget Then
                    IntNKJH_AR(1) = Nothing
                    IntNumZero = 0
                End If
            Else
                ' sakinum is the first free position after a removal, and later entries are moved
                ' into it in order.
                Dim sakinum As Integer
                Dim mzero As Integer
                For i As Integer = 1 To IntNumZero
                    If IntNKJH_AR(i) = wktarget Then
                        IntNKJH_AR(i) = Nothing
                        mzero += 1
                        If sakinum = 0 Then
                            sakinum = i
                        End If
                    Else
                        ' Example: [A,T,B,T,C] with target T becomes [A,B,C], and IntNumZero drops
                        ' from 5 to 3.
                        If sakinum > 0 Then
                            IntNKJH_AR(sakinum) = IntNKJH_AR(i)
                            sakinum += 1
                            IntNKJH_AR(i) = Nothing
                        End If
                    End If
                Next i
                ' The count drops by the number of entries removed.
                IntNumZero -= mzero
            End If
        End Sub

        ''' <summary>
        ''' Counts positions 1..Len whose code is 0, 10-13 or 30-33, and returns True when at least
        ''' needCount such positions exist.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Friend Function HOPTsafeRoom(ByVal Len As Integer, ByVal needCount As Integer) As Boolean
            Dim FreeRoomnum As Integer
            Select Case Len
                ' Len above 20 would read past the 21-element array, so it returns False.
                Case Is > 20
                    Return False
                Case Else
                    For Fri As Integer = 1 To Len
                        ' Example: Len 3 with codes [10,20,0] counts 2, so needCount 2 gives True
                        ' and 3 gives False.
                        Select Case IntNKJH_AR(Fri).intHOPT
                            Case 0, 10 To 13, 30 To 33
                                FreeRoomnum += 1
                        End Select
                    Next Fri

            End Select
            Return FreeRoomnum >= needCount
        End Function

        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Friend Function INumFind(num As Short) As Boolean
            '引数で指定された教科IDが複数行の中に存在すればTrue　

            Select Case True
                ' A non-positive number or an empty cell is never found.
                Case num <= 0, IntNumZero <= 0
                    Return False
                Case Else
                    For IRoop2 As Integer = 1 To IntNumZero
                        If IntNKJH_AR(IRoop2).intNum = num Then Return True
                    Next IRoop2
                    Return False
            End Select
        End Function


        ''' <summary>
        ''' Red when the cell holds entries that differ from the first one, black otherwise. Since
        ''' equality ignores intKnum, two slots of one run sharing a cell stay black.
        ''' </summary>
        Friend Function GetChofukuOrNotBrush() As Brush
            If IntNumZero <= 1 Then
                Return Brushes.Black
            Else
                ' Only the first entry is compared with the others, not every pair.
                For i As Integer = 2 To IntNumZero
                    If IntNKJH_AR(1) <> IntNKJH_AR(i) Then Return Brushes.Red
                Next
                Return Brushes.Black
            End If

        End Function


        ''' <summary>
        ''' Allocates the 21-element entry array if missing, keeping any existing entries.
        ''' </summary>
        Friend Sub Initialize()
            ReDim Preserve IntNKJH_AR(20)
        End Sub

        ''' <summary>
        ''' Copies the cell and gives the copy its own entry array.
        ''' </summary>
        Friend Function Clones() As tblINDH2020

            Dim wkr As New tblINDH2020
            wkr = CType(MemberwiseClone(), tblINDH2020)
            wkr.IntNKJH_AR = CType(IntNKJH_AR.Clone, TblNKJH())
            Return wkr
        End Function

    End Structure

    ''' <summary>
    ''' Day-by-hour grid: DDHH(D)(H) with D in 0..gintDay and H in 0..gintHour at construction.
    ''' </summary>
    Friend Structure TblIN2020
        Public DDHH()() As tblINDH2020

        ''' <summary>
        ''' Builds a full grid of allocated cells for the current gintDay and gintHour.
        ''' </summary>
        Friend Sub New(reNew As Boolean)

            ReDim DDHH(gintDay)
            DDHH = Array.ConvertAll(DDHH, Function(wkar)
                                              ' Each element arrives as Nothing, so ReDim Preserve
                                              ' allocates the hour row before cells are created in
                                              ' it.
                                              ReDim Preserve wkar(gintHour)
                                              Return Array.ConvertAll(wkar, Function(wkinside) New tblINDH2020(True))
                                          End Function)

        End Sub

        ''' <summary>
        ''' Grows (or keeps) the grid to the larger of CompareIntDay/gintDay and
        ''' CompareIntHour/gintHour. Existing cells survive, and every cell gets its entry array.
        ''' </summary>
        Friend Sub Initialize2()
            Dim MaxDay As Integer
            ' Example: CompareIntDay 6 and gintDay 5 gives days 0..6, so day 6 data is kept.
            If CompareIntDay > gintDay Then
                MaxDay = CompareIntDay
            Else
                MaxDay = gintDay
            End If
            Dim MaxHour As Integer
            If CompareIntHour > gintHour Then
                MaxHour = CompareIntHour
            Else
                MaxHour = gintHour
            End If
            ' Day and hour indexes are Byte loop counters, so the sizes must stay at 255 or below.
            ReDim Preserve DDHH(MaxDay)
            For i As Byte = 0 To MaxDay
                ReDim Preserve DDHH(i)(MaxHour)
                For j1 As Byte = 0 To MaxHour
                    DDHH(i)(j1).Initialize()
                Next j1
            Next i
        End Sub

        ''' <summary>
        ''' Resizes to exactly gintDay by gintHour. ReDim Preserve can shrink a one-dimensional
        ''' array, so days or hours beyond those sizes are dropped.
        ''' </summary>
        Friend Sub Initialize()

            ReDim Preserve DDHH(gintDay)


            For i As Byte = 0 To gintDay
                ReDim Preserve DDHH(i)(gintHour)
                For j1 As Byte = 0 To gintHour
                    DDHH(i)(j1).Initialize()
                Next j1
            Next i
        End Sub

        ''' <summary>
        ''' Returns a grid of the current size holding copies of the cells that exist in this grid.
        ''' Cells missing here stay as fresh empty cells, and cells beyond the current size are left
        ''' out.
        ''' </summary>
        Friend Function Clones() As TblIN2020

            Dim wkr As New TblIN2020(True)

            For i As Byte = 0 To gintDay
                ' The guards let a smaller source grid be copied without going out of range.
                If DDHH IsNot Nothing AndAlso i <= DDHH.Length - 1 Then
                    For j As Byte = 0 To gintHour
                        If j <= DDHH(i).Length - 1 Then
                            wkr.DDHH(i)(j) = DDHH(i)(j).Clones
                        End If
                    Next j
                End If
            Next i
            Return wkr
        End Function
    End Structure

    ''' <summary>
    ''' DDHH(D).HH(H) と DDHH(D).DHH(H) は DDHH(D)(H) と同じ時限を返す。
    ''' </summary>
    <Extension>
    Friend Function HH(ByVal DayRow() As tblINDH2020, ByVal intH As Integer) As tblINDH2020
        Return DayRow(intH)
    End Function

    <Extension>
    Friend Function DHH(ByVal DayRow() As tblINDH2020, ByVal intH As Integer) As tblINDH2020
        Return DayRow(intH)
    End Function

    ''' <summary>
    ''' Pairs a CRLT row with the intSJ and intNum values it is stored with in Dic_Kyu_Teachers.
    ''' </summary>
    Friend Structure TeacherKyuAH
        Public CRLT As tblCRLT
        Public intSJ As Integer
        Public intNum As Integer
    End Structure

End Module
