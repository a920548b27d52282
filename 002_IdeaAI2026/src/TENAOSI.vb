' Keeps the shared state and helpers used to propose, check and apply moves of scheduled entries
' on a day-by-hour grid. Each entry is either a single-row JUGYO item (kind 1) or a multi-row
' Sentaku item (kind 2), and each row carries class, room, lesson and teacher numbers. Proposals
' are tblTEIAN values collected in TeNA and TELVL by sTeianINC; the moves held in TeOSI are
' applied by Osidasi_Operate, which first asks subRSel whether the source room allows the move.
' TenaTBLMake and TenaTBLMakeS build the TenaTBL1 and TenaTBL2 slot orders, each with its count
' kept in element 0. sJchange and sSchange change one attribute of an entry and then lift and
' re-place every placed block so the grid matches the new attribute, and subMakeJisyu uses them to
' add or split off an entry taught by JisyuTTH.
Imports System.Collections.Concurrent

Module TENAOSI
    Friend TenaAflg As Integer
    Friend iTeianCNT As Integer
    Friend wkTeianCNT As Integer
    Friend gintTeianCNT As Integer
    Friend gintTeianCNT2 As Integer
    Friend giSikoBAK As Integer
    Friend gintDD As Integer
    ''' <summary>
    ''' Related kind/number pairs, filled from index 1 up to TenatblVCnt; sTenatblV sorts and
    ''' compacts them in place, and TenatblReDim resizes the array.
    ''' </summary>
    Friend TenatblV_Kanren() As TenaTBL
    ''' <summary>
    ''' One inner list of kind/number pairs per saved setting. The outer index matches
    ''' Str_TenatblV_Shitei_Name and Size_TenatblV_Shitei, and the save string uses indexes 1 to
    ''' GIntMaximum_tblVShitei.
    ''' </summary>
    Friend TenatblV_Shitei()() As TenaTBL
    Friend Str_TenatblV_Shitei_Name() As String
    Friend Size_TenatblV_Shitei() As Drawing.Size
    ''' <summary>
    ''' Highest setting index in use. RefreshTenatblV_Shitei sizes the three setting arrays to it,
    ''' with an upper bound of at least 4, and the saved string is written only up to this index.
    ''' </summary>
    Friend GIntMaximum_tblVShitei As Integer
    Friend TenatblVCnt As Integer
    Friend TenatblVI() As TenaTBL
    Friend TenatblVICnt As Integer
    ''' <summary>
    ''' Number of proposals stored in TeNA, counted from index 1 because sTeianINC increments before
    ''' it writes.
    ''' </summary>
    Friend TeNAMAX As Integer
    ''' <summary>
    ''' Capacity mark for TeNA. Once TeNAMAX reaches it, sTeianINC moves it to TeNAMAX + 200 and
    ''' regrows TeNA to upper bound TeNaDIM + 1.
    ''' </summary>
    Friend TeNaDIM As Integer
    Friend TeNA(200) As tblTEIAN
    Friend TenaLV(96) As tblTEIAN
    Friend TeAnnMAX As Integer
    ''' <summary>
    ''' Stamped into intEDABAN of every proposal that sTeianINC adds.
    ''' </summary>
    Friend TeAnnEDA As Integer
    ''' <summary>
    ''' Stamped into intLeveL of every added proposal and used as the index into TELVL, so it must
    ''' stay within TELVL's bounds of 0 to 22.
    ''' </summary>
    Friend TenaLEVEL As Integer
    ''' <summary>
    ''' Moves applied by Osidasi_Operate, read from TeOSIMAX down to 1; index 0 is never read there.
    ''' </summary>
    Friend TeOSI() As tblTEIAN
    Friend TeOSIMAX As Integer
    Friend TeSU(,) As Integer
    Friend nowSJ As Integer
    Friend nowJJSS As Integer
    Friend TEACHTeNA As tblTEIAN
    Friend TeachTeNaMode As Integer
    Friend TenaSJ As Integer
    Friend tenaNUM As Integer
    Friend tenaJnum As Integer
    Friend tenaKnum As Integer
    Friend tenaLen As Integer
    Friend TenaDD As Integer
    Friend TenaHH As Integer
    ''' <summary>
    ''' Number of rows subRSel has filled in TeTable, counting from 1.
    ''' </summary>
    Friend gintTeTableMAX As Integer
    ''' <summary>
    ''' TeOSI index that subRSel was handling when it opened the frmRSel dialog.
    ''' </summary>
    Friend gintiOSI As Integer

    Friend BolShuffleMode As Boolean = False
    Friend BolNeedft2refresh As Boolean = False

    ''' <summary>
    ''' Extra vacancy a room needs in a given slot. The outer key is the room index and the inner
    ''' key is the (day, hour) tuple. subRSel adds the value to the room's occupancy before
    ''' comparing the total with the room capacity; a missing key counts as 0.
    ''' </summary>
    Friend OsiDicDHRNeededVacancy As ConcurrentDictionary(Of Integer, ConcurrentDictionary(Of Tuple(Of Integer, Integer), Short))

    ''' <summary>
    ''' One placement proposal. intSJ selects JUGYO (1) or Sentaku (2) and intNum picks the entry.
    ''' intJnum/intKnum identify the block and the slot within it, and intLEN is the block length.
    ''' intSDD/intSHH hold the source day and hour, and intDDD/intDHH the destination. Equality
    ''' looks only at intNum, intSJ and intJnum, so two proposals for the same block at different
    ''' slots compare equal.
    ''' </summary>
    Friend Structure tblTEIAN : Implements IEquatable(Of tblTEIAN)
        Dim intEDABAN As Integer
        Dim intSJ As Short
        Dim intNum As Integer
        Dim intHOPT As Short
        Dim intJnum As Short
        Dim intKnum As Short
        Dim intLEN As Integer
        Dim intSDD As Short
        Dim intSHH As Short
        Dim intDDD As Short
        Dim intDHH As Short
        Dim intLeveL As Integer
        ''' <summary>
        ''' Room capacity copied in by subRSel; on a TeOSI entry, subRSel checks it against 1 to
        ''' decide whether a room choice is involved.
        ''' </summary>
        Dim intRSel As Integer
        ''' <summary>
        ''' Room index; 0 means no room. subRSel rejects any value above Define.gintRoom.
        ''' </summary>
        Dim intRR As Integer

        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
        Public Overrides Function Equals(other As Object) As Boolean
            ' Members are read late-bound from the Object argument, so the argument must expose
            ' intNum, intSJ and intJnum. Day, hour, length and level are ignored, as in the
            ' operators below.
            Return other.intNum = Me.intNum AndAlso other.intSJ = Me.intSJ AndAlso other.intJnum = Me.intJnum
        End Function

        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
        Public Shared Operator =(left As tblTEIAN, right As tblTEIAN) As Boolean
            ' Same three-field identity as Equals; two proposals that differ only in slot or level
            ' are treated as the same.
            Return left.intNum = right.intNum AndAlso left.intSJ = right.intSJ AndAlso left.intJnum = right.intJnum
        End Operator

        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
        Public Shared Operator <>(left As tblTEIAN, right As tblTEIAN) As Boolean
            Return Not (left.intNum = right.intNum AndAlso left.intSJ = right.intSJ AndAlso left.intJnum = right.intJnum)
        End Operator

        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
        Friend Function Clones() As tblTEIAN
            ' MemberwiseClone boxes the structure, and CType unboxes a copy. All fields are value
            ' types, so the copy shares nothing with the source.
            Return CType(Me.MemberwiseClone(), tblTEIAN)
        End Function

        <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
        Private Overloads Function Equals(other As tblTEIAN) As Boolean Implements IEquatable(Of tblTEIAN).Equals
            ' Although Private, this implementation is reached through IEquatable(Of tblTEIAN).
            ' Generic collections that use the default equality comparer therefore match proposals
            ' on the same three fields.
            Return other.intNum = Me.intNum AndAlso other.intSJ = Me.intSJ AndAlso other.intJnum = Me.intJnum
        End Function

    End Structure

    ''' <summary>
    ''' Slot order built by TenaTBLMake/TenaTBLMakeS. Element 0 holds the entry count in both DDx
    ''' and HHx, and entries start at 1; the low-margin slots come first and then every usable slot
    ''' in shuffled order.
    ''' </summary>
    Friend TenaTBL1() As tblJIKAN
    ''' <summary>
    ''' Second slot order. In TenaTBLMake it starts with fixed hours per day, chosen by
    ''' Define.gintHiruyasumi, and then lists the remaining usable slots shuffled. Element 0 holds
    ''' the count.
    ''' </summary>
    Friend TenaTBL2() As tblJIKAN
    ''' <summary>
    ''' Scratch grid of (day, hour) pairs. It starts as the identity mapping and is then shuffled
    ''' among usable cells to give a random visiting order.
    ''' </summary>
    Friend RndDHtbl(,) As tblJIKAN
    Friend iTenaTBL1 As Integer
    Friend iTenaTBL2 As Integer
    Friend TeDDS As TenaDDS
    Friend TeDDD As TenaDDS
    Friend TeMigi As TenaDDS
    Friend TeBlue As TenaDDS

    ''' <summary>
    ''' Returns an independent copy of a TenaDDS through its own Clones method.
    ''' </summary>
    Friend Function TenaDDSClones(target As TenaDDS) As TenaDDS
        Return target.Clones
    End Function

    ''' <summary>
    ''' Copy of Define.gintKihon.iNM with every cell zeroed unless its value is 1 or 9; used to pick
    ''' usable slots for TenaTBL1.
    ''' </summary>
    Friend TenaWK1 As Define.tbl1416
    ''' <summary>
    ''' Same usable-slot copy, but TenaTBLMake also zeroes the fixed hours it has already put into
    ''' TenaTBL2, so the later shuffle appends only the rest.
    ''' </summary>
    Friend Tenawk2 As Define.tbl1416
    Friend TenaARI As New Define.tbl1416(True)

    ''' <summary>
    ''' A day (DDx) and hour (HHx) pair; two values are equal only when both parts match.
    ''' </summary>
    Structure tblJIKAN
        Public DDx As Integer
        Public HHx As Integer
        Public Shared Operator =(left As tblJIKAN, right As tblJIKAN) As Boolean
            Return left.DDx = right.DDx AndAlso left.HHx = right.HHx
        End Operator

        Public Shared Operator <>(left As tblJIKAN, right As tblJIKAN) As Boolean
            Return left.DDx <> right.DDx OrElse left.HHx <> right.HHx
        End Operator
    End Structure

    Friend TELVL(22) As tblTEIAN
    Friend TeTable(20) As tblTEIAN

    ''' <summary>
    ''' Makes sure the three setting arrays exist and are long enough before they are indexed. The
    ''' arrays are grown to upper bound GIntMaximum_tblVShitei, or 4 when that is smaller, and
    ''' Preserve keeps existing entries. Every missing inner list is then replaced with an empty
    ''' one. For example, with GIntMaximum_tblVShitei = 3 and no array yet, the arrays become five
    ''' elements long and each holds an empty list.
    ''' </summary>
    Friend Sub RefreshTenatblV_Shitei()

        ' Work is skipped only when the array already exists, has at least five elements and has
        ' at least GIntMaximum_tblVShitei elements.
        If TenatblV_Shitei IsNot Nothing AndAlso TenatblV_Shitei.Length >= 5 Then
            ' The Nothing test cannot succeed here, because the outer If already excluded Nothing;
            ' only the length test decides whether the resize below runs.
            If TenatblV_Shitei Is Nothing OrElse TenatblV_Shitei.Length < GIntMaximum_tblVShitei Then

            Else
                Exit Sub
            End If
        End If

        If GIntMaximum_tblVShitei < 5 Then
            ' ReDim Preserve also works on a Nothing array and creates it, so a first call needs
            ' no separate allocation.
            ReDim Preserve TenatblV_Shitei(4)
            ReDim Preserve Str_TenatblV_Shitei_Name(4)
            ReDim Preserve Size_TenatblV_Shitei(4)
        Else
            ReDim Preserve TenatblV_Shitei(GIntMaximum_tblVShitei)
            ReDim Preserve Str_TenatblV_Shitei_Name(GIntMaximum_tblVShitei)
            ReDim Preserve Size_TenatblV_Shitei(GIntMaximum_tblVShitei)
        End If

        ' Replacing Nothing with an empty array lets callers read .Length and grow inner lists
        ' without null checks; TenatblV_Shitei_SetFromSavedString depends on this when it grows an
        ' inner list.
        TenatblV_Shitei = Array.ConvertAll(TenatblV_Shitei, Function(wkinside As TenaTBL()) As TenaTBL()
                                                                If wkinside Is Nothing Then
                                                                    Return New TenaTBL() {}
                                                                Else
                                                                    Return wkinside
                                                                End If
                                                            End Function)
    End Sub
    ''' <summary>
    ''' Parses the saved setting string into the three setting arrays. Records are separated by ";"
    ''' and each has the form "index$name$width:height#kind$num:kind$num...". Sizes are divided by
    ''' Define.GSngSysFntHRatio, which reverses the multiplication in TenatblV_Shitei_GetSaveString.
    ''' Records with an unparsable index, an index above GIntMaximum_tblVShitei or fewer than three
    ''' header parts are skipped. An empty input changes nothing.
    ''' </summary>
    Friend Function TenatblV_Shitei_SetFromSavedString(target As String) As String
        If target <> "" Then
            Dim iMAX As Integer
            Dim IDX As Integer
            Dim IDX2 As Integer
            Dim IDX3 As Integer
            Dim strWKs1() As String
            Dim strWKs2() As String
            Dim strWKs3() As String
            Dim wkVals() As String
            Dim wkSizes() As String
            ' String.Split always returns at least one element, so a string with no ";" is read as
            ' a single record.
            Dim strWK1() As String = target.Split(";")
            ' Grows all three arrays together so that each record count fits as an index. New
            ' outer elements added here are Nothing until RefreshTenatblV_Shitei fills them.
            If TenatblV_Shitei.Length < strWK1.Length Then
                ReDim Preserve TenatblV_Shitei(strWK1.Length)
                ReDim Preserve Str_TenatblV_Shitei_Name(strWK1.Length)
                ReDim Preserve Size_TenatblV_Shitei(strWK1.Length)
            End If
            For iMAX = 0 To strWK1.Length - 1
                strWKs1 = strWK1(iMAX).Split("#")

                strWKs2 = strWKs1(0).Split("$")

                If strWKs2 IsNot Nothing Then
                    ' Index, name and size must all be present in the header, though name and size
                    ' may be empty.
                    If strWKs2.Length > 2 Then
                        If Integer.TryParse(strWKs2(0), IDX) Then
                            If IDX <= GIntMaximum_tblVShitei Then
                                If strWKs2(1) <> "" Then
                                    Str_TenatblV_Shitei_Name(IDX) = strWKs2(1)
                                Else
                                    ' An empty name is replaced by a fixed default label followed
                                    ' by the index, the same text that
                                    ' TenatblV_Shitei_GetSaveString writes.
                                    Str_TenatblV_Shitei_Name(IDX) = "指定情報一覧設定" & IDX.ToString
                                End If
                                If strWKs2(2) <> "" Then
                                    ' A size field without ":" leaves the stored width and height
                                    ' as they were; only the height floor below still applies.
                                    If strWKs2(2).Contains(":") Then
                                        wkSizes = strWKs2(2).Split(":")
                                        If wkSizes(0) <> "" Then
                                            If Integer.TryParse(wkSizes(0), IDX2) Then
                                                ' The stored width is scaled by the font ratio; CInt
                                                ' rounds to the nearest integer, with halves going
                                                ' to even. With ratio 1.25, "1250" gives 1000. A
                                                ' result below the form's minimum width falls back
                                                ' to 1000 / ratio, which is 800 at ratio 1.25.
                                                If CInt(IDX2 / Define.GSngSysFntHRatio) >= frmTenav3.MinimumSize.Width Then
                                                    Size_TenatblV_Shitei(IDX).Width = CInt(IDX2 / Define.GSngSysFntHRatio)
                                                Else
                                                    Size_TenatblV_Shitei(IDX).Width = CInt(1000 / Define.GSngSysFntHRatio)
                                                End If
                                            Else
                                                Size_TenatblV_Shitei(IDX).Width = CInt(1000 / Define.GSngSysFntHRatio)
                                            End If
                                        Else
                                            Size_TenatblV_Shitei(IDX).Width = CInt(1000 / Define.GSngSysFntHRatio)
                                        End If
                                        If wkSizes(1) <> "" Then
                                            If Integer.TryParse(wkSizes(1), IDX3) Then
                                                ' Height follows the same rule as width, but the
                                                ' fallback is 400 / ratio. With ratio 1.25, "500"
                                                ' gives 400 when that meets the minimum height, and
                                                ' 320 otherwise.
                                                If CInt(IDX3 / Define.GSngSysFntHRatio) >= frmTenav3.MinimumSize.Height Then
                                                    Size_TenatblV_Shitei(IDX).Height = CInt(IDX3 / Define.GSngSysFntHRatio)
                                                Else
                                                    Size_TenatblV_Shitei(IDX).Height = CInt(400 / Define.GSngSysFntHRatio)

                                                End If
                                            Else
                                                Size_TenatblV_Shitei(IDX).Height = CInt(400 / Define.GSngSysFntHRatio)

                                            End If
                                        Else
                                            Size_TenatblV_Shitei(IDX).Height = CInt(400 / Define.GSngSysFntHRatio)

                                        End If
                                    End If

                                End If
                                ' Height is raised to the form minimum in every case, including
                                ' the fallback values above and records whose size part was empty.
                                ' Width gets no such floor after its fallback.
                                If Size_TenatblV_Shitei(IDX).Height < frmTenav3.MinimumSize.Height Then
                                    Size_TenatblV_Shitei(IDX).Height = frmTenav3.MinimumSize.Height
                                End If

                                ' The part after "#" holds the kind/number pairs separated by ":";
                                ' empty pieces are skipped below.
                                wkVals = strWKs1(1).Split(":")
                                Dim IDX4 As Integer
                                For IDX4 = 0 To wkVals.Length - 1
                                    If wkVals(IDX4) IsNot Nothing AndAlso wkVals(IDX4) <> "" Then

                                        strWKs3 = wkVals(IDX4).Split("$")
                                        ' CInt raises an error on non-numeric text. The Catch
                                        ' drops that error, so the pair's slot keeps whatever it
                                        ' held and parsing continues with the next pair.
                                        Try


                                            ' The first pair is always stored. Later pairs are
                                            ' stored only when both parts exist and neither is
                                            ' "0", which drops "0$0" placeholders. For
                                            ' "1$3:0$0:4$2", index 0 becomes (1,3), index 1 is
                                            ' skipped and index 2 becomes (4,2); the list grows to
                                            ' three elements and index 1 keeps its old or default
                                            ' value.
                                            If IDX4 = 0 OrElse (strWKs3.Length > 1 AndAlso strWKs3(0) <> "0" AndAlso strWKs3(1) <> "0") Then
                                                ' Reading .Length here requires the inner list to be
                                                ' non-Nothing, which RefreshTenatblV_Shitei
                                                ' guarantees for indexes it has covered.
                                                If IDX4 + 1 > TenatblV_Shitei(IDX).Length Then
                                                    ' The inner list grows so that index IDX4 fits.
                                                    ReDim Preserve TenatblV_Shitei(IDX)(IDX4)
                                                End If
                                                TenatblV_Shitei(IDX)(IDX4).crltVkind = CInt(strWKs3(0))
                                                TenatblV_Shitei(IDX)(IDX4).crltNumV = CInt(strWKs3(1))
                                            End If

                                        Catch ex As Exception

                                        End Try


                                    End If
                                Next
                            End If
                        End If
                    End If
                End If

            Next

        End If

        ' The result is always Nothing; the parsed data lives only in the shared setting arrays.
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds the string that TenatblV_Shitei_SetFromSavedString reads. Each index from 1 to
    ''' GIntMaximum_tblVShitei that has a non-empty list gets a record with the default label, the
    ''' size multiplied by the font ratio, and every kind$num pair. If the array is missing or
    ''' empty, it is initialised instead and the result is an empty string.
    ''' </summary>
    Friend Function TenatblV_Shitei_GetSaveString() As String
        Dim retstr As String = ""
        Dim IDX As Integer
        If TenatblV_Shitei Is Nothing OrElse TenatblV_Shitei.Length = 0 Then
            Call RefreshTenatblV_Shitei()
        Else

            ' Index 0 is never written, and indexes with an empty or missing list produce no
            ' record at all.
            For IDX = 1 To GIntMaximum_tblVShitei

                If TenatblV_Shitei(IDX) IsNot Nothing AndAlso TenatblV_Shitei(IDX).Length > 0 Then
                    ' When the size array is too short for this index, it is grown and the new
                    ' entry is raised to the form's minimum size. Existing entries are written as
                    ' they are.
                    If Size_TenatblV_Shitei Is Nothing OrElse Size_TenatblV_Shitei.Length <= IDX Then
                        ReDim Preserve Size_TenatblV_Shitei(IDX)
                        If Size_TenatblV_Shitei(IDX).Width < frmTenav3.MinimumSize.Width Then
                            Size_TenatblV_Shitei(IDX).Width = frmTenav3.MinimumSize.Width
                        End If
                        If Size_TenatblV_Shitei(IDX).Height < frmTenav3.MinimumSize.Height Then
                            Size_TenatblV_Shitei(IDX).Height = frmTenav3.MinimumSize.Height
                        End If
                    End If

                    ' Only index 1 starts without the ";" separator. If index 1 has no list, the
                    ' first record written starts with ";", which the parser reads as an empty
                    ' first record and skips because it has fewer than three header parts.
                    If IDX = 1 Then
                        ' The header uses the default label, not Str_TenatblV_Shitei_Name. The
                        ' size is multiplied by the ratio, the inverse of the load step: width
                        ' 1000 at ratio 1.25 is written as 1250. A record looks like
                        ' "1$<label>1$1250:500#".
                        retstr = retstr & IDX & "$" & "指定情報一覧設定" & IDX.ToString & "$" & (CInt(Size_TenatblV_Shitei(IDX).Width * Define.GSngSysFntHRatio)).ToString & ":" &
                                        (CInt(Size_TenatblV_Shitei(IDX).Height * Define.GSngSysFntHRatio)).ToString & "#"
                    Else
                        retstr = retstr & ";" & IDX & "$" & "指定情報一覧設定" & IDX.ToString & "$" & (CInt(Size_TenatblV_Shitei(IDX).Width * Define.GSngSysFntHRatio)).ToString & ":" &
                                        (CInt(Size_TenatblV_Shitei(IDX).Height * Define.GSngSysFntHRatio)).ToString & "#"
                    End If

                    For IDX2 As Integer = 0 To TenatblV_Shitei(IDX).Length - 1
                        If IDX2 = 0 Then
                            ' Every pair is written, including (0,0) pairs. On reload a (0,0) pair
                            ' survives only at position 0.
                            retstr = retstr & TenatblV_Shitei(IDX)(IDX2).crltVkind & "$" & TenatblV_Shitei(IDX)(IDX2).crltNumV
                        Else

                            retstr = retstr & ":" & TenatblV_Shitei(IDX)(IDX2).crltVkind & "$" & TenatblV_Shitei(IDX)(IDX2).crltNumV

                        End If
                    Next
                End If
            Next

        End If

        Return retstr
    End Function

    ''' <summary>
    ''' Replaces the whole value with defaults and sets sRk to 1. The result passes
    ''' TenaDDS.IsCleared, which accepts sRk of 0 or 1.
    ''' </summary>
    Friend Sub sTeTCRTClear(ByRef TeD As TenaDDS)
        TeD = New TenaDDS
        TeD.sRk = 1
    End Sub

    ''' <summary>
    ''' Copies class, room, lesson and teacher from row 0 of JUGYO(TeD.sJJ), the only row a JUGYO
    ''' entry uses, and marks the value as kind 1. TeD.sJJ must already be set.
    ''' </summary>
    Friend Sub sTeJJCRSTSet(ByRef TeD As TenaDDS)
        TeD.sCC = Define.JUGYO(TeD.sJJ).CRLT(0).intC
        TeD.sRR = Define.JUGYO(TeD.sJJ).CRLT(0).intR
        TeD.sRk = 1
        TeD.sLL = Define.JUGYO(TeD.sJJ).CRLT(0).intL
        TeD.sTT = Define.JUGYO(TeD.sJJ).CRLT(0).intT
        TeD.sSJ = 1
    End Sub

    ''' <summary>
    ''' Copies class, room, lesson and teacher from row X of Sentaku(TeD.sJJ), records X in JNO and
    ''' marks the value as kind 2. TeD.sJJ must already be set.
    ''' </summary>
    Friend Sub sTeSSCRSTSet(ByRef TeD As TenaDDS, ByRef X As Integer)
        TeD.sCC = Define.Sentaku(TeD.sJJ).CRLT(X).intC
        TeD.sRR = Define.Sentaku(TeD.sJJ).CRLT(X).intR
        TeD.sLL = Define.Sentaku(TeD.sJJ).CRLT(X).intL
        TeD.sTT = Define.Sentaku(TeD.sJJ).CRLT(X).intT
        TeD.sRk = 1
        TeD.JNO = X
        TeD.sSJ = 2
    End Sub

    ''' <summary>
    ''' Returns 1 when the selection flags cover the Sentaku entry across all of its rows 0 to
    ''' intCRLTMAX. Each of the four kinds only needs one row with a selected value, and different
    ''' rows may satisfy different kinds. For example, row 0 may supply the selected class and room
    ''' while row 2 supplies the selected lesson and teacher.
    ''' </summary>
    Friend Function fSMatch(ByRef SS As Integer) As Integer
        fSMatch = 0
        Dim iL As Integer
        Dim iC As Integer = 0
        Dim iR As Integer = 0
        iL = 0
        Dim iT As Integer = 0
        Dim CRIDX As Integer
        For CRIDX = 0 To Define.Sentaku(SS).intCRLTMAX
            If prin.gintSELClass(Define.Sentaku(SS).CRLT(CRIDX).intC).FLG = 1 Then iC = 1
            If prin.gintSELRoom(Define.Sentaku(SS).CRLT(CRIDX).intR).FLG = 1 Then iR = 1
            If prin.gintSELLesson(Define.Sentaku(SS).CRLT(CRIDX).intL).FLG = 1 Then iL = 1
            If prin.gintSELTeach(Define.Sentaku(SS).CRLT(CRIDX).intT).FLG = 1 Then iT = 1
        Next
        ' Every flag is 0 or 1, so the non-short-circuit And gives 1 only when all four kinds were
        ' matched.
        If iC > 0 And iR > 0 And iL > 0 And iT > 0 Then fSMatch = 1
    End Function

    ''' <summary>
    ''' Returns 1 only when the single row 0 of the JUGYO entry has a selected class, lesson, room
    ''' and teacher at the same time.
    ''' </summary>
    Friend Function fJMatch(ByRef JJ As Integer) As Integer
        fJMatch = 0
        If prin.gintSELClass(Define.JUGYO(JJ).CRLT(0).intC).FLG = 1 AndAlso prin.gintSELLesson(Define.JUGYO(JJ).CRLT(0).intL).FLG = 1 _
            AndAlso prin.gintSELRoom(Define.JUGYO(JJ).CRLT(0).intR).FLG = 1 AndAlso prin.gintSELTeach(Define.JUGYO(JJ).CRLT(0).intT).FLG = 1 Then
            fJMatch = 1
        End If
    End Function

    ''' <summary>
    ''' Marks elements 1 to Imax as selected and stores Imax in element 0's iNum. Imax must convert
    ''' to Short, and the array needs at least Imax + 1 elements.
    ''' </summary>
    Friend Sub sFILFLG(ByRef WkprnTBL() As prin.tprnTBL, ByRef Imax As Object)
        Dim IDX As Integer
        For IDX = 1 To CShort(Imax)
            WkprnTBL(IDX).FLG = 1
        Next
        WkprnTBL(0).iNum = CShort(Imax)
    End Sub

    ''' <summary>
    ''' Changes one attribute of JUGYO(JJ) from iSo to iDe; cCRLT 1 is class, 2 room, 3 lesson and 4
    ''' teacher. It then revisits each placed block head: the block is lifted off the grid under the
    ''' old attributes, checked under the new ones, and either put back in the same slot or left
    ''' unplaced with iOPT marked. Follower slots copy their position from the slot before them. The
    ''' call returns early, without refreshing, when iSo equals iDe, either value is negative, cCRLT
    ''' is out of range or the entry has no slots.
    ''' </summary>
    Friend Sub sJchange(ByRef JJ As Integer, ByRef cCRLT As Integer, ByRef iSo As Integer, ByRef iDe As Integer)
        Dim wkTeian As tblTEIAN
        Dim iChk As Integer
        Dim HH As Integer
        Dim m As Integer
        Dim o As Integer
        Dim DD As Integer
        Dim x As Integer
        Dim wkJ(2) As Define2.TblAllJYUGYO
        wkJ(0) = New Define2.TblAllJYUGYO(True)
        wkJ(1) = New Define2.TblAllJYUGYO(True)
        wkJ(2) = New Define2.TblAllJYUGYO(True)
        If iSo = iDe Or iSo < 0 Or iDe < 0 Then Exit Sub
        ' Snapshot of the entry before the change; its row 0 is restored briefly below so the grid
        ' removal uses the attributes the block was placed with.
        wkJ(0) = Define.tJYUGYOClones(Define.JUGYO(JJ))
        Dim wkRoom As Integer
        Select Case cCRLT
            Case 1
                ' When the class and room share a name, the room follows the class. For example,
                ' moving from class "1-A" in room "1-A" to class 5 picks the room whose name
                ' matches class 5. If none matches, room 5 is used when that many rooms exist, and
                ' room 0 otherwise.
                If Trim(Define.Class_Renamed(Define.JUGYO(JJ).CRLT(0).intC).strName) = Trim(Define.Room(Define.JUGYO(JJ).CRLT(0).intR).strName) Then
                    Define.JUGYO(JJ).CRLT(0).intC = iDe
                    wkRoom = 0
                    For o = 1 To Define.gintRoom
                        If Trim(Define.Class_Renamed(Define.JUGYO(JJ).CRLT(0).intC).strName) = Trim(Define.Room(o).strName) Then
                            wkRoom = o
                            Exit For
                        End If
                    Next
                    If wkRoom = 0 And Define.JUGYO(JJ).CRLT(0).intC <= Define.gintRoom Then wkRoom = Define.JUGYO(JJ).CRLT(0).intC
                    Define.JUGYO(JJ).CRLT(0).intR = wkRoom
                Else
                    Define.JUGYO(JJ).CRLT(0).intC = iDe
                End If
            Case 2
                Define.JUGYO(JJ).CRLT(0).intR = iDe
            Case 3
                ' If the room is the old lesson's default room, it moves to the new lesson's
                ' default room, unless that default is 0. A room chosen independently of the
                ' lesson is kept.
                If Define.Lesson(Define.JUGYO(JJ).CRLT(0).intL).intRoom = Define.JUGYO(JJ).CRLT(0).intR Then
                    If Define.Lesson(iDe).intRoom <> 0 Then
                        Define.JUGYO(JJ).CRLT(0).intR = Define.Lesson(iDe).intRoom
                    End If
                End If
                Define.JUGYO(JJ).CRLT(0).intL = iDe
            Case 4
                Define.JUGYO(JJ).CRLT(0).intT = iDe
            Case Else
                Exit Sub
        End Select
        ' Snapshot after the change, restored after each removal so the availability check sees
        ' the new attributes.
        wkJ(2) = Define.tJYUGYOClones(Define.JUGYO(JJ))
        If Define.JUGYO(JJ).numMAX = 0 Then Exit Sub
        Define.JUGYO(JJ).J_PrepareForAI(JJ)
        For o = 1 To Define.JUGYO(JJ).numMAX
            Dim wkNM(Define.gintDay)() As AI2020.INMSet
            ' A fresh result grid is built for each slot: (gintDay+1) rows of (gintHour+1) cells,
            ' each a new INMSet(True), with hour 0 of each day marked by RType -1.
            wkNM = Array.ConvertAll(wkNM, Function(wkAR As AI2020.INMSet()) As AI2020.INMSet()
                                              Array.Resize(wkAR, Define.gintHour + 1)
                                              wkAR = Array.ConvertAll(wkAR, Function(chNH As AI2020.INMSet) As AI2020.INMSet
                                                                                Return New AI2020.INMSet(True)
                                                                            End Function)
                                              wkAR(0).RType = -1
                                              Return wkAR
                                          End Function)
            DD = Define.JUGYO(JJ).intDnum(o)
            HH = Define.JUGYO(JJ).intHnum(o)
            ' Only slots with non-negative day and hour are revisited; other slots are left
            ' exactly as they were.
            If DD >= 0 And HH >= 0 Then
                wkTeian.intSJ = 1
                wkTeian.intNum = JJ
                wkTeian.intKnum = o
                wkTeian.intJnum = o
                wkTeian.intLEN = 0
                ' The block length is the number of slots that share this slot's intJnum. With
                ' slot block numbers 1,1,2, slot 1 gets length 2.
                For m = 1 To Define.JUGYO(JJ).numMAX
                    If Define.JUGYO(JJ).intNKJH(m).intJnum = Define.JUGYO(JJ).intNKJH(o).intJnum Then wkTeian.intLEN = wkTeian.intLEN + 1
                Next
                wkTeian.intSDD = 0
                wkTeian.intSHH = 0
                wkTeian.intDDD = 0
                wkTeian.intDHH = 0
                ' Only the first slot of a block (intJnum = intKnum) that sits at hour 1 or later
                ' and fits before the last hour is lifted and rechecked. For example, at hour 5
                ' with length 2 and gintHour 6, the block ends at hour 6 and qualifies. Every
                ' other slot takes the follower branch below.
                If HH > 0 AndAlso wkTeian.intLEN + HH - 1 <= Define.gintHour AndAlso Define.JUGYO(JJ).intNKJH(o).intJnum = Define.JUGYO(JJ).intNKJH(o).intKnum Then
                    ' The old row 0 is restored so the removal clears exactly what was placed.
                    ' intHOPT below 19 uses the normal removal, and other values use sOutKakutei
                    ' in mode 2.
                    Define.JUGYO(JJ).CRLT(0) = wkJ(0).CRLT(0).Clones
                    Define.JUGYO(JJ).intDnum(o) = 0
                    Define.JUGYO(JJ).intHnum(o) = 0
                    If Define.JUGYO(JJ).intNKJH(o).intHOPT < 19 Then
                        AIgogo.sJOutTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, DD, HH)
                    Else
                        komaCHK.sOutKakutei(2, wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, DD, HH)
                    End If
                    ' The new attributes are put back and prepared again before fChkJ2020Next
                    ' fills wkNM for the lifted block.
                    Define.JUGYO(JJ).CRLT(0) = wkJ(2).CRLT(0).Clones
                    Define.JUGYO(JJ).J_PrepareForAI(JJ)
                    iChk = AI2020.fChkJ2020Next(wkTeian, wkNM)
                    ' bol ends up True only when flag 25 is set and no other flag from index 1 up
                    ' is set in the checked cell.
                    Dim bol As Boolean = wkNM(DD)(HH).BolAR(25)
                    For BIDX As Integer = 1 To wkNM(DD)(HH).BolAR.Length - 1
                        If BIDX <> 25 AndAlso wkNM(DD)(HH).BolAR(BIDX) Then
                            bol = False
                            Exit For
                        End If
                    Next
                    ' The Boolean comparisons convert to -1 when true, so the value is iDe plus 1
                    ' for each of gSPFlg and gSPFlg2 that equals 5. Because iDe is already
                    ' non-negative, this test fails only when iDe is 0 and neither flag is 5. When
                    ' it passes on a free, non-removable cell, the block goes back to the same
                    ' slot.
                    If wkNM(DD)(HH).RType = 0 AndAlso wkNM(DD)(HH).Canremove = 0 AndAlso CShort(CShort(iDe - (Define.gSPFlg = 5)) - (Define.gSPFlg2 = 5)) > 0 Then
                        If Define.JUGYO(JJ).intNKJH(o).intHOPT < 19 Then
                            AIgogo.sJSetTujyo(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, DD, HH, wkTeian.intKnum)
                        Else
                            AIgogo.sJSetKakutei(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, DD, HH)
                        End If
                        Define.JUGYO(JJ).intDnum(o) = DD
                        Define.JUGYO(JJ).intHnum(o) = HH
                    ElseIf Define.GintKAKUTEI_NoOverlap > 0 OrElse Not bol Then
                        Define.JUGYO(JJ).iOPT(DD, HH) = 1
                        If Define.JUGYO(JJ).intNKJH(o).intHOPT > 19 Then Define.JUGYO(JJ).intNKJH(o).intHOPT = Define.JUGYO(JJ).intNKJH(o).intHOPT - 10
                    End If
                    wkJ(2) = Define.tJYUGYOClones(Define.JUGYO(JJ))
                Else
                    x = HH + Define.JUGYO(JJ).intNKJH(o).intKnum - Define.JUGYO(JJ).intNKJH(o).intJnum
                    ' A non-head slot follows the slot before it: same day, next hour. If the head
                    ' was put back at day 2 hour 3, its follower becomes day 2 hour 4; if the head
                    ' was cleared to hour 0, the follower is cleared too. This relies on a block's
                    ' slots being stored in consecutive order with the head first.
                    If Define.JUGYO(JJ).intHnum(o - 1) > 0 AndAlso Not (Define.JUGYO(JJ).intNKJH(o).intJnum = Define.JUGYO(JJ).intNKJH(o).intKnum) Then
                        Define.JUGYO(JJ).intHnum(o) = Define.JUGYO(JJ).intHnum(o - 1) + 1
                        Define.JUGYO(JJ).intDnum(o) = Define.JUGYO(JJ).intDnum(o - 1)
                    Else
                        Define.JUGYO(JJ).intDnum(o) = 0
                        Define.JUGYO(JJ).intHnum(o) = 0
                        If Define.JUGYO(JJ).intNKJH(o).intHOPT > 19 Then Define.JUGYO(JJ).intNKJH(o).intHOPT = Define.JUGYO(JJ).intNKJH(o).intHOPT - 10
                    End If
                End If
            End If
        Next
        wkJ(2) = Define.tJYUGYOClones(Define.JUGYO(JJ))
        ' The grid-wide refresh runs once, after every slot has been handled.
        MainAndSub.sJSSETALL(False)
    End Sub

    ''' <summary>
    ''' Sentaku counterpart of sJchange that acts on row iJUN only. The changes from sJchange are
    ''' these: preparation runs before the slot-count check; removal always uses sJOutTujyo2; the
    ''' intHOPT thresholds are 39 instead of 19; and a follower slot copies only the hour from the
    ''' slot before it, not the day. Early exits match sJchange, except that preparation has already
    ''' run when the entry has no slots.
    ''' </summary>
    Friend Sub sSchange(SS As Integer, cCRLT As Integer, iSo As Integer, iDe As Integer, iJUN As Integer)
        Dim wkTeian As tblTEIAN
        Dim iChk As Integer
        Dim HH As Integer
        Dim m As Integer
        Dim o As Integer
        Dim DD As Integer
        Dim x As Integer
        Dim wkS(2) As Define2.TblAllJYUGYO
        Define2.InitTbGOUDO(wkS)
        If iSo = iDe Or iDe < 0 Or iSo < 0 Then Exit Sub
        wkS(0) = Define2.tblGoudoClones(Define.Sentaku(SS))
        Dim wkRoom As Integer
        Select Case cCRLT
            Case 1
                ' Room follows class when their names match, using the same lookup as sJchange:
                ' first by matching name, then by the same index if that many rooms exist,
                ' otherwise 0.
                If Trim(Define.Class_Renamed(Define.Sentaku(SS).CRLT(iJUN).intC).strName) = Trim(Define.Room(Define.Sentaku(SS).CRLT(iJUN).intR).strName) Then
                    Define.Sentaku(SS).CRLT(iJUN).intC = iDe
                    wkRoom = 0
                    For o = 1 To Define.gintRoom
                        If Trim(Define.Class_Renamed(Define.Sentaku(SS).CRLT(iJUN).intC).strName) = Trim(Define.Room(o).strName) Then
                            wkRoom = o
                            Exit For
                        End If
                    Next
                    If wkRoom = 0 And Define.Sentaku(SS).CRLT(iJUN).intC <= Define.gintRoom Then wkRoom = Define.Sentaku(SS).CRLT(iJUN).intC
                    Define.Sentaku(SS).CRLT(iJUN).intR = wkRoom
                Else
                    Define.Sentaku(SS).CRLT(iJUN).intC = iDe
                End If
            Case 2
                Define.Sentaku(SS).CRLT(iJUN).intR = iDe
            Case 3
                If Define.Lesson(Define.Sentaku(SS).CRLT(iJUN).intL).intRoom = Define.Sentaku(SS).CRLT(iJUN).intR Then
                    If Define.Lesson(iDe).intRoom <> 0 Then
                        Define.Sentaku(SS).CRLT(iJUN).intR = Define.Lesson(iDe).intRoom
                    End If
                End If
                Define.Sentaku(SS).CRLT(iJUN).intL = iDe
            Case 4
                Define.Sentaku(SS).CRLT(iJUN).intT = iDe
            Case Else
                Exit Sub
        End Select
        wkS(2) = Define2.tblGoudoClones(Define.Sentaku(SS))
        Define.Sentaku(SS).S_PrepareForAI(SS)
        If Define.Sentaku(SS).numMAX = 0 Then Exit Sub
        For o = 1 To Define.Sentaku(SS).numMAX
            Dim wkNM(Define.gintDay)() As AI2020.INMSet
            wkNM = Array.ConvertAll(wkNM, Function(wkAR As AI2020.INMSet()) As AI2020.INMSet()
                                              Array.Resize(wkAR, Define.gintHour + 1)
                                              wkAR = Array.ConvertAll(wkAR, Function(chNH As AI2020.INMSet) As AI2020.INMSet
                                                                                Return New AI2020.INMSet(True)
                                                                            End Function)
                                              wkAR(0).RType = -1
                                              Return wkAR
                                          End Function)
            DD = Define.Sentaku(SS).intDnum(o)
            HH = Define.Sentaku(SS).intHnum(o)
            If DD >= 0 And HH >= 0 Then
                wkTeian.intSJ = 2
                wkTeian.intNum = SS
                wkTeian.intKnum = o
                wkTeian.intJnum = o
                wkTeian.intLEN = 0
                For m = 1 To Define.Sentaku(SS).numMAX
                    If Define.Sentaku(SS).intNKJH(m).intJnum = Define.Sentaku(SS).intNKJH(o).intJnum Then wkTeian.intLEN = wkTeian.intLEN + 1
                Next
                wkTeian.intSDD = 0
                wkTeian.intSHH = 0
                wkTeian.intDDD = 0
                wkTeian.intDHH = 0
                If HH > 0 AndAlso wkTeian.intLEN + HH - 1 <= Define.gintHour AndAlso Define.Sentaku(SS).intNKJH(o).intJnum = Define.Sentaku(SS).intNKJH(o).intKnum Then
                    ' The old row iJUN is restored and prepared so the removal matches the
                    ' original placement; the new row is then restored and prepared before the
                    ' slot is cleared and checked.
                    Define.Sentaku(SS).CRLT(iJUN) = wkS(0).CRLT(iJUN).Clones
                    Define.Sentaku(SS).S_PrepareForAI(SS)
                    AIgogo.sJOutTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, DD, HH)
                    Define.Sentaku(SS).CRLT(iJUN) = wkS(2).CRLT(iJUN).Clones
                    Define.Sentaku(SS).S_PrepareForAI(SS)
                    Define.Sentaku(SS).intDnum(o) = 0
                    Define.Sentaku(SS).intHnum(o) = 0
                    iChk = AI2020.fChkS2020Next(wkTeian, wkNM)
                    Dim bol As Boolean = wkNM(DD)(HH).BolAR(25)
                    For BIDX As Integer = 1 To wkNM(DD)(HH).BolAR.Length - 1
                        If BIDX <> 25 AndAlso wkNM(DD)(HH).BolAR(BIDX) Then
                            bol = False
                            Exit For
                        End If
                    Next
                    ' Same threshold as in sJchange: iDe plus 1 for each special flag equal to 5
                    ' must be positive, and the cell must be free and non-removable. intHOPT below
                    ' 39 uses the normal setter; any other value uses the Kakutei setter.
                    If wkNM(DD)(HH).RType = 0 AndAlso wkNM(DD)(HH).Canremove = 0 AndAlso CShort(CShort(iDe - (Define.gSPFlg = 5)) - (Define.gSPFlg2 = 5)) > 0 Then
                        If Define.Sentaku(SS).intNKJH(o).intHOPT < 39 Then
                            AIgogo.sJSetTujyo2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, DD, HH)
                        Else
                            AIgogo.sJSetKakutei2(wkTeian.intNum, wkTeian.intJnum, wkTeian.intLEN, DD, HH)
                        End If
                        Define.Sentaku(SS).intDnum(o) = DD
                        Define.Sentaku(SS).intHnum(o) = HH
                    ElseIf Define.GintKAKUTEI_NoOverlap > 0 OrElse Not bol Then
                        Define.Sentaku(SS).iOPT(DD, HH) = 1
                        If Define.Sentaku(SS).intNKJH(o).intHOPT > 39 Then Define.Sentaku(SS).intNKJH(o).intHOPT = Define.Sentaku(SS).intNKJH(o).intHOPT - 10
                    End If
                    wkS(2) = Define2.tblGoudoClones(Define.Sentaku(SS))
                Else
                    x = HH + Define.Sentaku(SS).intNKJH(o).intKnum - Define.Sentaku(SS).intNKJH(o).intJnum
                    ' The follower takes the previous slot's hour + 1 but keeps its own day value,
                    ' unlike the JUGYO version.
                    If Define.Sentaku(SS).intHnum(o - 1) > 0 AndAlso Not (Define.Sentaku(SS).intNKJH(o).intJnum = Define.Sentaku(SS).intNKJH(o).intKnum) Then
                        Define.Sentaku(SS).intHnum(o) = Define.Sentaku(SS).intHnum(o - 1) + 1
                    Else
                        Define.Sentaku(SS).intDnum(o) = 0
                        Define.Sentaku(SS).intHnum(o) = 0
                        If Define.Sentaku(SS).intNKJH(o).intHOPT > 39 Then Define.Sentaku(SS).intNKJH(o).intHOPT = Define.Sentaku(SS).intNKJH(o).intHOPT - 10
                    End If
                End If
            End If
        Next
        wkS(2) = Define2.tblGoudoClones(Define.Sentaku(SS))
        ' Preparation runs once more so the entry's state reflects the final placements before the
        ' grid refresh.
        Define.Sentaku(SS).S_PrepareForAI(SS)
        MainAndSub.sJSSETALL(False)
    End Sub

    ''' <summary>
    ''' Applies the same attribute-change rules as sSchange to row iJUN of the table passed in,
    ''' changing only that table's row. Nothing is lifted, checked or re-placed on the grid, and no
    ''' refresh runs. An unknown cCRLT leaves the row unchanged.
    ''' </summary>
    Friend Sub sSchangeOnlyAdd(ByRef wkTblAll As Define2.TblAllJYUGYO, cCRLT As Integer, iSo As Integer, iDe As Integer, iJUN As Integer)
        Dim o As Integer
        Dim wkS(2) As Define2.TblAllJYUGYO
        Define2.InitTbGOUDO(wkS)
        If iSo = iDe Or iDe < 0 Or iSo < 0 Then Exit Sub
        wkS(0) = Define2.tblGoudoClones(wkTblAll)
        Select Case cCRLT
            Case 1
                If Trim(Define.Class_Renamed(wkTblAll.CRLT(iJUN).intC).strName) = Trim(Define.Room(wkTblAll.CRLT(iJUN).intR).strName) Then
                    wkTblAll.CRLT(iJUN).intC = iDe
                    Dim wkRoom As Integer = 0
                    For o = 1 To Define.gintRoom
                        If Trim(Define.Class_Renamed(wkTblAll.CRLT(iJUN).intC).strName) = Trim(Define.Room(o).strName) Then
                            wkRoom = o
                            Exit For
                        End If
                    Next
                    If wkRoom = 0 And wkTblAll.CRLT(iJUN).intC <= Define.gintRoom Then wkRoom = wkTblAll.CRLT(iJUN).intC
                    wkTblAll.CRLT(iJUN).intR = wkRoom
                Else
                    wkTblAll.CRLT(iJUN).intC = iDe
                End If
            Case 2
                wkTblAll.CRLT(iJUN).intR = iDe
            Case 3
                If Define.Lesson(wkTblAll.CRLT(iJUN).intL).intRoom = wkTblAll.CRLT(iJUN).intR Then
                    If Define.Lesson(iDe).intRoom <> 0 Then
                        wkTblAll.CRLT(iJUN).intR = Define.Lesson(iDe).intRoom
                    End If
                End If
                wkTblAll.CRLT(iJUN).intL = iDe
            Case 4
                wkTblAll.CRLT(iJUN).intT = iDe
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Appends a copy of wkTeian to TeNA with destination day i and hour j and the current TeAnnEDA
    ''' and TenaLEVEL stamps. The same value also overwrites TELVL(TenaLEVEL), so TELVL keeps the
    ''' latest proposal per level. wkTeian is passed by value, so the caller's copy keeps its old
    ''' fields.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.AggressiveInlining)>
    Friend Sub sTeianINC(wkTeian As tblTEIAN, i As Integer, j As Integer)
        TeNAMAX = TeNAMAX + 1
        ' Growth happens in steps of 200. Starting from TeNaDIM = 0, the first call sets TeNAMAX
        ' to 1 and TeNaDIM to 201, and grows TeNA to upper bound 202.
        If TeNaDIM <= TeNAMAX Then
            TeNaDIM = TeNAMAX + 200
            ReDim Preserve TeNA(TeNaDIM + 1)
        End If
        wkTeian.intDDD = i
        wkTeian.intDHH = j
        wkTeian.intEDABAN = TeAnnEDA
        wkTeian.intLeveL = TenaLEVEL
        TeNA(TeNAMAX) = wkTeian
        TELVL(TenaLEVEL) = wkTeian
    End Sub

    Friend Sub sTeianGO(ByRef Tteian As tblTEIAN, ByRef anAri As Define.tbl1416, ByRef ANN As Integer, ByRef ANN2 As Integer)
        ' Forwards to STeianGONext with False as the last argument; all four arguments pass
        ' through by reference.
        TENAOSINEXT.STeianGONext(Tteian, anAri, ANN, ANN2, False)
    End Sub

    ''' <summary>
    ''' Builds the two slot orders used when looking for places. TenaTBL1 lists the usable slots
    ''' with the smallest teacher-minus-class margin first, followed by every usable slot in
    ''' shuffled order. TenaTBL2 lists fixed hours per day first, with days ordered by how many
    ''' usable hours they have, followed by the remaining usable slots in shuffled order. A slot is
    ''' usable when Define.gintKihon.iNM holds 1 or 9 there.
    ''' </summary>
    Friend Sub TenaTBLMake()
        Dim HH As Integer
        Dim DD As Integer
        Dim wkSwap As Integer
        Dim DayCnt(20) As Integer
        Dim DayOrder(20) As Integer
        Dim rDD As Integer
        Dim ValidCnt As Integer
        Dim rHH As Integer
        Dim wkCnt(2) As Define.tbl1416
        wkCnt(0) = New Define.tbl1416(True)
        wkCnt(1) = New Define.tbl1416(True)
        wkCnt(2) = New Define.tbl1416(True)
        Dim MinVac As Integer
        Dim CC As Integer
        Dim TT As Integer
        Dim FirstCnt As Integer
        Dim TblCnt As Integer
        Dim wkJikan As tblJIKAN

        ' Counts usable hours per day. DayCnt and DayOrder hold 21 elements, so at most 20 days
        ' fit.
        For DD = 1 To Define.gintDay
            DayCnt(DD) = 0
            DayOrder(DD) = DD
            For HH = 1 To Define.gintHour
                If Define.gintKihon.iNM(DD, HH) = 1 Or Define.gintKihon.iNM(DD, HH) = 9 Then DayCnt(DD) = DayCnt(DD) + 1
            Next
        Next
        ' Bubble sort of days by descending usable-hour count; HH is reused as the day index. Days
        ' swap only when strictly smaller, so ties keep day order: counts 5, 6, 6 for days 1 to 3
        ' give the order 2, 3, 1.
        If Define.gintDay > 1 Then
            For DD = 1 To Define.gintDay - 1
                For HH = 1 To Define.gintDay - DD
                    If DayCnt(HH) < DayCnt(HH + 1) Then
                        wkSwap = DayCnt(HH)
                        DayCnt(HH) = DayCnt(HH + 1)
                        DayCnt(HH + 1) = wkSwap
                        wkSwap = DayOrder(HH)
                        DayOrder(HH) = DayOrder(HH + 1)
                        DayOrder(HH + 1) = wkSwap
                    End If
                Next
            Next
        End If
        TenaWK1.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))
        Tenawk2.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))
        ValidCnt = 0
        ReDim RndDHtbl(Define.gintDay, Define.gintHour)
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                RndDHtbl(DD, HH).DDx = DD
                RndDHtbl(DD, HH).HHx = HH
                If Define.gintKihon.iNM(DD, HH) = 1 Or Define.gintKihon.iNM(DD, HH) = 9 Then
                    ValidCnt = ValidCnt + 1
                Else
                    TenaWK1.iNM(DD, HH) = 0
                    Tenawk2.iNM(DD, HH) = 0
                End If
            Next
        Next
        ReDim TenaTBL1(Define.gintDay * Define.gintHour)
        ReDim TenaTBL2(Define.gintDay * Define.gintHour)
        Randomize()
        ' Int(Rnd * gintDay) lies between 0 and gintDay - 1, so the comparison below is always
        ' True (-1) and adds 1, giving a day from 1 to gintDay. For example, with 5 days a draw of
        ' 0.99 gives 4, then 5. The same holds for hours. Cells are swapped only when both are
        ' usable, so unusable cells keep their own coordinates.
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                rDD = CInt(Int(Rnd() * Define.gintDay))
                rDD = rDD - (rDD <> Define.gintDay)
                rHH = CInt(Int(Rnd() * Define.gintHour))
                rHH = rHH - (rHH <> Define.gintHour)
                If TenaWK1.iNM(DD, HH) > 0 And TenaWK1.iNM(rDD, rHH) > 0 Then
                    wkJikan = RndDHtbl(DD, HH)
                    RndDHtbl(DD, HH) = RndDHtbl(rDD, rHH)
                    RndDHtbl(rDD, rHH) = wkJikan
                End If
            Next
        Next
        ' For each slot, wkCnt(0) counts classes whose IntNumZero is 0 there. wkCnt(1) starts at
        ' the teacher count and below loses one for each teacher whose IntNumZero is above 0.
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                For CC = 1 To Define.gintClass
                    If Define2.InClass2020(CC).DDHH(DD)(HH).IntNumZero = 0 Then wkCnt(0).iNM(DD, HH) = wkCnt(0).iNM(DD, HH) + 1
                Next
                wkCnt(1).iNM(DD, HH) = Define.gintTeach
            Next
        Next
        MinVac = 9999
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                For TT = 1 To Define.gintTeach
                    If Define2.InTeach2020(TT).DDHH(DD)(HH).IntNumZero > 0 Then wkCnt(1).iNM(DD, HH) = wkCnt(1).iNM(DD, HH) - 1
                Next
                ' The margin is wkCnt(1) minus wkCnt(0). MinVac is the smallest margin over every
                ' slot, including slots that are not usable.
                wkCnt(2).iNM(DD, HH) = wkCnt(1).iNM(DD, HH) - wkCnt(0).iNM(DD, HH)
                If MinVac > wkCnt(2).iNM(DD, HH) Then MinVac = wkCnt(2).iNM(DD, HH)
            Next
        Next
        TblCnt = 0
        If Define.gintDay > 12 Then MessageBox.Show(mdi2020.Instance, "")
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                If Define.gintKihon.iNM(DD, HH) = 1 Or Define.gintKihon.iNM(DD, HH) = 9 Then
                    ' A slot joins the head of TenaTBL1 when its margin is at most MinVac + 2;
                    ' with MinVac 1, slots with margin 1, 2 or 3 are listed first in day/hour
                    ' order.
                    If MinVac + 3 > wkCnt(2).iNM(DD, HH) Then
                        TblCnt = TblCnt + 1
                        TenaTBL1(TblCnt).DDx = DD
                        TenaTBL1(TblCnt).HHx = HH
                    End If
                End If
            Next
        Next
        FirstCnt = TblCnt
        ' The array is enlarged by the head count so that appending every usable slot still fits;
        ' head slots therefore appear twice.
        ReDim Preserve TenaTBL1(Define.gintDay * Define.gintHour + TblCnt)
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                If TenaWK1.iNM(DD, HH) > 0 Then
                    TblCnt = TblCnt + 1
                    TenaTBL1(TblCnt) = RndDHtbl(DD, HH)
                End If
            Next
        Next
        ' The total count, head included, is stored in both fields of element 0.
        TenaTBL1(0).DDx = TblCnt
        TenaTBL1(0).HHx = TblCnt
        TblCnt = 0
        ' The fixed hours listed first for each day depend on Define.gintHiruyasumi: 3 gives hours
        ' 2, 1 and 4; 4 gives 3, 5 and 1; 5 gives 4, 1, 6, 2 and 3; other values give 5, 9, 1, 7,
        ' 3 and 11. Hours with a gintHour or Tenawk2 test are added only when they exist and are
        ' still usable; the others are added unconditionally. Each listed hour is zeroed in
        ' Tenawk2 so that it is not appended again later.
        Select Case Define.gintHiruyasumi
            Case 3
                For DD = 1 To Define.gintDay
                    rDD = DayOrder(DD)
                    If rDD > 12 Then MessageBox.Show(mdi2020.Instance, "")
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 2
                    Tenawk2.iNM(rDD, 2) = 0
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 1
                    Tenawk2.iNM(rDD, 1) = 0
                    If Define.gintHour >= 4 AndAlso Tenawk2.iNM(rDD, 4) > 0 Then
                        TblCnt = TblCnt + 1
                        TenaTBL2(TblCnt).DDx = rDD
                        TenaTBL2(TblCnt).HHx = 4
                        Tenawk2.iNM(rDD, 4) = 0
                    End If
                Next
            Case 4
                For DD = 1 To Define.gintDay
                    rDD = DayOrder(DD)
                    If rDD > 12 Then MessageBox.Show(mdi2020.Instance, "")
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 3
                    Tenawk2.iNM(rDD, 3) = 0
                    If Define.gintHour >= 5 AndAlso Tenawk2.iNM(rDD, 5) > 0 Then
                        TblCnt = TblCnt + 1
                        TenaTBL2(TblCnt).DDx = rDD
                        TenaTBL2(TblCnt).HHx = 5
                        Tenawk2.iNM(rDD, 5) = 0
                    End If
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 1
                    Tenawk2.iNM(rDD, 1) = 0
                Next
            Case 5
                For DD = 1 To Define.gintDay
                    rDD = DayOrder(DD)
                    If rDD > 12 Then MessageBox.Show(mdi2020.Instance, "")
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 4
                    Tenawk2.iNM(rDD, 4) = 0
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 1
                    Tenawk2.iNM(rDD, 1) = 0
                    If Define.gintHour >= 6 AndAlso Tenawk2.iNM(rDD, 6) > 0 Then
                        TblCnt = TblCnt + 1
                        TenaTBL2(TblCnt).DDx = rDD
                        TenaTBL2(TblCnt).HHx = 6
                        Tenawk2.iNM(rDD, 6) = 0
                    End If
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 2
                    Tenawk2.iNM(rDD, 2) = 0
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 3
                    Tenawk2.iNM(rDD, 3) = 0
                Next
            Case Else
                For DD = 1 To Define.gintDay
                    rDD = DayOrder(DD)
                    If rDD > 12 Then MessageBox.Show(mdi2020.Instance, "")
                    If Define.gintHour >= 5 AndAlso Tenawk2.iNM(rDD, 5) > 0 Then
                        TblCnt = TblCnt + 1
                        TenaTBL2(TblCnt).DDx = rDD
                        TenaTBL2(TblCnt).HHx = 5
                        Tenawk2.iNM(rDD, 5) = 0
                    End If
                    If Define.gintHour >= 9 AndAlso Tenawk2.iNM(rDD, 9) > 0 Then
                        TblCnt = TblCnt + 1
                        TenaTBL2(TblCnt).DDx = rDD
                        TenaTBL2(TblCnt).HHx = 9
                        Tenawk2.iNM(rDD, 9) = 0
                    End If
                    TblCnt = TblCnt + 1
                    TenaTBL2(TblCnt).DDx = rDD
                    TenaTBL2(TblCnt).HHx = 1
                    Tenawk2.iNM(rDD, 1) = 0
                    If Define.gintHour >= 7 AndAlso Tenawk2.iNM(rDD, 7) > 0 Then
                        TblCnt = TblCnt + 1
                        TenaTBL2(TblCnt).DDx = rDD
                        TenaTBL2(TblCnt).HHx = 7
                        Tenawk2.iNM(rDD, 7) = 0
                    End If
                    If Define.gintHour >= 3 AndAlso Tenawk2.iNM(rDD, 3) > 0 Then
                        TblCnt = TblCnt + 1
                        TenaTBL2(TblCnt).DDx = rDD
                        TenaTBL2(TblCnt).HHx = 3
                        Tenawk2.iNM(rDD, 3) = 0
                    End If
                    If Define.gintHour >= 11 AndAlso Tenawk2.iNM(rDD, 11) > 0 Then
                        TblCnt = TblCnt + 1
                        TenaTBL2(TblCnt).DDx = rDD
                        TenaTBL2(TblCnt).HHx = 11
                        Tenawk2.iNM(rDD, 11) = 0
                    End If
                Next
        End Select
        Randomize()
        ' Roughly 23% of positions from FirstCnt to TblCnt swap with a random earlier position
        ' above FirstCnt. FirstCnt still holds the head count from TenaTBL1, so it bounds this
        ' pass as well.
        For DD = FirstCnt To TblCnt
            If Rnd() > 0.77 Then
                HH = CInt(Int(Rnd() * TblCnt))
                If HH > FirstCnt Then
                    wkJikan = TenaTBL2(DD)
                    TenaTBL2(DD) = TenaTBL2(HH)
                    TenaTBL2(HH) = wkJikan
                End If
            End If
        Next
        ' RndDHtbl is reset to the identity mapping and reshuffled, this time only among cells
        ' still usable in Tenawk2, which excludes the fixed hours already listed.
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                RndDHtbl(DD, HH).DDx = DD
                RndDHtbl(DD, HH).HHx = HH
            Next
        Next
        Randomize()
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                rDD = CInt(Int(Rnd() * Define.gintDay))
                rDD = rDD - (rDD <> Define.gintDay)
                rHH = CInt(Int(Rnd() * Define.gintHour))
                rHH = rHH - (rHH <> Define.gintHour)
                If Tenawk2.iNM(DD, HH) > 0 And Tenawk2.iNM(rDD, rHH) > 0 Then
                    wkJikan = RndDHtbl(DD, HH)
                    RndDHtbl(DD, HH) = RndDHtbl(rDD, rHH)
                    RndDHtbl(rDD, rHH) = wkJikan
                End If
            Next
        Next
        For DD = 1 To Define.gintDay
            For HH = 1 To Define.gintHour
                If Tenawk2.iNM(DD, HH) > 0 Then
                    TblCnt = TblCnt + 1
                    ' Slots beyond gintDay * gintHour are not written, so the array is never
                    ' indexed past its end; TblCnt still counts them.
                    If TblCnt <= Define.gintDay * Define.gintHour Then TenaTBL2(TblCnt) = RndDHtbl(DD, HH)
                End If
            Next
        Next
        TenaTBL2(0).DDx = TblCnt
        TenaTBL2(0).HHx = TblCnt
    End Sub

    ''' <summary>
    ''' Variant of TenaTBLMake focused on one Sentaku entry. Classes and teachers are counted only
    ''' when they appear in the entry's rows 1 to intCRLTMAX. TenaTBL1's head becomes the usable
    ''' slots whose count of listed teachers with IntNumZero = 0 is within 2 of the minimum.
    ''' TenaTBL2 receives every usable slot in shuffled order, with no fixed hours first. When SS is
    ''' 0, the entry has no rows, or the teacher count is the same in every slot, TenaTBLMake runs
    ''' instead.
    ''' </summary>
    Friend Sub TenaTBLMakeS(ByRef SS As Integer)
        Dim HH As Integer
        Dim DD As Integer
        Dim wkSwap As Integer
        Dim DayCnt(20) As Integer
        Dim DayOrder(20) As Integer
        Dim rDD As Integer
        Dim ValidCnt As Integer
        Dim rHH As Integer
        Dim wkCnt(2) As Define.tbl1416
        wkCnt(0) = New Define.tbl1416(True)
        wkCnt(1) = New Define.tbl1416(True)
        wkCnt(2) = New Define.tbl1416(True)
        If SS = 0 Or Define.Sentaku(SS).intCRLTMAX = 0 Then
            TenaTBLMake()
        Else
            Dim MaxVac As Integer
            Dim TT As Integer
            Dim CC As Integer
            Dim MinVac As Integer
            Dim FirstCnt As Integer
            Dim CRIDX As Integer
            Dim TblCnt As Integer
            Dim wkJikan As tblJIKAN
            For DD = 1 To Define.gintDay
                DayCnt(DD) = 0
                DayOrder(DD) = DD
                For HH = 1 To Define.gintHour
                    If Define.gintKihon.iNM(DD, HH) = 1 Or Define.gintKihon.iNM(DD, HH) = 9 Then DayCnt(DD) = DayCnt(DD) + 1
                Next
            Next
            If Define.gintDay > 1 Then
                For DD = 1 To Define.gintDay - 1
                    For HH = 1 To Define.gintDay - DD
                        If DayCnt(HH) < DayCnt(HH + 1) Then
                            wkSwap = DayCnt(HH)
                            DayCnt(HH) = DayCnt(HH + 1)
                            DayCnt(HH + 1) = wkSwap
                            wkSwap = DayOrder(HH)
                            DayOrder(HH) = DayOrder(HH + 1)
                            DayOrder(HH + 1) = wkSwap
                        End If
                    Next
                Next
            End If
            TenaWK1.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))
            Tenawk2.iNM = CType(Define.gintKihon.iNM.Clone, Integer(,))
            ValidCnt = 0
            ReDim RndDHtbl(Define.gintDay, Define.gintHour)
            For DD = 1 To Define.gintDay
                For HH = 1 To Define.gintHour
                    RndDHtbl(DD, HH).DDx = DD
                    RndDHtbl(DD, HH).HHx = HH
                    If Define.gintKihon.iNM(DD, HH) = 1 Or Define.gintKihon.iNM(DD, HH) = 9 Then
                        ValidCnt = ValidCnt + 1
                    Else
                        TenaWK1.iNM(DD, HH) = 0
                        Tenawk2.iNM(DD, HH) = 0
                    End If
                Next
            Next
            ReDim TenaTBL1(Define.gintDay * Define.gintHour)
            ReDim TenaTBL2(Define.gintDay * Define.gintHour)
            Randomize()
            For DD = 1 To Define.gintDay
                For HH = 1 To Define.gintHour
                    rDD = CInt(Int(Rnd() * Define.gintDay))
                    rDD = rDD - (rDD <> Define.gintDay)
                    rHH = CInt(Int(Rnd() * Define.gintHour))
                    rHH = rHH - (rHH <> Define.gintHour)
                    If TenaWK1.iNM(DD, HH) > 0 And TenaWK1.iNM(rDD, rHH) > 0 Then
                        wkJikan = RndDHtbl(DD, HH)
                        RndDHtbl(DD, HH) = RndDHtbl(rDD, rHH)
                        RndDHtbl(rDD, rHH) = wkJikan
                    End If
                Next
            Next
            wkCnt(0) = New Define.tbl1416(True)
            wkCnt(1) = New Define.tbl1416(True)
            wkCnt(2) = New Define.tbl1416(True)
            For DD = 1 To Define.gintDay
                For HH = 1 To Define.gintHour
                    For CC = 1 To Define.gintClass
                        ' Exit For stops at the first matching row, so each class is counted at
                        ' most once per slot even when several rows name it.
                        For CRIDX = 1 To Define.Sentaku(SS).intCRLTMAX
                            If Define2.InClass2020(CC).DDHH(DD)(HH).IntNumZero = 0 And CC = Define.Sentaku(SS).CRLT(CRIDX).intC Then
                                wkCnt(0).iNM(DD, HH) = wkCnt(0).iNM(DD, HH) + 1
                                Exit For
                            End If
                        Next
                    Next
                Next
            Next
            MinVac = 9999
            MaxVac = 0
            For DD = 1 To Define.gintDay
                For HH = 1 To Define.gintHour
                    For TT = 1 To Define.gintTeach
                        For CRIDX = 1 To Define.Sentaku(SS).intCRLTMAX
                            ' Unlike TenaTBLMake, this counts upward: each teacher listed in the
                            ' entry's rows whose IntNumZero is 0 in the slot adds one.
                            If Define2.InTeach2020(TT).DDHH(DD)(HH).IntNumZero = 0 And TT = Define.Sentaku(SS).CRLT(CRIDX).intT Then
                                wkCnt(1).iNM(DD, HH) = wkCnt(1).iNM(DD, HH) + 1
                                Exit For
                            End If
                        Next
                    Next
                    If MinVac > wkCnt(1).iNM(DD, HH) Then MinVac = wkCnt(1).iNM(DD, HH)
                    If MaxVac < wkCnt(1).iNM(DD, HH) Then MaxVac = wkCnt(1).iNM(DD, HH)
                Next
            Next
            ' Equal minimum and maximum means the counts cannot rank slots, so the general tables
            ' are built instead.
            If MaxVac = MinVac Then
                TenaTBLMake()
            Else
                TblCnt = 0
                For DD = 1 To Define.gintDay
                    For HH = 1 To Define.gintHour
                        If Define.gintKihon.iNM(DD, HH) = 1 Or Define.gintKihon.iNM(DD, HH) = 9 Then
                            If MinVac + 3 > wkCnt(1).iNM(DD, HH) Then
                                TblCnt = TblCnt + 1
                                TenaTBL1(TblCnt).DDx = DD
                                TenaTBL1(TblCnt).HHx = HH
                            End If
                        End If
                    Next
                Next
                FirstCnt = TblCnt
                ReDim Preserve TenaTBL1(Define.gintDay * Define.gintHour + TblCnt)
                For DD = 1 To Define.gintDay
                    For HH = 1 To Define.gintHour
                        If TenaWK1.iNM(DD, HH) > 0 Then
                            TblCnt = TblCnt + 1
                            TenaTBL1(TblCnt) = RndDHtbl(DD, HH)
                        End If
                    Next
                Next
                TenaTBL1(0).DDx = TblCnt
                TenaTBL1(0).HHx = TblCnt
                TblCnt = 0
                Randomize()
                For DD = FirstCnt To TblCnt
                    If Rnd() > 0.77 Then
                        HH = CInt(Int(Rnd() * TblCnt))
                        If HH > FirstCnt Then
                            wkJikan = TenaTBL2(DD)
                            TenaTBL2(DD) = TenaTBL2(HH)
                            TenaTBL2(HH) = wkJikan
                        End If
                    End If
                Next
                For DD = 1 To Define.gintDay
                    For HH = 1 To Define.gintHour
                        RndDHtbl(DD, HH).DDx = DD
                        RndDHtbl(DD, HH).HHx = HH
                    Next
                Next
                Randomize()
                For DD = 1 To Define.gintDay
                    For HH = 1 To Define.gintHour
                        rDD = CInt(Int(Rnd() * Define.gintDay))
                        rDD = rDD - (rDD <> Define.gintDay)
                        rHH = CInt(Int(Rnd() * Define.gintHour))
                        rHH = rHH - (rHH <> Define.gintHour)
                        If Tenawk2.iNM(DD, HH) > 0 And Tenawk2.iNM(rDD, rHH) > 0 Then
                            wkJikan = RndDHtbl(DD, HH)
                            RndDHtbl(DD, HH) = RndDHtbl(rDD, rHH)
                            RndDHtbl(rDD, rHH) = wkJikan
                        End If
                    Next
                Next
                ' Tenawk2 has had no fixed hours removed in this variant, so every usable slot is
                ' appended here in shuffled order, capped at gintDay * gintHour entries.
                For DD = 1 To Define.gintDay
                    For HH = 1 To Define.gintHour
                        If Tenawk2.iNM(DD, HH) > 0 Then
                            TblCnt = TblCnt + 1
                            If TblCnt <= Define.gintDay * Define.gintHour Then TenaTBL2(TblCnt) = RndDHtbl(DD, HH)
                        End If
                    Next
                Next
                TenaTBL2(0).DDx = TblCnt
                TenaTBL2(0).HHx = TblCnt
            End If
        End If
    End Sub

    ''' <summary>
    ''' Working description of one slot or cell: day and hour, entry kind (sSJ 1 or 2) and index
    ''' (sJJ), block fields, the class, room, lesson and teacher numbers, and the Sentaku row in
    ''' JNO.
    ''' </summary>
    Friend Structure TenaDDS
        Dim sHH As Integer
        Dim sDD As Integer
        Dim sSJ As Integer
        Dim sJJ As Integer
        Dim sjNUM As Integer
        Dim sKnum As Integer
        Dim sLEN As Integer
        Dim sTC As Integer
        Dim sTT As Integer
        Dim sCC As Integer
        Dim sLL As Integer
        Dim sRR As Integer
        Dim sRk As Integer
        Dim sOPT As Integer
        Dim Shift As Integer
        Dim JNO As Integer
        Dim sCRLT As Integer
        Friend Function Clones() As TenaDDS
            Return CType(Me.MemberwiseClone, TenaDDS)
        End Function
        ''' <summary>
        ''' True when all four attribute numbers are 0; the other fields are ignored.
        ''' </summary>
        Friend Function CRLTisEmpty() As Boolean
            If sCC = 0 AndAlso sRR = 0 AndAlso sLL = 0 AndAlso sTT = 0 Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' True only for the state sTeTCRTClear leaves behind: no entry, no attributes, sRk of 0 or
        ''' 1, and sTC, sOPT, Shift and sCRLT all 0. Day, hour, kind and block fields are not
        ''' checked.
        ''' </summary>
        Friend Function IsCleared() As Boolean
            If sJJ = 0 AndAlso sCC = 0 AndAlso sTT = 0 AndAlso sRR = 0 _
            AndAlso sLL = 0 AndAlso (sRk = 1 OrElse sRk = 0) AndAlso (sTC = 0 AndAlso sOPT = 0 AndAlso Shift = 0) AndAlso sCRLT = 0 Then
                Return True
            Else
                Return False
            End If

        End Function
    End Structure

    ''' <summary>
    ''' A kind/number pair: kind 1 is class, 2 room, 3 lesson and 4 teacher, as CheckExists reads
    ''' them. Equality needs both parts to match.
    ''' </summary>
    Friend Structure TenaTBL
        Dim crltVkind As Integer
        Dim crltNumV As Integer
        Public Shared Operator =(ByVal left As TenaTBL, ByVal right As TenaTBL)
            Return left.crltNumV = right.crltNumV AndAlso left.crltVkind = right.crltVkind
        End Operator

        Public Shared Operator <>(ByVal left As TenaTBL, ByVal right As TenaTBL)
            Return left.crltNumV <> right.crltNumV OrElse left.crltVkind <> right.crltVkind
        End Operator

        Friend Function Clones() As TenaTBL
            Return CType(Me.MemberwiseClone, TenaTBL)
        End Function
        ''' <summary>
        ''' True when the number does not exceed the current count for its kind; for example, kind 2
        ''' with number 7 and 6 rooms gives False. There is no lower-bound check, and an unknown
        ''' kind gives False.
        ''' </summary>
        Friend Function CheckExists() As Boolean
            Select Case crltVkind
                Case 1
                    Return crltNumV <= Define.gintClass
                Case 2
                    Return crltNumV <= Define.gintRoom
                Case 3
                    Return crltNumV <= Define.gintLesson
                Case 4
                    Return crltNumV <= Define.gintTeach
                Case Else
                    Return False
            End Select

        End Function
    End Structure
    ''' <summary>
    ''' Sorts TenatblV_Kanren(1 to TenatblVCnt) by kind and then number, and compacts the list in
    ''' place. Adjacent duplicates are dropped, as are kinds whose Define.TenaVFLG flag is 0;
    ''' element 1 is always kept. For example, (2,3),(1,5),(2,3),(4,1) with the teacher flag 0
    ''' becomes (1,5),(2,3) with count 2. The array is then trimmed to upper bound TenatblVCnt + 1.
    ''' Lists with one element or none are left unchanged.
    ''' </summary>
    Friend Sub sTenatblV()
        If TenatblVCnt <= 1 Then Exit Sub
        Dim IDX As Integer
        Dim IDX2 As Integer
        Dim wkkind As Integer
        Dim wknAme As Integer
        Dim IDX3 As Integer
        For IDX = 1 To TenatblVCnt - 1
            ' Each pass bubbles from the end toward IDX, so after pass IDX the smallest remaining
            ' pair sits at IDX.
            For IDX2 = TenatblVCnt - 1 To IDX Step -1
                If TenatblV_Kanren(IDX2).crltVkind > TenatblV_Kanren(IDX2 + 1).crltVkind Then
                    wkkind = TenatblV_Kanren(IDX2).crltVkind
                    wknAme = TenatblV_Kanren(IDX2).crltNumV
                    TenatblV_Kanren(IDX2).crltVkind = TenatblV_Kanren(IDX2 + 1).crltVkind
                    TenatblV_Kanren(IDX2).crltNumV = TenatblV_Kanren(IDX2 + 1).crltNumV
                    TenatblV_Kanren(IDX2 + 1).crltVkind = wkkind
                    TenatblV_Kanren(IDX2 + 1).crltNumV = wknAme
                ElseIf TenatblV_Kanren(IDX2).crltVkind = TenatblV_Kanren(IDX2 + 1).crltVkind And TenatblV_Kanren(IDX2).crltNumV > TenatblV_Kanren(IDX2 + 1).crltNumV Then
                    wkkind = TenatblV_Kanren(IDX2).crltVkind
                    wknAme = TenatblV_Kanren(IDX2).crltNumV
                    TenatblV_Kanren(IDX2).crltVkind = TenatblV_Kanren(IDX2 + 1).crltVkind
                    TenatblV_Kanren(IDX2).crltNumV = TenatblV_Kanren(IDX2 + 1).crltNumV
                    TenatblV_Kanren(IDX2 + 1).crltVkind = wkkind
                    TenatblV_Kanren(IDX2 + 1).crltNumV = wknAme
                End If

            Next
        Next
        IDX3 = 1
        For IDX = 2 To TenatblVCnt
            ' The comparison uses the sorted neighbour at IDX - 1, not the last kept pair. Writes
            ' only go to positions at or below the current index, so that neighbour has not yet
            ' been overwritten.
            If TenatblV_Kanren(IDX - 1).crltVkind = TenatblV_Kanren(IDX).crltVkind And TenatblV_Kanren(IDX - 1).crltNumV = TenatblV_Kanren(IDX).crltNumV Then
            ElseIf TenatblV_Kanren(IDX).crltVkind = 1 And Define.TenaVFLGC = 0 Then
            ElseIf TenatblV_Kanren(IDX).crltVkind = 2 And Define.TenaVFLGR = 0 Then
            ElseIf TenatblV_Kanren(IDX).crltVkind = 3 And Define.TenaVFLGL = 0 Then
            ElseIf TenatblV_Kanren(IDX).crltVkind = 4 And Define.TenaVFLGT = 0 Then
            Else
                IDX3 = IDX3 + 1
                TenatblV_Kanren(IDX3).crltVkind = TenatblV_Kanren(IDX).crltVkind
                TenatblV_Kanren(IDX3).crltNumV = TenatblV_Kanren(IDX).crltNumV
            End If
        Next
        TenatblVCnt = IDX3
        ReDim Preserve TenatblV_Kanren(TenatblVCnt + 1)
    End Sub
    ''' <summary>
    ''' Resizes the related-pair array to upper bound ReCount, keeping the existing entries.
    ''' </summary>
    Friend Sub TenatblReDim(ReCount As Integer)
        ReDim Preserve TenatblV_Kanren(ReCount)
    End Sub

    Friend Sub sTeiOUT_Next(ByRef wkTeian As tblTEIAN, ByRef wkTeian2 As tblTEIAN, ByRef i As Integer, ByRef j As Integer)

    End Sub

    ''' <summary>
    ''' Sets intLEN to the number of the entry's slots whose intJnum equals the proposal's. intSJ 1
    ''' reads JUGYO; any other value reads Sentaku.
    ''' </summary>
    Friend Sub sTeiLenSet(ByRef wkTeian2 As tblTEIAN)
        Dim i As Integer
        wkTeian2.intLEN = 0
        If wkTeian2.intSJ = 1 Then
            For i = 1 To Define.JUGYO(wkTeian2.intNum).numMAX
                If Define.JUGYO(wkTeian2.intNum).intNKJH(i).intJnum = wkTeian2.intJnum Then
                    wkTeian2.intLEN = wkTeian2.intLEN + 1
                End If
            Next

        Else
            For i = 1 To Define.Sentaku(wkTeian2.intNum).numMAX
                If Define.Sentaku(wkTeian2.intNum).intNKJH(i).intJnum = wkTeian2.intJnum Then
                    wkTeian2.intLEN = wkTeian2.intLEN + 1
                End If
            Next

        End If

    End Sub
    ''' <summary>
    ''' Adds a teacher-substitution entry from the Define.Jisyu fields, in one of three ways chosen
    ''' by JisyuSJ. 0 creates a new one-slot JUGYO with a matching lesson; 1 lifts a JUGYO slot,
    ''' splits it off when the entry has more slots, and changes its teacher; any other value copies
    ''' a Sentaku row and gives the copy the slot and the new teacher. Every Jisyu field is reset
    ''' afterwards and the grid and forms are refreshed.
    ''' </summary>
    Friend Sub subMakeJisyu()

        ' The counters and the update flag change before any branch runs, including the branch
        ' that aborts at the 50-row limit.
        ItteModosi.TesuCNT = ItteModosi.TesuCNT + 1
        ItteModosi.ItteCount = ItteModosi.ItteCount + 1
        Define.gintUpdateFlg = 1

        Dim wkROOM As Integer
        If Define.JisyuSJ = 0 Then

            ItteModosi.sItteJ(0)

            Dim MyLesNum As Integer = 0
            For LesIDX As Integer = 1 To Define.gintLesson
                ' An existing lesson with either of the two fixed names is reused; the first match
                ' wins.
                If Trim(Define.Lesson(LesIDX).strName) = "補充" OrElse Trim(Define.Lesson(LesIDX).strName) = "自習監督" Then
                    MyLesNum = LesIDX
                    Exit For
                End If
            Next
            If MyLesNum = 0 Then
                Define.gintLesson = Define.gintLesson + 1
                MyLesNum = Define.gintLesson
                ' The lesson array and its per-lesson grid array grow together to upper bound
                ' gintLesson + 1, one past the last used index, and both are reinitialised before
                ' the new lesson is filled in.
                ReDim Preserve Define.Lesson(Define.gintLesson + 1)
                Define.InitTbLesson(Define.Lesson)
                ReDim Preserve Define2.InLesson2020(Define.gintLesson + 1)
                Define2.InitTbINand2(Define2.InLesson2020)
                Define.Lesson(Define.gintLesson) = Define.tLesClones(New Define.tblLesson(True))
                Define.Lesson(Define.gintLesson).strName = "自習監督"
                Define.Lesson(Define.gintLesson).strName1 = "自習"
                Define.Lesson(Define.gintLesson).strName2 = "自"
            End If

            Define.gintJyugyo = Define.gintJyugyo + 1
            ReDim Preserve Define.JUGYO(Define.gintJyugyo + 1)
            Define.InitTbJYUGYO(Define.JUGYO)
            ' The new entry has one slot, placed at JisyuDD/JisyuHH as its own one-slot block,
            ' with intHOPT 10.
            Define.JUGYO(Define.gintJyugyo).numMAX = 1
            Define.JUGYO(Define.gintJyugyo).intDnum(1) = Define.JisyuDD
            Define.JUGYO(Define.gintJyugyo).intHnum(1) = Define.JisyuHH
            Define.JUGYO(Define.gintJyugyo).intNKJH(1).intJnum = 1
            Define.JUGYO(Define.gintJyugyo).intNKJH(1).intKnum = 1
            Define.JUGYO(Define.gintJyugyo).intNKJH(1).intHOPT = 10


            Define.JUGYO(Define.gintJyugyo).CRLT(0).intC = Define.JisyuCC
            ' With no room given, the room whose name matches the class is used; failing that, the
            ' room with the class's index if that many rooms exist. JisyuRR may stay 0.
            If Define.JisyuRR = 0 Then
                For wkROOM = 1 To Define.gintRoom
                    If Trim(Define.Class_Renamed(Define.JUGYO(Define.gintJyugyo).CRLT(0).intC).strName) = Trim(Define.Room(wkROOM).strName) Then
                        Define.JisyuRR = wkROOM
                        Exit For
                    End If
                Next
                If Define.JisyuRR = 0 And Define.JUGYO(Define.gintJyugyo).CRLT(0).intC <= Define.gintRoom Then
                    Define.JisyuRR = Define.JUGYO(Define.gintJyugyo).CRLT(0).intC
                End If
            End If

            Define.JUGYO(Define.gintJyugyo).CRLT(0).intR = Define.JisyuRR
            Define.JUGYO(Define.gintJyugyo).CRLT(0).intL = MyLesNum
            Define.JUGYO(Define.gintJyugyo).CRLT(0).intT = Define.JisyuTTH
            Define.JUGYO(Define.gintJyugyo).strName = "補充"


        ElseIf Define.JisyuSJ = 1 Then
            ItteModosi.sItteJ(0)
            Dim JJ2 As Integer
            JJ2 = Define.JisyuJJ

            AIgogo.sJOutTujyo(Define.JisyuJJ, Define.JisyuJnum, wkROOM, Define.JisyuDD, Define.JisyuHH)
            ' A multi-slot entry has this slot split off by fJSplit; the split-off part is taken
            ' to be the last JUGYO, and it is the one whose teacher is changed. A single-slot
            ' entry is changed in place.
            If Define.JUGYO(Define.JisyuJJ).numMAX > 1 Then
                wkROOM = Define.JisyuJJ
                MainAndSub.fJSplit(wkROOM, Define.JisyuJnum)
                JJ2 = Define.gintJyugyo
            End If
            ' wkROOM is reused to pass cCRLT 4 (teacher) by reference to sJchange, which lifts and
            ' re-places the entry's slots under the new teacher.
            wkROOM = 4
            sJchange(JJ2, wkROOM, Define.JisyuTT, Define.JisyuTTH)
            Define.JUGYO(JJ2).strName = Trim("補:" & Define.JUGYO(Define.JisyuJJ).strName)
        Else
            ' A Sentaku entry keeps at most 50 rows. At the limit a message is shown, every Jisyu
            ' field is cleared, and the sub returns without refreshing anything.
            If Define.Sentaku(Define.JisyuJJ).intCRLTMAX >= 50 Then
                MessageBox.Show(mdi2020.Instance, "これ以上分割できません。処理を中断します", "分割可能数を超過しました", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Define.Sentaku(Define.JisyuJJ).intCRLTMAX = 50
                Define.JisyuTT = 0
                Define.JisyuCC = 0
                Define.JisyuLL = 0
                Define.JisyuRR = 0
                Define.JisyuSJ = 0
                Define.JisyuJNO = 0
                Define.JisyuJJ = 0
                Define.JisyuJnum = 0
                Define.JisyuKnum = 0
                Define.JisyuHOPT = 0
                Define.JisyuHH = 0
                Define.JisyuDD = 0
                Exit Sub
            Else
                ItteModosi.sItteS(Define.JisyuJJ)
            End If
            Dim i As Integer
            Define.Sentaku(Define.JisyuJJ).intCRLTMAX = Define.Sentaku(Define.JisyuJJ).intCRLTMAX + 1
            ' The new last row starts as a copy of row JisyuJNO, names included.
            Define.Sentaku(Define.JisyuJJ).CRLT(Define.Sentaku(Define.JisyuJJ).intCRLTMAX) = Define.Sentaku(Define.JisyuJJ).CRLT(Define.JisyuJNO).Clones
            Define.Sentaku(Define.JisyuJJ).JName(Define.Sentaku(Define.JisyuJJ).intCRLTMAX) = Define.Sentaku(Define.JisyuJJ).JName(Define.JisyuJNO)
            Define.Sentaku(Define.JisyuJJ).JName1(Define.Sentaku(Define.JisyuJJ).intCRLTMAX) = Define.Sentaku(Define.JisyuJJ).JName1(Define.JisyuJNO)
            Define.Sentaku(Define.JisyuJJ).JName2(Define.Sentaku(Define.JisyuJJ).intCRLTMAX) = Define.Sentaku(Define.JisyuJJ).JName2(Define.JisyuJNO)
            For i = 1 To Define.Sentaku(Define.JisyuJJ).numMAX
                ' Every slot mark in the new row is blanked. Then slot JisyuJnum is blanked in the
                ' source row and marked with "○" in the new row, so that slot moves from the old
                ' row to the copy.
                Mid(Define.Sentaku(Define.JisyuJJ).CRLT(Define.Sentaku(Define.JisyuJJ).intCRLTMAX).jFlg, i, 1) = "　"
            Next
            Mid(Define.Sentaku(Define.JisyuJJ).CRLT(Define.JisyuJNO).jFlg, Define.JisyuJnum, 1) = "　"
            Mid(Define.Sentaku(Define.JisyuJJ).CRLT(Define.Sentaku(Define.JisyuJJ).intCRLTMAX).jFlg, Define.JisyuJnum, 1) = "○"
            ' The teacher change applies to the new row only and lifts and re-places the entry's
            ' slots; nothing happens when JisyuTT equals JisyuTTH or either is negative.
            Call sSchange(Define.JisyuJJ, 4, Define.JisyuTT, Define.JisyuTTH, Define.Sentaku(Define.JisyuJJ).intCRLTMAX)

            Define.Sentaku(Define.JisyuJJ).JName(Define.Sentaku(Define.JisyuJJ).intCRLTMAX) = Trim("補:" & Define.Sentaku(Define.JisyuJJ).JName(Define.JisyuJNO))

        End If
        Define.JisyuTT = 0
        Define.JisyuCC = 0
        Define.JisyuLL = 0
        Define.JisyuRR = 0
        Define.JisyuSJ = 0
        Define.JisyuJNO = 0
        Define.JisyuJJ = 0
        Define.JisyuJnum = 0
        Define.JisyuKnum = 0
        Define.JisyuHOPT = 0
        Define.JisyuHH = 0
        Define.JisyuDD = 0
        ' The grid refresh and repaint run after the Jisyu fields are cleared; DoEvents then lets
        ' pending UI messages run.
        MainAndSub.sJSSETALL(False)
        MainAndSub.sfrmPaintALL()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Applies the moves in TeOSI, last entry first. A move whose source slot is set must pass
    ''' subRSel; otherwise it is skipped. For an accepted move, the block is removed at its source,
    ''' every slot of the block gets the destination day and hour, and the block is placed at the
    ''' destination if that slot is set. Kind 1 works on JUGYO and kind 2 on Sentaku; any other kind
    ''' is ignored.
    ''' </summary>
    Public Sub Osidasi_Operate()
        Dim i As Integer
        Dim J As Integer
        Dim tmpLight As Integer
        For i = TeOSIMAX To 1 Step -1
            'R選択処理
            Dim rselBool As Boolean = True
            If TeOSI(i).intSDD > 0 AndAlso TeOSI(i).intSHH > 0 Then
                rselBool = subRSel(i, TeOSI(i).intSDD, TeOSI(i).intSHH)
            End If


            If rselBool Then
                If TeOSI(i).intSJ = 1 Then
                    ItteModosi.sItteJ(TeOSI(i).intNum)
                    If TeOSI(i).intSDD > 0 AndAlso TeOSI(i).intSHH > 0 Then
                        ' intSHH is the hour of slot intKnum, so the block's first hour is intSHH
                        ' + intJnum - intKnum. For example, 4 + 2 - 3 gives 3.
                        tmpLight = TeOSI(i).intSHH + TeOSI(i).intJnum - TeOSI(i).intKnum
                        AIgogo.sJOutTujyo(TeOSI(i).intNum, TeOSI(i).intJnum, TeOSI(i).intLEN, TeOSI(i).intSDD, tmpLight)
                    End If
                    ' Each slot J gets hour intDHH + J - intKnum. With intDHH 5, intKnum 3,
                    ' intJnum 2 and length 2, slots 2 and 3 get hours 4 and 5.
                    For J = TeOSI(i).intJnum To TeOSI(i).intJnum + TeOSI(i).intLEN - 1
                        Define.JUGYO(TeOSI(i).intNum).intDnum(J) = TeOSI(i).intDDD
                        Define.JUGYO(TeOSI(i).intNum).intHnum(J) = TeOSI(i).intDHH + J - TeOSI(i).intKnum
                    Next
                    If TeOSI(i).intDDD > 0 AndAlso TeOSI(i).intDHH > 0 Then
                        tmpLight = TeOSI(i).intDHH + TeOSI(i).intJnum - TeOSI(i).intKnum
                        AIgogo.sJSetTujyo(TeOSI(i).intNum, TeOSI(i).intJnum, TeOSI(i).intLEN, TeOSI(i).intDDD, tmpLight, TeOSI(i).intKnum)
                    End If

                ElseIf TeOSI(i).intSJ = 2 Then
                    ItteModosi.sItteS(TeOSI(i).intNum)
                    If TeOSI(i).intSDD > 0 AndAlso TeOSI(i).intSHH > 0 Then
                        tmpLight = TeOSI(i).intSHH + TeOSI(i).intJnum - TeOSI(i).intKnum
                        AIgogo.sJOutTujyo2(TeOSI(i).intNum, TeOSI(i).intJnum, TeOSI(i).intLEN, TeOSI(i).intSDD, tmpLight)
                    End If
                    For J = TeOSI(i).intJnum To TeOSI(i).intJnum + TeOSI(i).intLEN - 1
                        Define.Sentaku(TeOSI(i).intNum).intDnum(J) = TeOSI(i).intDDD
                        Define.Sentaku(TeOSI(i).intNum).intHnum(J) = TeOSI(i).intDHH + J - TeOSI(i).intKnum
                    Next
                    If TeOSI(i).intDDD > 0 AndAlso TeOSI(i).intDHH > 0 Then
                        tmpLight = TeOSI(i).intDHH + TeOSI(i).intJnum - TeOSI(i).intKnum
                        AIgogo.sJSetTujyo2(TeOSI(i).intNum, TeOSI(i).intJnum, TeOSI(i).intLEN, TeOSI(i).intDDD, tmpLight)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks whether the entry TeOSI(iOSI) may be moved from room intRR at day DD, hour HH. It
    ''' returns False when the room index is invalid, when a room choice is required but no room is
    ''' set, or when occupancy plus the needed vacancy would exceed capacity. Otherwise it lists the
    ''' distinct blocks in that cell with intHOPT 10, 11, 30 or 31 in TeTable, and opens frmRSel
    ''' when more than one is found and a room choice applies.
    ''' </summary>
    Friend Function subRSel(ByRef iOSI As Integer, DD As Integer, HH As Integer) As Boolean
        ' With On Error Resume Next, any runtime error in the body is skipped and execution
        ' continues with the next statement; the function does not raise errors to its caller.
        On Error Resume Next
        Array.Clear(TeTable, 0, TeTable.Length)
        gintTeTableMAX = 0
        Dim IDX As Integer
        Dim IDX2 As Integer
        Dim IDX3 As Integer
        Dim Len3 As Integer
        Dim Len4 As Integer
        Dim wkJSS() As Short
        ReDim wkJSS(-1)

        ' intRSel above 1 with Define.gintIdoSel = 1 means a room choice applies, and that choice
        ' needs a room.
        If (TeOSI(iOSI).intRSel > 1 And Define.gintIdoSel = 1 AndAlso TeOSI(iOSI).intRR = 0) OrElse TeOSI(iOSI).intRR > Define.gintRoom Then
            Return False
        End If
        IDX = TeOSI(iOSI).intRR
        Dim neededVacancy As Short = 0
        If OsiDicDHRNeededVacancy IsNot Nothing AndAlso OsiDicDHRNeededVacancy.ContainsKey(IDX) _
            AndAlso OsiDicDHRNeededVacancy(IDX).TryGetValue(Tuple.Create(DD, HH), neededVacancy) Then

        Else
            neededVacancy = 0
        End If

        ' The check applies only when a room is set: occupancy 2 plus needed vacancy 1 against
        ' capacity 2 gives 3 > 2, so the move is refused.
        If TeOSI(iOSI).intRR > 0 AndAlso (Define2.InRoom2020(IDX).DDHH(DD)(HH).IntNumZero + neededVacancy) > Define.Room(IDX).intLEN Then Return False

        For IDX3 = 1 To Define2.InRoom2020(IDX).DDHH(DD)(HH).IntNumZero
            Select Case Define2.InRoom2020(IDX).DDHH(DD)(HH).IntNKJH_AR(IDX3).intHOPT
                ' Only these four intHOPT codes are collected; every other entry in the cell is
                ' skipped.
                Case 10, 30, 11, 31
                Case Else
                    Continue For
            End Select
            gintTeTableMAX = gintTeTableMAX + 1
            TeTable(gintTeTableMAX).intNum = Define2.InRoom2020(IDX).DDHH(DD)(HH).IntNKJH_AR(IDX3).intNum
            ' CInt(True) is -1, so codes above 29 give kind 2 (Sentaku) and codes 10 and 11 give
            ' kind 1 (JUGYO).
            TeTable(gintTeTableMAX).intSJ = 1 - CInt(Define2.InRoom2020(IDX).DDHH(DD)(HH).IntNKJH_AR(IDX3).intHOPT > 29)
            TeTable(gintTeTableMAX).intJnum = Define2.InRoom2020(IDX).DDHH(DD)(HH).IntNKJH_AR(IDX3).intJnum
            Len3 = 0
            ' A block already listed is taken back out by the decrement below, so each
            ' kind/entry/block appears once.
            If gintTeTableMAX > 1 Then
                For IDX2 = 1 To gintTeTableMAX - 1
                    If TeTable(IDX2).intSJ = TeTable(gintTeTableMAX).intSJ And TeTable(IDX2).intNum = TeTable(gintTeTableMAX).intNum And TeTable(IDX2).intJnum = TeTable(gintTeTableMAX).intJnum Then
                        Len3 = 1
                        Exit For
                    End If
                Next
            End If
            If Len3 = 0 Then
                TeTable(gintTeTableMAX).intKnum = Define2.InRoom2020(IDX).DDHH(DD)(HH).IntNKJH_AR(IDX3).intKnum
                TeTable(gintTeTableMAX).intLEN = 0
                Len4 = 0
                ' The block length counts the entry's slots with this intJnum; the source hour is
                ' the hour of the first such slot in slot order.
                If TeTable(gintTeTableMAX).intSJ = 1 Then
                    For IDX2 = 1 To Define.JUGYO(TeTable(gintTeTableMAX).intNum).numMAX
                        If Define.JUGYO(TeTable(gintTeTableMAX).intNum).intNKJH(IDX2).intJnum = TeTable(gintTeTableMAX).intJnum Then
                            If Len4 = 0 Then
                                Len4 = Define.JUGYO(TeTable(gintTeTableMAX).intNum).intHnum(IDX2)
                            End If
                            TeTable(gintTeTableMAX).intLEN = TeTable(gintTeTableMAX).intLEN + 1
                        End If
                    Next
                Else
                    For IDX2 = 1 To Define.Sentaku(TeTable(gintTeTableMAX).intNum).numMAX
                        If Define.Sentaku(TeTable(gintTeTableMAX).intNum).intNKJH(IDX2).intJnum = TeTable(gintTeTableMAX).intJnum Then
                            If Len4 = 0 Then
                                Len4 = Define.Sentaku(TeTable(gintTeTableMAX).intNum).intHnum(IDX2)
                            End If
                            TeTable(gintTeTableMAX).intLEN = TeTable(gintTeTableMAX).intLEN + 1
                        End If
                    Next
                End If

                TeTable(gintTeTableMAX).intSDD = DD
                TeTable(gintTeTableMAX).intSHH = Len4
                TeTable(gintTeTableMAX).intDDD = 0
                TeTable(gintTeTableMAX).intDHH = 0
                TeTable(gintTeTableMAX).intRSel = Define.Room(IDX).intLEN
                TeTable(gintTeTableMAX).intRR = IDX
            Else
                gintTeTableMAX = gintTeTableMAX - 1
            End If
        Next

        ' The dialog opens only when at least two distinct blocks share the cell and a room choice
        ' applies; gintiOSI is set first. The dialog's result is not read here.
        If gintTeTableMAX > 1 Then
            If TeOSI(iOSI).intRSel > 1 And Define.gintIdoSel = 1 Then


                gintiOSI = iOSI
                frmRSel.Instance.ShowDialog(mdi2020.Instance)


            End If
        End If

        ' Reached whenever none of the refusals above applied, whether or not the dialog was
        ' shown.
        Return True
    End Function

End Module
