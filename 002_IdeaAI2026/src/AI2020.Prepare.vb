' Builds module-level lookup tables from the option arrays, runs per-item preparation, and then
' indexes special lessons by teacher and by class. The gintOPTKam rows give symmetric groupings,
' and the After-CL and After-TE rows give forward and backward links. AllSJ_PrepareAI fixes the
' order: verification first, then the maps, then the parallel per-item calls. PrepareSJ_KYU runs
' that sequence before it rebuilds Dic_Kyu_Teachers and Dic_Kyu_Class. INMSet reduces a group of
' flags to one integer code by a fixed priority.
Imports System.Collections.Concurrent
Imports System.Runtime.CompilerServices

Partial Module AI2020
    ''' <summary>
    ''' Maps each positive value in columns 1–3 of a gintOPTKam row to the other positive values in
    ''' that row, merged across all rows.
    ''' </summary>
    Friend OPTABCdictLL As ConcurrentDictionary(Of Integer, HashSet(Of Integer))
    ''' <summary>
    ''' Maps a positive column-2 value of a gintOPTAfterCLs row to the column-3 values it links to.
    ''' </summary>
    Friend OPTAfterCL_ABdictLL As ConcurrentDictionary(Of Integer, HashSet(Of Integer))
    ''' <summary>
    ''' Reverse of OPTAfterCL_ABdictLL: maps a column-3 value back to the column-2 values that link
    ''' to it.
    ''' </summary>
    Friend OPTBeforeCL_ABdictLL As ConcurrentDictionary(Of Integer, HashSet(Of Integer))

    ''' <summary>
    ''' Same forward mapping as OPTAfterCL_ABdictLL, built from gintOPTAfterTEs.
    ''' </summary>
    Friend OPTAfterTE_ABdictLL As ConcurrentDictionary(Of Integer, HashSet(Of Integer))
    ''' <summary>
    ''' Reverse of OPTAfterTE_ABdictLL.
    ''' </summary>
    Friend OPTBeforeTE_ABdictLL As ConcurrentDictionary(Of Integer, HashSet(Of Integer))

    ''' <summary>
    ''' Each table is replaced with a new, empty dictionary only when its flag is nonzero. When the
    ''' flag is zero, the previous table is kept, which is Nothing if it was never built.
    ''' </summary>
    Friend Sub JugyoPrepareAI_ABC()
        If gintABC <> 0 Then
            OPTABCdictLL = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))

            For i = 1 To gintOPTKamMAX
                ' A row is skipped entirely when column 1 is not positive, even if columns 2 and 3
                ' hold values. For example, a row (5, 8, 9) gives 5→{8,9}, 8→{5,9} and 9→{5,8}.
                If gintOPTKam(1, i) > 0 Then
                    If OPTABCdictLL.ContainsKey(gintOPTKam(1, i)) Then
                        If gintOPTKam(2, i) > 0 Then
                            OPTABCdictLL.Item(gintOPTKam(1, i)).Add(gintOPTKam(2, i))
                        End If
                        If gintOPTKam(3, i) > 0 Then
                            OPTABCdictLL.Item(gintOPTKam(1, i)).Add(gintOPTKam(3, i))
                        End If
                    Else
                        ' The key is created even when the other two columns are zero, so a value
                        ' can map to an empty set. If two columns hold the same value, that value
                        ' ends up in its own set.
                        OPTABCdictLL.TryAdd(gintOPTKam(1, i), New HashSet(Of Integer))
                        If gintOPTKam(2, i) > 0 Then
                            OPTABCdictLL.Item(gintOPTKam(1, i)).Add(gintOPTKam(2, i))
                        End If
                        If gintOPTKam(3, i) > 0 Then
                            OPTABCdictLL.Item(gintOPTKam(1, i)).Add(gintOPTKam(3, i))
                        End If
                    End If

                    ' Column 2 gets the same treatment, pointing back at columns 1 and 3. This
                    ' makes the map symmetric.
                    If gintOPTKam(2, i) > 0 Then
                        If OPTABCdictLL.ContainsKey(gintOPTKam(2, i)) Then
                            If gintOPTKam(1, i) > 0 Then
                                OPTABCdictLL.Item(gintOPTKam(2, i)).Add(gintOPTKam(1, i))
                            End If
                            If gintOPTKam(3, i) > 0 Then
                                OPTABCdictLL.Item(gintOPTKam(2, i)).Add(gintOPTKam(3, i))
                            End If
                        Else
                            OPTABCdictLL.TryAdd(gintOPTKam(2, i), New HashSet(Of Integer))
                            If gintOPTKam(1, i) > 0 Then
                                OPTABCdictLL.Item(gintOPTKam(2, i)).Add(gintOPTKam(1, i))
                            End If
                            If gintOPTKam(3, i) > 0 Then
                                OPTABCdictLL.Item(gintOPTKam(2, i)).Add(gintOPTKam(3, i))
                            End If
                        End If
                    End If

                    If gintOPTKam(3, i) > 0 Then
                        If OPTABCdictLL.ContainsKey(gintOPTKam(3, i)) Then
                            If gintOPTKam(1, i) > 0 Then
                                OPTABCdictLL.Item(gintOPTKam(3, i)).Add(gintOPTKam(1, i))
                            End If
                            If gintOPTKam(2, i) > 0 Then
                                OPTABCdictLL.Item(gintOPTKam(3, i)).Add(gintOPTKam(2, i))
                            End If
                        Else
                            OPTABCdictLL.TryAdd(gintOPTKam(3, i), New HashSet(Of Integer))
                            If gintOPTKam(1, i) > 0 Then
                                OPTABCdictLL.Item(gintOPTKam(3, i)).Add(gintOPTKam(1, i))
                            End If
                            If gintOPTKam(2, i) > 0 Then
                                OPTABCdictLL.Item(gintOPTKam(3, i)).Add(gintOPTKam(2, i))
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' Both the After and Before maps are rebuilt together, so they always describe the same
        ' rows.
        If GintAfter_CLAB <> 0 Then
            OPTAfterCL_ABdictLL = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))
            OPTBeforeCL_ABdictLL = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))
            For i = 1 To gintOPTAfterCLMAX
                ' Column 0 only gates the row, and column 1 is not read here.
                If gintOPTAfterCLs(0, i) > 0 Then
                    If gintOPTAfterCLs(2, i) > 0 Then
                        If OPTAfterCL_ABdictLL.ContainsKey(gintOPTAfterCLs(2, i)) Then
                            If gintOPTAfterCLs(3, i) > 0 Then
                                OPTAfterCL_ABdictLL.Item(gintOPTAfterCLs(2, i)).Add(gintOPTAfterCLs(3, i))
                            End If
                        Else
                            ' A row with column 2 = 4 and column 3 = 0 still creates the key 4
                            ' with an empty set. A row (…, 4, 7) gives After 4→{7} and Before
                            ' 7→{4}.
                            OPTAfterCL_ABdictLL.TryAdd(gintOPTAfterCLs(2, i), New HashSet(Of Integer))
                            If gintOPTAfterCLs(3, i) > 0 Then
                                OPTAfterCL_ABdictLL.Item(gintOPTAfterCLs(2, i)).Add(gintOPTAfterCLs(3, i))
                            End If
                        End If
                    End If
                    If gintOPTAfterCLs(3, i) > 0 Then
                        If OPTBeforeCL_ABdictLL.ContainsKey(gintOPTAfterCLs(3, i)) Then
                            If gintOPTAfterCLs(2, i) > 0 Then
                                OPTBeforeCL_ABdictLL.Item(gintOPTAfterCLs(3, i)).Add(gintOPTAfterCLs(2, i))
                            End If
                        Else
                            OPTBeforeCL_ABdictLL.TryAdd(gintOPTAfterCLs(3, i), New HashSet(Of Integer))
                            If gintOPTAfterCLs(2, i) > 0 Then
                                OPTBeforeCL_ABdictLL.Item(gintOPTAfterCLs(3, i)).Add(gintOPTAfterCLs(2, i))
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' Uses the same scheme as the CL block, applied to the gintOPTAfterTEs rows.
        If GintAfter_TEAB <> 0 Then
            OPTAfterTE_ABdictLL = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))
            OPTBeforeTE_ABdictLL = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))
            For i = 1 To gintOPTAfterTEMAX
                If gintOPTAfterTEs(0, i) > 0 Then
                    If gintOPTAfterTEs(2, i) > 0 Then
                        If OPTAfterTE_ABdictLL.ContainsKey(gintOPTAfterTEs(2, i)) Then
                            If gintOPTAfterTEs(3, i) > 0 Then
                                OPTAfterTE_ABdictLL.Item(gintOPTAfterTEs(2, i)).Add(gintOPTAfterTEs(3, i))
                            End If
                        Else
                            OPTAfterTE_ABdictLL.TryAdd(gintOPTAfterTEs(2, i), New HashSet(Of Integer))
                            If gintOPTAfterTEs(3, i) > 0 Then
                                OPTAfterTE_ABdictLL.Item(gintOPTAfterTEs(2, i)).Add(gintOPTAfterTEs(3, i))
                            End If
                        End If
                    End If
                    If gintOPTAfterTEs(3, i) > 0 Then
                        If OPTBeforeTE_ABdictLL.ContainsKey(gintOPTAfterTEs(3, i)) Then
                            If gintOPTAfterTEs(2, i) > 0 Then
                                OPTBeforeTE_ABdictLL.Item(gintOPTAfterTEs(3, i)).Add(gintOPTAfterTEs(2, i))
                            End If
                        Else
                            OPTBeforeTE_ABdictLL.TryAdd(gintOPTAfterTEs(3, i), New HashSet(Of Integer))
                            If gintOPTAfterTEs(2, i) > 0 Then
                                OPTBeforeTE_ABdictLL.Item(gintOPTAfterTEs(3, i)).Add(gintOPTAfterTEs(2, i))
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Runs lesson verification, then builds the option maps. Only after both finish does it start
    ''' the per-item preparation, so the maps are complete before any J_PrepareForAI or
    ''' S_PrepareForAI call begins.
    ''' </summary>
    Friend Sub AllSJ_PrepareAI()

        Call VerifyOPTs_Lessons()
        Call JugyoPrepareAI_ABC()
        Dim po As New ParallelOptions
        ' The upper bound of Parallel.For is exclusive, so +1 covers indices 1 through gintJyugyo.
        ' Iterations run concurrently in no fixed order.
        Parallel.For(1, gintJyugyo + 1, po, Sub(i As Integer)
                                                 JUGYO(i).J_PrepareForAI(i)
                                             End Sub)
        ' This loop starts at index 0, so Sentaku(0) is prepared as well, unlike JUGYO.
        Parallel.For(0, gintSJyugyo + 1, po, Sub(i As Integer)
                                                  Sentaku(i).S_PrepareForAI(i)
                                              End Sub)
    End Sub
    ''' <summary>
    ''' Returns True when both dictionaries are built. Any exception, including one from
    ''' AllSJ_PrepareAI, returns False instead.
    ''' </summary>
    Friend Function PrepareSJ_KYU() As Boolean
        Try
            Call AllSJ_PrepareAI()
            ' Both dictionaries are always replaced, so entries from an earlier run never survive.
            Dic_Kyu_Class = New ConcurrentDictionary(Of Integer, HashSet(Of Integer))
            Dic_Kyu_Teachers = New ConcurrentDictionary(Of Integer, List(Of TeacherKyuAH))
            Dim wkKyu As TeacherKyuAH
            For m As Integer = 1 To gintJyugyo
                ' For JUGYO items only the entry at CRLT(0) is indexed.
                If JUGYO(m).intSpecialP = 1 Then
                    wkKyu.intSJ = 1
                    wkKyu.intNum = m
                    ' wkKyu is reused across iterations, and each assignment overwrites intSJ,
                    ' intNum and CRLT. intSJ = 1 marks a JUGYO item and 2 marks a Sentaku item.
                    wkKyu.CRLT = JUGYO(m).CRLT(0).Clones()
                    If Dic_Kyu_Teachers.ContainsKey(JUGYO(m).CRLT(0).intT) Then
                    Else
                        Dic_Kyu_Teachers.TryAdd(JUGYO(m).CRLT(0).intT, New List(Of TeacherKyuAH))
                    End If
                    ' Contains stops the same entry from being listed twice under one teacher.
                    If Not Dic_Kyu_Teachers.Item(JUGYO(m).CRLT(0).intT).Contains(wkKyu) Then
                        Dic_Kyu_Teachers.Item(JUGYO(m).CRLT(0).intT).Add(wkKyu)
                    End If
                    If Dic_Kyu_Class.ContainsKey(JUGYO(m).CRLT(0).intC) Then
                    Else
                        Dic_Kyu_Class.TryAdd(JUGYO(m).CRLT(0).intC, New HashSet(Of Integer))
                    End If
                    ' The HashSet collapses repeats, so a class lists each teacher once no matter
                    ' how many special lessons the teacher has.
                    Dic_Kyu_Class.Item(JUGYO(m).CRLT(0).intC).Add(JUGYO(m).CRLT(0).intT)
                End If
            Next
            For s As Integer = 1 To gintSJyugyo
                ' Sentaku items are skipped when they are not special, have no CRLT entries, or
                ' have no CRLT array.
                If Sentaku(s).intSpecialP = 1 AndAlso Sentaku(s).intCRLTMAX > 0 AndAlso Sentaku(s).CRLT IsNot Nothing Then
                    wkKyu.intSJ = 2
                    wkKyu.intNum = s
                    ' CRLT is read from index 1 through intCRLTMAX here, so index 0 is not indexed
                    ' for Sentaku items.
                    For c As Integer = 1 To Sentaku(s).intCRLTMAX
                        wkKyu.CRLT = Sentaku(s).CRLT(c).Clones()
                        If Dic_Kyu_Teachers.ContainsKey(Sentaku(s).CRLT(c).intT) Then
                        Else
                            Dic_Kyu_Teachers.TryAdd(Sentaku(s).CRLT(c).intT, New List(Of TeacherKyuAH))
                        End If
                        If Not Dic_Kyu_Teachers.Item(Sentaku(s).CRLT(c).intT).Contains(wkKyu) Then
                            Dic_Kyu_Teachers.Item(Sentaku(s).CRLT(c).intT).Add(wkKyu)
                        End If
                        If Dic_Kyu_Class.ContainsKey(Sentaku(s).CRLT(c).intC) Then
                        Else
                            Dic_Kyu_Class.TryAdd(Sentaku(s).CRLT(c).intC, New HashSet(Of Integer))
                        End If
                        Dic_Kyu_Class.Item(Sentaku(s).CRLT(c).intC).Add(Sentaku(s).CRLT(c).intT)
                    Next
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Holds a candidate array and the flags that ToIntegerAI reduces to a single result code.
    ''' </summary>
    Structure INMSet
        Dim Goteians() As tblTEIAN
        Dim RType As Int16
        Dim Canremove As Int16
        Dim Bol62 As Boolean
        Dim Bol63 As Boolean
        Dim Bol21 As Boolean
        Dim BolAR() As Boolean
        ''' <summary>
        ''' The renew argument is not read. The constructor allocates BolAR with indices 0 to 100,
        ''' and ToIntegerAI needs BolAR allocated whenever it reads the array.
        ''' </summary>
        Friend Sub New(ByVal renew As Boolean)
            ReDim Preserve BolAR(100)
        End Sub
        ''' <summary>
        ''' Returns the first matching code in this priority: 21, the highest set index above 27,
        ''' then 10/11/25 (all only when RType = -1). After that come 62, 63, then 27/24/22/20 when
        ''' Canremove = 1, then the remembered index, then 0 or 99.
        ''' </summary>
        <MethodImpl(MethodImplOptions.AggressiveInlining)>
        Friend Function ToIntegerAI() As Integer
            Dim idx As Int16
            If RType = -1 Then
                If Bol21 Then Return 21
                ' FindLastIndex returns -1 when no element is True. The result fits Int16 because
                ' BolAR has at most 101 elements.
                idx = Array.FindLastIndex(Of Boolean)(BolAR, Function(wkinside As Boolean) wkinside)
                Select Case idx
                    ' Example: with BolAR(30) and BolAR(10) both set, the result is 30. With
                    ' BolAR(12) and BolAR(10) set, idx is 12 and the result is 10.
                    Case Is > 27
                        Return idx
                    Case Else
                        If BolAR(10) Then
                            Return 10
                        ElseIf BolAR(11) Then
                            Return 11
                        ElseIf BolAR(25) Then
                            Return 25
                        End If
                End Select
            End If
            If Bol62 Then Return 62
            If Bol63 Then Return 63
            ' These checks run in order 27, 24, 22, 20, so the first set index in that order wins.
            If Canremove = 1 Then
                If BolAR(27) Then Return 27
                If BolAR(24) Then Return 24
                If BolAR(22) Then Return 22
                If BolAR(20) Then Return 20
            End If
            ' idx stays 0 unless RType is -1. For example, RType = -1 with only BolAR(12) set and
            ' no other flags returns 12. With nothing set, idx is -1 and the result is 99.
            If idx > 0 Then
                Return idx
            ElseIf RType = 0 AndAlso Canremove = 0 Then
                Return 0
            Else
                Return 99
            End If
        End Function
    End Structure
End Module
