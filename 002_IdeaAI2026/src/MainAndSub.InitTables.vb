' Resets the program's shared tables and loads saved user preferences into module-level globals in
' a single pass through subInitTBL. It first fills fixed lookup tables: weekday names, year
' labels, two colour tables and full-width letter labels. It then shrinks the class, room, lesson,
' teacher and lesson-slot arrays to minimal sizes and initializes each element. Next it reads
' window sizes, display flags, print options and OBI settings from the per-user settings store
' under the application name ideaAI2026T, writing some derived defaults back. It ends by building
' a custom cursor from an embedded icon. Several values depend on globals this sub only reads,
' such as gintDay, gintHour, gSPFlg, gSPFlg2, gstrCSVReg and gstrPrtReg, so these must hold their
' intended values before the call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module MainAndSub
    ''' <summary>
    ''' Runs under On Error Resume Next, so a statement that fails, such as converting a non-numeric
    ''' stored setting to a number, is skipped and its target keeps the value it had before; no
    ''' error reaches the caller. Every ReDim here runs without Preserve, so calling this sub again
    ''' discards any loaded class, room, lesson or teacher data.
    ''' </summary>
    Public Sub subInitTBL()
        ''< 0.この関数は何をする関数なの?
        ''< b/
        ''<基本表・表示テーブルなど、主だったテーブルを 初期設定する

        On Error Resume Next

        ' gintKihon is initialized here, well before the loop near the end reads gintKihon.iNM to
        ' number the periods, so that loop sees the table as this call leaves it.
        gintKihon.Initialize()
        gintMASK.Initialize()
        TenaWK1.Initialize()
        Tenawk2.Initialize()
        TenaARI.Initialize()
        prin.PBrush = System.Drawing.Brushes.Black

        ' The pen is built from the black brush assigned just above, so the brush must be set
        ' first; New Pen(Brush) gives a pen one unit wide.
        prin.PPen = New Pen(prin.PBrush)

        ' The seven weekday names are repeated over indexes 0 to 14, so an index of 7 or more
        ' gives the same day as that index minus 7. Example: index 9 gives 火曜日, the same as index
        ' 2.
        gstrYOUBI(0) = "日曜日"
        gstrYOUBI(1) = "月曜日"
        gstrYOUBI(2) = "火曜日"
        gstrYOUBI(3) = "水曜日"
        gstrYOUBI(4) = "木曜日"
        gstrYOUBI(5) = "金曜日"
        gstrYOUBI(6) = "土曜日"
        gstrYOUBI(7) = "日曜日"
        gstrYOUBI(8) = "月曜日"
        gstrYOUBI(9) = "火曜日"
        gstrYOUBI(10) = "水曜日"
        gstrYOUBI(11) = "木曜日"
        gstrYOUBI(12) = "金曜日"
        gstrYOUBI(13) = "土曜日"
        gstrYOUBI(14) = "日曜日"

        ' Index 0 is empty, so a zero year code shows no label; indexes 17 to 19 come after the 16
        ' entry rather than after 6, so the labels are not in numeric order past 16.
        gstrNEN(0) = ""
        gstrNEN(1) = "１年"
        gstrNEN(2) = "２年"
        gstrNEN(3) = "３年"
        gstrNEN(4) = "４年"
        gstrNEN(5) = "５年"
        gstrNEN(6) = "６年"
        gstrNEN(7) = "中１年"
        gstrNEN(8) = "中２年"
        gstrNEN(9) = "中３年"
        gstrNEN(10) = "高１年"
        gstrNEN(11) = "高２年"
        gstrNEN(12) = "高３年"
        gstrNEN(13) = "高４年"
        gstrNEN(14) = "短１年"
        gstrNEN(15) = "短２年"
        gstrNEN(16) = "ほか"
        gstrNEN(17) = "７年"
        gstrNEN(18) = "８年"
        gstrNEN(19) = "９年"
        ' glngNENColor runs parallel to gstrNEN, with one colour for each year index from 0 to 19.
        ' RGB packs red + green*256 + blue*65536, so RGB(0, 128, 255) = 0 + 32768 + 16711680 =
        ' 16744448; index 0 is 0, the same as RGB(0, 0, 0).
        glngNENColor(0) = 0
        glngNENColor(1) = RGB(0, 128, 255)
        glngNENColor(2) = RGB(255, 0, 128)
        glngNENColor(3) = RGB(0, 128, 0)
        glngNENColor(4) = RGB(128, 0, 255)
        glngNENColor(5) = RGB(255, 0, 0)
        glngNENColor(6) = RGB(0, 144, 16)
        glngNENColor(7) = RGB(0, 0, 255)
        glngNENColor(8) = RGB(192, 0, 192)
        glngNENColor(9) = RGB(0, 192, 192)
        glngNENColor(10) = RGB(128, 128, 0)
        glngNENColor(11) = RGB(0, 64, 0)
        glngNENColor(12) = RGB(192, 0, 64)
        glngNENColor(13) = RGB(0, 96, 16)
        glngNENColor(14) = RGB(255, 128, 0)
        glngNENColor(15) = RGB(0, 128, 0)
        glngNENColor(16) = RGB(128, 0, 0)
        glngNENColor(17) = RGB(0, 0, 255)
        glngNENColor(18) = RGB(192, 0, 192)
        glngNENColor(19) = RGB(0, 192, 192)


        ' General colour table with 33 entries, indexes 0 to 32. Its first entries match
        ' glngNENColor, but the two tables differ from index 6 on, so they cannot be used in place
        ' of each other.
        glngColorTBL(0) = 0
        glngColorTBL(1) = RGB(0, 128, 255)
        glngColorTBL(2) = RGB(255, 0, 128)
        glngColorTBL(3) = RGB(0, 128, 0)
        glngColorTBL(4) = RGB(128, 0, 255)
        glngColorTBL(5) = RGB(255, 0, 0)
        glngColorTBL(6) = RGB(0, 64, 16)
        glngColorTBL(7) = RGB(0, 0, 255)
        glngColorTBL(8) = RGB(192, 0, 192)
        glngColorTBL(9) = RGB(0, 192, 192)
        glngColorTBL(10) = RGB(128, 128, 0)
        glngColorTBL(11) = RGB(0, 64, 0)
        glngColorTBL(12) = RGB(192, 0, 48)
        glngColorTBL(13) = RGB(0, 96, 16)
        glngColorTBL(14) = RGB(255, 128, 0)
        glngColorTBL(15) = RGB(0, 128, 0)
        glngColorTBL(16) = RGB(128, 0, 0)
        glngColorTBL(17) = RGB(0, 64, 255)
        glngColorTBL(18) = RGB(255, 0, 64)
        glngColorTBL(19) = RGB(32, 64, 0)
        glngColorTBL(20) = RGB(64, 0, 255)
        glngColorTBL(21) = RGB(64, 0, 0)
        glngColorTBL(22) = RGB(0, 128, 32)
        glngColorTBL(23) = RGB(0, 0, 64)
        glngColorTBL(24) = RGB(64, 0, 64)
        glngColorTBL(25) = RGB(0, 64, 64)
        glngColorTBL(26) = RGB(64, 64, 0)
        glngColorTBL(27) = RGB(0, 32, 0)
        glngColorTBL(28) = RGB(192, 0, 32)
        glngColorTBL(29) = RGB(0, 16, 32)
        glngColorTBL(30) = RGB(255, 64, 0)
        glngColorTBL(31) = RGB(0, 32, 0)
        glngColorTBL(32) = RGB(32, 0, 0)

        ' The five school-type checks run in this order, and each later match overwrites an
        ' earlier one. If both SYOU and TYUU are stored as 1, GintGakkoFLG ends at 2; if none is
        ' 1, the flag keeps the value it had before the call. Each stored string is compared
        ' numerically with 1.
        If GetSetting("ideaAI2026T", "USER", "SYOU", 0) = 1 Then
            GintGakkoFLG = 1
        End If

        If GetSetting("ideaAI2026T", "USER", "TYUU", 0) = 1 Then
            GintGakkoFLG = 2
        End If

        If GetSetting("ideaAI2026T", "USER", "KOUK", 0) = 1 Then
            GintGakkoFLG = 3
        End If

        If GetSetting("ideaAI2026T", "USER", "TANK", 0) = 1 Then
            GintGakkoFLG = 4
        End If

        If GetSetting("ideaAI2026T", "USER", "DAIG", 0) = 1 Then
            GintGakkoFLG = 5
        End If


        gintClass = 0         'クラス情報の初期化

        popupDEF1.pC1416FLG = 0

        ' ReDim replaces the array with two fresh elements, indexes 0 and 1, before InitTbClass
        ' sets them up; element 0's three names are then blanked, alongside gintClass being reset
        ' to 0.
        ReDim Class_Renamed(1)
        Call InitTbClass(Class_Renamed)
        Class_Renamed(0).strName = ""
        Class_Renamed(0).strName1 = ""
        Class_Renamed(0).strName2 = ""

        gintLesson = 0      'クラス情報の初期化
        popupDEF1.pL1416FLG = 0

        ReDim Lesson(1)
        Call InitTbLesson(Lesson)
        Lesson(0).strName = ""
        Lesson(0).strName1 = ""
        Lesson(0).strName2 = ""

        gintRoom = 0        'クラス情報の初期化
        popupDEF1.pR1416FLG = 0

        ReDim Room(1)
        ' Room is set up by the same InitTbClass routine used for Class_Renamed. Its element 0
        ' then gets intLEN 20 when gSPFlg2 is positive and 1 otherwise, so gSPFlg2 must be set
        ' before this sub runs.
        Call InitTbClass(Room)
        Room(0).strName = ""
        Room(0).strName1 = ""
        Room(0).strName2 = ""
        If gSPFlg2 > 0 Then            '#1260
            Room(0).intLEN = 20
        Else
            Room(0).intLEN = 1
        End If

        gintTeach = 0       'クラス情報の初期化
        popupDEF1.pT1416FLG = 0

        ReDim Teach(1)
        Call InitTbTeach(Teach)
        Teach(0).strName = ""
        Teach(0).strName1 = ""
        Teach(0).strName2 = ""
        ' Same pattern as Room, but keyed on gSPFlg and giving 10 instead of 20.
        If gSPFlg > 0 Then            '#1260
            Teach(0).intLEN = 10
        Else
            Teach(0).intLEN = 1
        End If

        gintJyugyo = 0      'クラス情報の初期化

        ReDim JUGYO(1)
        Call InitTbJYUGYO(JUGYO)
        JUGYO(0).strName = ""
        JUGYO(0).strName1 = ""
        JUGYO(0).strName2 = ""

        gintSJyugyo = 0     'クラス情報の初期化

        ReDim Sentaku(1)
        Call InitTbGOUDO(Sentaku)
        Sentaku(0).strName = ""
        Sentaku(0).strName1 = ""
        Sentaku(0).strName2 = ""

        ' NOKORI gets two elements but no per-element setup here.
        ReDim NOKORI(1)

        ReDim InClass2020(1)
        ReDim InRoom2020(1)
        ReDim InLesson2020(1)
        ReDim InTeach2020(1)

        ReDim InClass2020(1)
        ReDim InRoom2020(1)
        ReDim InLesson2020(1)
        ReDim InTeach2020(1)

        Dim i As Integer

        ' ReDim leaves each new element at its default value, so slots 0 and 1 of each of these
        ' arrays are run through Initialize before other code uses them.
        For i = 0 To 1 Step 1
            InClass2020(i).Initialize()
            InRoom2020(i).Initialize()
            InLesson2020(i).Initialize()
            InTeach2020(i).Initialize()

            InClass2020(i).Initialize()
            InRoom2020(i).Initialize()
            InLesson2020(i).Initialize()
            InTeach2020(i).Initialize()
        Next i

        ReDim ItteK(10)
        ReDim ItteO(10)
        ReDim ItteC(10)
        ReDim ItteC1(10)

        ReDim ItteC1(10)
        ReDim ItteR(10)
        ReDim ItteR1(10)

        ReDim ItteR1(10)
        ReDim ItteL(10)
        ReDim ItteL1(10)

        ReDim ItteL1(10)
        ReDim ItteT(10)
        ReDim ItteT1(10)

        ReDim ItteT1(10)


        ReDim ItteJ(10)
        ReDim ItteS(10)

        ' Sets up slots 0 to 10 of each array in one pass. The bound 10 must match the ReDim
        ' bounds above; an index beyond an array would raise an error that On Error Resume Next
        ' silently skips, leaving that slot unset.
        For i = 0 To 10 Step 1
            ItteK(i).Initialize()
            ItteO(i).Initialize()

            ItteC(i).Initialize()
            ItteC1(i).Initialize()
            ItteR(i).Initialize()

            ItteR1(i).Initialize()
            ItteL(i).Initialize()
            ItteL1(i).Initialize()

            ItteT(i).Initialize()
            ItteT1(i).Initialize()
            ItteT1(i).Initialize()

            ItteJ(i).Initialize()
            ItteS(i).Initialize()
        Next i

        ' ItteJ is resized to 51 slots without Preserve, so the slots the previous loop set up are
        ' replaced, and this loop initializes all of 0 to 50.
        ReDim ItteJ(50)

        For i = 0 To 50 Step 1
            ItteJ(i).Initialize()
        Next i

        ' TenatblV_Kanren gets three elements, with no Initialize call on them here.
        ReDim TenatblV_Kanren(2)

        ' These limits are set independently of the array sizes just allocated (upper bounds 10
        ' and 50), so nothing here ties a MAX value to an array's current length.
        ItteKMAX = 50
        ItteOMAX = 50
        ItteCMAX = 400     'クラス行程テーブルの数の初期化
        ItteRMAX = 400      'クラス行程テーブルの数の初期化
        ItteLMAX = 400      '講座行程テーブルの数の初期化
        ItteTMAX = 600     '教師行程テーブルの数の初期化
        ItteSMAX = 500      '講座行程テーブルの数の初期化
        ItteJMAX = 2500     '授業行程テーブルの数の初期化

        ' Indexes 1 to 26 give the full-width letters Ａ to Ｚ, and index 0 also gives Ｚ, so 0 and
        ' 26 map to the same letter.
        gstrNumABC(0) = "Ｚ"
        gstrNumABC(1) = "Ａ"
        gstrNumABC(2) = "Ｂ"
        gstrNumABC(3) = "Ｃ"
        gstrNumABC(4) = "Ｄ"
        gstrNumABC(5) = "Ｅ"
        gstrNumABC(6) = "Ｆ"
        gstrNumABC(7) = "Ｇ"
        gstrNumABC(8) = "Ｈ"
        gstrNumABC(9) = "Ｉ"
        gstrNumABC(10) = "Ｊ"
        gstrNumABC(11) = "Ｋ"
        gstrNumABC(12) = "Ｌ"
        gstrNumABC(13) = "Ｍ"
        gstrNumABC(14) = "Ｎ"
        gstrNumABC(15) = "Ｏ"
        gstrNumABC(16) = "Ｐ"
        gstrNumABC(17) = "Ｑ"
        gstrNumABC(18) = "Ｒ"
        gstrNumABC(19) = "Ｓ"
        gstrNumABC(20) = "Ｔ"
        gstrNumABC(21) = "Ｕ"
        gstrNumABC(22) = "Ｖ"
        gstrNumABC(23) = "Ｗ"
        gstrNumABC(24) = "Ｘ"
        gstrNumABC(25) = "Ｙ"
        gstrNumABC(26) = "Ｚ"

        ' Clearing these means a repeated call also drops any in-progress or interrupted state
        ' recorded in them.
        gflgDO = 0      '自動組合せ中フラグ
        gintCHUDAN = 0  '自動組合せ中断フラグ
        gintUpdateFlg = 0   'アップデートする時=1
        TenaFLG = 1         '右矢動作 1=普通 2=イレギュラー

        ' Window positions and sizes come from the SIZE section. A missing key yields the default
        ' 0, and the returned string is converted to the variable's numeric type because Option
        ' Strict is off.
        ViewXpC = GetSetting("ideaAI2026T", "SIZE", "ViewXpC", 0)
        ViewXFC = GetSetting("ideaAI2026T", "SIZE", "ViewXFC", 0)
        ViewXpC2 = GetSetting("ideaAI2026T", "SIZE", "ViewXpC2", 0)
        ViewXFC2 = GetSetting("ideaAI2026T", "SIZE", "ViewXFC2", 0)


        ViewXpR = GetSetting("ideaAI2026T", "SIZE", "ViewXpR", 0)
        ViewXFR = GetSetting("ideaAI2026T", "SIZE", "ViewXFR", 0)
        ViewXpL = GetSetting("ideaAI2026T", "SIZE", "ViewXpL", 0)
        ViewXFL = GetSetting("ideaAI2026T", "SIZE", "ViewXFL", 0)
        ViewXpT = GetSetting("ideaAI2026T", "SIZE", "ViewXpT", 0)
        ViewXFT = GetSetting("ideaAI2026T", "SIZE", "ViewXFT", 0)

        ViewXpT2 = GetSetting("ideaAI2026T", "SIZE", "ViewXpT2", 0)
        ViewXFT2 = GetSetting("ideaAI2026T", "SIZE", "ViewXFT2", 0)
        ' Falls back to ViewXFT, so ViewXFT must be read before this line.
        ViewXFT3 = GetSetting("ideaAI2026T", "SIZE", "ViewXFT3", ViewXFT)

        ViewXpL2 = GetSetting("ideaAI2026T", "SIZE", "ViewXpL2", 0)
        ViewYpL2 = GetSetting("ideaAI2026T", "SIZE", "ViewYpL2", 0)
        ViewXFL2 = GetSetting("ideaAI2026T", "SIZE", "ViewXFL2", 0)
        ViewYFL2 = GetSetting("ideaAI2026T", "SIZE", "ViewYFL2", 0)

        ViewXpR2 = GetSetting("ideaAI2026T", "SIZE", "ViewXpR2", 0)
        ViewYpR2 = GetSetting("ideaAI2026T", "SIZE", "ViewYpR2", 0)
        ViewXFR2 = GetSetting("ideaAI2026T", "SIZE", "ViewXFR2", 0)
        ViewYFR2 = GetSetting("ideaAI2026T", "SIZE", "ViewYFR2", 0)

        ' Reached only when the result is still 0, that is, when 0 is stored under ViewXFT3 or
        ' ViewXFT itself is 0; the copied value is then saved so later reads find it. Example: a
        ' missing key with ViewXFT at 0 gives 0 here, and 0 is then stored.
        If ViewXFT3 = 0 Then
            ViewXFT3 = ViewXFT
            SaveSetting("ideaAI2026T", "SIZE", "ViewXFT3", ViewXFT)
        End If

        ViewXpTK = GetSetting("ideaAI2026T", "SIZE", "ViewXpTK", 0)
        ViewXFTK = GetSetting("ideaAI2026T", "SIZE", "ViewXFTK", 0)


        ' The variable ViewXpTV is read from the key ViewXpTV3, with its own current value as the
        ' default, while ViewXpT3V below is read from the key ViewXpTV. Keep this crossing in mind
        ' when renaming either key.
        ViewXpTV = GetSetting("ideaAI2026T", "SIZE", "ViewXpTV3", ViewXpTV)

        ViewXFTV = GetSetting("ideaAI2026T", "SIZE", "ViewXFTV3", ViewXFTV)

        ' The default scales with gintDay. Example: with gintDay = 5 and no stored keys, ViewXpT3V
        ' is 1000, so the check below sets ViewXpTV to 1000 and saves it under ViewXpTV3. This
        ' line must stay before that check, which copies its result.
        ViewXpT3V = GetSetting("ideaAI2026T", "SIZE", "ViewXpTV", gintDay * 200)
        If ViewXpTV = 0 Then
            ViewXpTV = ViewXpT3V
            SaveSetting("ideaAI2026T", "SIZE", "ViewXpTV3", ViewXpTV)
        End If
        ' When ViewXFTV is 0, it is reloaded from the key ViewXFTV and copied to ViewXFTV3, so
        ' both keys hold the same value afterwards.
        If ViewXFTV = 0 Then
            ViewXFTV = GetSetting("ideaAI2026T", "SIZE", "ViewXFTV", 0)
            SaveSetting("ideaAI2026T", "SIZE", "ViewXFTV3", ViewXFTV)
        End If
        ' Covers a stored 0 under ViewXpTV or a gintDay of 0; with gintDay at 0 the value stays 0
        ' and 0 is saved.
        If ViewXpT3V = 0 Then
            ViewXpT3V = gintDay * 200
            SaveSetting("ideaAI2026T", "SIZE", "ViewXpTV", gintDay * 200)
        End If
        ViewXFT3V = GetSetting("ideaAI2026T", "SIZE", "ViewXFTV", 0)
        ViewXpV = GetSetting("ideaAI2026T", "SIZE", "ViewXpV", 0)
        ViewXFV = GetSetting("ideaAI2026T", "SIZE", "ViewXFV", 0)
        ViewXpVT = GetSetting("ideaAI2026T", "SIZE", "ViewXpVT", 0)
        ViewXFVT = GetSetting("ideaAI2026T", "SIZE", "ViewXFVT", 0)
        ViewXpS = GetSetting("ideaAI2026T", "SIZE", "ViewXpS", 0)
        ViewXFS = GetSetting("ideaAI2026T", "SIZE", "ViewXFS", 0)

        ViewYpC = GetSetting("ideaAI2026T", "SIZE", "ViewYpC", 0)
        ViewYFC = GetSetting("ideaAI2026T", "SIZE", "ViewYFC", 0)
        ViewYpC2 = GetSetting("ideaAI2026T", "SIZE", "ViewYpC2", 0)
        ViewYFC2 = GetSetting("ideaAI2026T", "SIZE", "ViewYFC2", 0)


        ViewYpR = GetSetting("ideaAI2026T", "SIZE", "ViewYpR", 0)
        ViewYFR = GetSetting("ideaAI2026T", "SIZE", "ViewYFR", 0)
        ViewYpL = GetSetting("ideaAI2026T", "SIZE", "ViewYpL", 0)
        ViewYFL = GetSetting("ideaAI2026T", "SIZE", "ViewYFL", 0)
        ViewYpT = GetSetting("ideaAI2026T", "SIZE", "ViewYpT", 0)
        ViewYFT = GetSetting("ideaAI2026T", "SIZE", "ViewYFT", 0)

        ViewYpT2 = GetSetting("ideaAI2026T", "SIZE", "ViewYpT2", 0)
        ViewYFT2 = GetSetting("ideaAI2026T", "SIZE", "ViewYFT2", 0)

        ' Same fallback pattern as ViewXFT3: a zero result is replaced by the base value and
        ' written back under the T3 key.
        ViewYpT3 = GetSetting("ideaAI2026T", "SIZE", "ViewYpT3", ViewYpT)
        ViewYFT3 = GetSetting("ideaAI2026T", "SIZE", "ViewYFT3", ViewYFT)

        If ViewYpT3 = 0 Then
            ViewYpT3 = ViewYpT
            SaveSetting("ideaAI2026T", "SIZE", "ViewYpT3", ViewYpT)
        End If
        If ViewYFT3 = 0 Then
            ViewYFT3 = ViewYFT
            SaveSetting("ideaAI2026T", "SIZE", "ViewYFT3", ViewYFT)
        End If

        ViewYpTK = GetSetting("ideaAI2026T", "SIZE", "ViewYpTK", 0)
        ViewYFTK = GetSetting("ideaAI2026T", "SIZE", "ViewYFTK", 0)

        ViewYpTV = GetSetting("ideaAI2026T", "SIZE", "ViewYpTV", 0)
        ViewYFTV = GetSetting("ideaAI2026T", "SIZE", "ViewYFTV", 0)

        ' Unlike the X side, these keys match their variable names: ViewYpT3V is read from key
        ' ViewYpT3V and defaults to ViewYpTV.
        ViewYpT3V = GetSetting("ideaAI2026T", "SIZE", "ViewYpT3V", ViewYpTV)
        ViewYFT3V = GetSetting("ideaAI2026T", "SIZE", "ViewYFT3V", ViewYFTV)

        If ViewYpT3V = 0 Then
            ViewYpT3V = ViewYpTV
            SaveSetting("ideaAI2026T", "SIZE", "ViewYpT3V", ViewYpTV)
        End If
        If ViewYFT3V = 0 Then
            ViewYFT3V = ViewYFTV
            SaveSetting("ideaAI2026T", "SIZE", "ViewYFT3V", ViewYFTV)
        End If

        ViewYpV = GetSetting("ideaAI2026T", "SIZE", "ViewYpV", 0)
        ViewYFV = GetSetting("ideaAI2026T", "SIZE", "ViewYFV", 0)
        ViewYpVT = GetSetting("ideaAI2026T", "SIZE", "ViewYpVT", 0)
        ViewYFVT = GetSetting("ideaAI2026T", "SIZE", "ViewYFVT", 0)
        ViewYpS = GetSetting("ideaAI2026T", "SIZE", "ViewYpS", 0)
        ViewYFS = GetSetting("ideaAI2026T", "SIZE", "ViewYFS", 0)

        ViewSXPic = GetSetting("ideaAI2026T", "SIZE", "ViewSXPic", 3980)    '       画面の大きさ ｘ軸
        ViewSYPic = GetSetting("ideaAI2026T", "SIZE", "ViewSYPic", 2720)    '       画面の大きさ ｙ軸
        ViewNFont = GetSetting("ideaAI2026T", "SIZE", "ViewNFont", 6)       '       ＮＡＭＥのフォントサイズ

        SViewFLG = GetSetting("ideaAI2026T", "OPTION", "SVIEWFLG", 0)        'Default Setting for Check ShingenViewMenyu
        gintFontRatio = GetSetting("ideaAI2026T", "SIZE", "FontRatio", 10) 'Default Setting for Compress
        gintFontRatiov2 = GetSetting("ideaAI2026T", "SIZE", "FontRatiov2", 10)
        gintFontRatiov3 = GetSetting("ideaAI2026T", "SIZE", "FontRatiov3", 10)
        ' The four MojFLG flags are always reset to 0 and are not read from the settings, whereas
        ' the RyakFLG flags below are restored from stored values.
        MojFLGC = 0 'Default Setting for MojisuFlag
        MojFLGR = 0 'Default Setting for MojisuFlag
        MojFLGL = 0 'Default Setting for MojisuFlag
        MojFLGT = 0 'Default Setting for MojisuFlag

        RyakFLGC = GetSetting("ideaAI2026T", "SIZE", "RyakFLGC", 0)            '#1184 Read Registry for Class Ryaku
        RyakFLGR = GetSetting("ideaAI2026T", "SIZE", "RyakFLGR", 0)            '#1184 Read Registry for Room Ryaku
        RyakFLGL = GetSetting("ideaAI2026T", "SIZE", "RyakFLGL", 0)            '#1184 Read Registry for Lesson Ryaku
        RyakFLGT = GetSetting("ideaAI2026T", "SIZE", "RyakFLGT", 0)            '#1184 Read Registry for Teach Ryaku

        ' Each check flag defaults to the string "1" and is converted on assignment, so a missing
        ' key gives 1.
        F_CRLT_LimitDHCRLT.intC = GetSetting("ideaAI2026T", "RemoveFromDH", "checkC", "1")
        F_CRLT_LimitDHCRLT.intR = GetSetting("ideaAI2026T", "RemoveFromDH", "checkR", "1")
        F_CRLT_LimitDHCRLT.intL = GetSetting("ideaAI2026T", "RemoveFromDH", "checkL", "1")
        F_CRLT_LimitDHCRLT.intT = GetSetting("ideaAI2026T", "RemoveFromDH", "checkT", "1")

        ' Only a stored "0" or a missing key gives 0; any other stored text gives 1.
        If GetSetting("ideaAI2026T", "RemoveFromDH", "checkRemAll", "0") = "0" Then
            F_Bol_LimitAll = 0
        Else
            F_Bol_LimitAll = 1
        End If

        ' Only a stored "2" selects type 2; a missing key or any other value falls back to 1.
        If GetSetting("ideaAI2026T", "RemoveFromDH", "kindofDH", "1") = "2" Then
            F_Int_LimitDHType = 2
        Else
            F_Int_LimitDHType = 1
        End If
        '修正キャンセル時の注意書き表示設定
        F_Int_LimitAlwaysViewUI = GetSetting("ideaAI2026T", "RemoveFromDH", "AlwaysViewUI", 1)

        GstrNameOfHelpP = GetSetting("ideaAI2026T", "USER", "NameOfHelp", "")

        popCINDEX = 0
        popRINDEX = 0
        popLINDEX = 0
        popTINDEX = 0
        popJINDEX = 0
        popSINDEX = 0
        popSAINDEX = 0
        popSENNO = 0

        cutCFLG = 0
        cutRFLG = 0
        cutLFLG = 0
        cutTFLG = 0
        cutJFLG = 0
        cutSFLG = 0
        cutSAFLG = 0

        gintNOKORISJ = -1

        '印刷部分、エラー、終了メッセージ設定
        prin.printErr = "印刷の際にプリンタでエラーが発生しました。エラーを解除してから再試行してください"
        prin.printEnd = "ファイルへの出力が終了しました"
        prin.printErr2 = "ファイルの処理でエラーが発生しました。出力を中止します"
        '新しいキー設定を追加
        prin.gintGakujiOpt(0).iNum = 0
        ' Reads option positions for keys "1" to "18" in the section "GAKUJI" plus gstrCSVReg;
        ' Trim(i) turns the loop number into the key text. A positive stored value enables the
        ' slot and adds 1 to the count kept in element 0's iNum, while anything else clears both
        ' the flag and the position. Example: if only keys 1=1 and 3=2 are stored, iNum is 2 and
        ' slots 1 and 3 are enabled.
        For i = 1 To 18
            prin.gintGakujiOpt(i).iJUN = GetSetting("ideaAI2026T", "GAKUJI" & gstrCSVReg, Trim(i), 0)    'REG 対応
            If prin.gintGakujiOpt(i).iJUN > 0 Then
                prin.gintGakujiOpt(i).FLG = 1
                prin.gintGakujiOpt(0).iNum = prin.gintGakujiOpt(0).iNum + 1
            Else
                prin.gintGakujiOpt(i).FLG = 0
                prin.gintGakujiOpt(i).iJUN = 0
            End If

        Next i

        ' When no slot is enabled, seven defaults are applied: slots 1 and 3 to 8 get positions 1
        ' to 7, slot 2 is left off, and iNum is set to 7 to match.
        If prin.gintGakujiOpt(0).iNum = 0 Then
            '#1346
            prin.gintGakujiOpt(0).iNum = 7
            prin.gintGakujiOpt(1).iJUN = 1
            prin.gintGakujiOpt(1).FLG = 1
            prin.gintGakujiOpt(3).iJUN = 2
            prin.gintGakujiOpt(3).FLG = 1
            prin.gintGakujiOpt(4).iJUN = 3
            prin.gintGakujiOpt(4).FLG = 1
            prin.gintGakujiOpt(5).iJUN = 4
            prin.gintGakujiOpt(5).FLG = 1
            prin.gintGakujiOpt(6).iJUN = 5
            prin.gintGakujiOpt(6).FLG = 1
            prin.gintGakujiOpt(7).iJUN = 6
            prin.gintGakujiOpt(7).FLG = 1
            prin.gintGakujiOpt(8).iJUN = 7
            prin.gintGakujiOpt(8).FLG = 1

        End If

        ' Element 0 acts as a header rather than an option: its iNum holds the count, and its FLG
        ' is loaded separately from the RENZOKU key.
        prin.gintGakujiOpt(0).FLG = GetSetting("ideaAI2026T", "GAKUJI" & gstrCSVReg, "RENZOKU", 0)

        ' Nested GetSetting gives a two-level fallback: the HTML section value if present,
        ' otherwise the Print section value for the current gstrPrtReg, otherwise 0. The inner
        ' lookup runs every time because it is an argument.
        gintFRAME = GetSetting("ideaAI2026T", "HTML", "FRAME", GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "FRAME", 0))     '#1618
        prin.gintSenflg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Senflg", 0)
        prin.gintSenClsflg = GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "SenClsflg", 0)
        prin.gintHSenflg = GetSetting("ideaAI2026T", "HTML", "HSenflg", GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "Senflg", 0))
        prin.gintHSenClsflg = GetSetting("ideaAI2026T", "HTML", "HSenClsflg", GetSetting("ideaAI2026T", "Print" & gstrPrtReg, "SenClsflg", 0))        '#1618

        ketugou.gintObiStart = GetSetting("ideaAI2026T", "OBI", "Start", 1)
        ketugou.gintObiDay = GetSetting("ideaAI2026T", "OBI", "Day", 5)
        ketugou.gintObiHour = GetSetting("ideaAI2026T", "OBI", "Hour", 6)

        Dim b As Integer
        ' Numbers each day/hour cell whose gintKihon.iNM entry is positive, day by day and hour by
        ' hour within each day. Example: with gintDay 2, gintHour 3 and positive entries at (1,1),
        ' (1,3) and (2,2), gintobiNum gets 1, 2 and 3 there and gintObiMax ends at 3. Cells that
        ' are not positive are not written, so they keep any earlier values.
        prin.gintObiMax = 0
        For i = 1 To gintDay
            For b = 1 To gintHour
                If gintKihon.iNM(i, b) > 0 Then
                    prin.gintObiMax = prin.gintObiMax + 1
                    prin.gintobiNum(i, b) = prin.gintObiMax
                End If
            Next
        Next


        ' Six F entries and six G entries are restored, with 0 and the empty string as defaults;
        ' each F entry's gstrObiFL is stored under an FJ key, and each G entry's gstrObiGL under a
        ' GJ key.
        ketugou.gintObiFD(1) = GetSetting("ideaAI2026T", "OBI", "FD1", 0)
        ketugou.gintObiFH(1) = GetSetting("ideaAI2026T", "OBI", "FH1", 0)
        ketugou.gstrObiFL(1) = GetSetting("ideaAI2026T", "OBI", "FJ1", "")
        ketugou.gintObiFD(2) = GetSetting("ideaAI2026T", "OBI", "FD2", 0)
        ketugou.gintObiFH(2) = GetSetting("ideaAI2026T", "OBI", "FH2", 0)
        ketugou.gstrObiFL(2) = GetSetting("ideaAI2026T", "OBI", "FJ2", "")
        ketugou.gintObiFD(3) = GetSetting("ideaAI2026T", "OBI", "FD3", 0)
        ketugou.gintObiFH(3) = GetSetting("ideaAI2026T", "OBI", "FH3", 0)
        ketugou.gstrObiFL(3) = GetSetting("ideaAI2026T", "OBI", "FJ3", "")
        ketugou.gintObiFD(4) = GetSetting("ideaAI2026T", "OBI", "FD4", 0)
        ketugou.gintObiFH(4) = GetSetting("ideaAI2026T", "OBI", "FH4", 0)
        ketugou.gstrObiFL(4) = GetSetting("ideaAI2026T", "OBI", "FJ4", "")
        ketugou.gintObiFD(5) = GetSetting("ideaAI2026T", "OBI", "FD5", 0)
        ketugou.gintObiFH(5) = GetSetting("ideaAI2026T", "OBI", "FH5", 0)
        ketugou.gstrObiFL(5) = GetSetting("ideaAI2026T", "OBI", "FJ5", "")
        ketugou.gintObiFD(6) = GetSetting("ideaAI2026T", "OBI", "FD6", 0)
        ketugou.gintObiFH(6) = GetSetting("ideaAI2026T", "OBI", "FH6", 0)
        ketugou.gstrObiFL(6) = GetSetting("ideaAI2026T", "OBI", "FJ6", "")
        ketugou.gintObiGD(1) = GetSetting("ideaAI2026T", "OBI", "GD1", 0)
        ketugou.gstrObiGL(1) = GetSetting("ideaAI2026T", "OBI", "GJ1", "")
        ketugou.gintObiGD(2) = GetSetting("ideaAI2026T", "OBI", "GD2", 0)
        ketugou.gstrObiGL(2) = GetSetting("ideaAI2026T", "OBI", "GJ2", "")
        ketugou.gintObiGD(3) = GetSetting("ideaAI2026T", "OBI", "GD3", 0)
        ketugou.gstrObiGL(3) = GetSetting("ideaAI2026T", "OBI", "GJ3", "")
        ketugou.gintObiGD(4) = GetSetting("ideaAI2026T", "OBI", "GD4", 0)
        ketugou.gstrObiGL(4) = GetSetting("ideaAI2026T", "OBI", "GJ4", "")
        ketugou.gintObiGD(5) = GetSetting("ideaAI2026T", "OBI", "GD5", 0)
        ketugou.gstrObiGL(5) = GetSetting("ideaAI2026T", "OBI", "GJ5", "")
        ketugou.gintObiGD(6) = GetSetting("ideaAI2026T", "OBI", "GD6", 0)
        ketugou.gstrObiGL(6) = GetSetting("ideaAI2026T", "OBI", "GJ6", "")

        ' The icon is drawn, scaled, into a bitmap the size of the system default cursor, and the
        ' Graphics object is disposed before GetHicon reads the bitmap.
        CURico = My.Resources._2004point3

        Dim bitmap1 As New Bitmap(Cursors.Default.Size.Width, Cursors.Default.Size.Height)
        Dim g1 As Graphics = System.Drawing.Graphics.FromImage(bitmap1)
        g1.DrawImage(CURico.ToBitmap(), 0, 0, Cursors.Default.Size.Width, Cursors.Default.Size.Height)
        g1.Dispose()

        ''<Change>拡張子.ICOのIconはWindowsXP以降でないとカーソルに出来ない為
        CurBring = New System.Windows.Forms.Cursor(bitmap1.GetHicon())
        bitmap1.Dispose()
    End Sub

End Module
