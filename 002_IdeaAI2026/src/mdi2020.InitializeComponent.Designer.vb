Partial Class mdi2020
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdi2020))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShinki = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaveAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar7 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuInsatuS = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTEXTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPICS = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuhtmlS = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuImportExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPrnTextImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPrnTextExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MRecent = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSettei = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanNM = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantan = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanE = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanJK = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanJ = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanG = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanK = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHanZen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanT = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJNames = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKantanN = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJName = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJName2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsCtrlFH = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCtrlFH_Find = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCtrlFH_Replace = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuClass = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLesson = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTeach = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuSyousaiSettei = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLock2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuUnlock2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuZen12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuZen22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSjyugyoA = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSjyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSJyuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar8 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuCRLTJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuCJyugyoA = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar9 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuCJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTJyugyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar5 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuJugyoDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoDelNokori = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoDel2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoDel3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoDelS = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoDelJ = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoJisu = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoJisuJ = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoJisuS = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJugyoTTDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJSJs = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuJSJconvertJtoS = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuJSJconvertStoJ = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuJSJaddSJ = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuJSJmergeSS = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuJSJclassInherit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar = New System.Windows.Forms.ToolStripSeparator()
        Me.menuOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOption1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOptionV = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOptionSP = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBar2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMKHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItte = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItteModosi = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuIttebar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuitteLine = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItteModosiUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuIttebarU = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItteLineU = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItteAlls = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItteModoshiFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItteModoshiUndoEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuIttecls = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuIttebar2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItteLittle = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItteNot = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuIttebar3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItteViewAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItteView = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuITIRAN0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMake = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMakes = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSMake = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuDMake2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuSMake2_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuSMake2_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuSMake2_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaku1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuDMake = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSMake3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSMake4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEI6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEIs6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaku2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuLearn = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuAKAKOMAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSMakeAKA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuchekSJ = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKoma2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuKomaHazushi = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHAZUSHIZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHAZUSHIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEI5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEIs5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHAZUSHIDH = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKoma = New System.Windows.Forms.ToolStripSeparator()
        Me.menuSHITEIsousa = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEIA = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEI3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEIs3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKOMA3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuSHITEIssousa = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEIB = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEIC = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEI4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSHITEIs4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuKOMA1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuITIRAN = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShiteiITIRAN = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShiteiNo1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShiteiNo2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShiteiNo3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShiteiNo4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuNOKORIKOMA = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTAIRUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTAIRUC = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTAIRUR = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTAIRUL = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMakebar = New System.Windows.Forms.ToolStripSeparator()
        Me.menuTile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLock = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuUnlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuZen1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuZen2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.window = New System.Windows.Forms.ToolStripMenuItem()
        Me._windowitem_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._windowitem_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._windowitem_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsObi = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuObiO = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuObiSASIKAE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsTohgoh = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuketugoOP = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuketuM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuketuJ = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuBUN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuketuSASIKAE = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelpA = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuVER = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTryUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSupportWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivemdiChildCloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupClass = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popCINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popCCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.popCCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.popCPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.popCDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.popCbar = New System.Windows.Forms.ToolStripSeparator()
        Me.popCOPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupRoom = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popRINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popRCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.popRCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.popRPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.popRDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.popRbar = New System.Windows.Forms.ToolStripSeparator()
        Me.popROPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupLesson = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popLINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popLCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.popLCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.popLPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.popLDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.popLbar = New System.Windows.Forms.ToolStripSeparator()
        Me.popLOPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupTeach = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popTINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popTCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.popTCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.popTPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.popTDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.popTbar = New System.Windows.Forms.ToolStripSeparator()
        Me.popTOPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupSJyugyo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popSJNINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSJCINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSJCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSJCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSJPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSJDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSJEDIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.POPSJCelCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.POPSJCelPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.POPSJ_Show_SFrms = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupClassJ = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._menuClassJM_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menuClassJM_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupKmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popKNINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popKCINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popKCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.popKCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.popKPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.popKDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.popkbun = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopITIRAN = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pop1Kanren = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1Huri = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1HuriSeigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1ido = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1Hazusi = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1Kinsei = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1TuKaku = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1Jyugyou = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1Jisyu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pop1komaDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pop1komaAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1Kakikae = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopITIRANK = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pop1HuriK = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1HuriSeigenK = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1idoK = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1HazusiK = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1KinseiK = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1TuKakuK = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop1JyugyouK = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopITIRANN = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pop2Kanren = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop2Koma = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop2Jyugyou = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop2komaDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pop2komaAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.pop2Kakikae = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupSentakuA = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popSAINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSACUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSACOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSAPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSADEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.popSABAR = New System.Windows.Forms.ToolStripSeparator()
        Me.popSAOPEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupJyugyo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.popJNINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popJCINS = New System.Windows.Forms.ToolStripMenuItem()
        Me.popJCUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.popJCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.popJPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.popJDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.popJEDIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.POPJCelCOPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.POPJCelPASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.POPJYU_Show_SFrms = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopDGV = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToClipB = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteFromClipB = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CmnDialogOpen = New System.Windows.Forms.OpenFileDialog()
        Me.CmnDialogSave = New System.Windows.Forms.SaveFileDialog()
        Me.CmnDialogFont = New System.Windows.Forms.FontDialog()
        Me.CmnDialogColor = New System.Windows.Forms.ColorDialog()
        Me.CmnDialogPrint = New System.Windows.Forms.PrintDialog()
        Me.pdPrinter = New System.Drawing.Printing.PrintDocument()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.BGsakusei = New System.ComponentModel.BackgroundWorker()
        Me.BGtuduki = New System.ComponentModel.BackgroundWorker()
        Me.NIconMDI = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me.PopupClass.SuspendLayout()
        Me.PopupRoom.SuspendLayout()
        Me.PopupLesson.SuspendLayout()
        Me.PopupTeach.SuspendLayout()
        Me.PopupSJyugyo.SuspendLayout()
        Me.PopupClassJ.SuspendLayout()
        Me.PopupKmenu.SuspendLayout()
        Me.PopITIRAN.SuspendLayout()
        Me.PopITIRANK.SuspendLayout()
        Me.PopITIRANN.SuspendLayout()
        Me.PopupSentakuA.SuspendLayout()
        Me.PopupJyugyo.SuspendLayout()
        Me.PopDGV.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuSettei, Me.menuItte, Me.menuITIRAN0, Me.menuMake, Me.window, Me.menuTools, Me.menuHelpA, Me.ActivemdiChildCloseToolStripMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.MdiWindowListItem = Me.window
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(3, 1, 0, 1)
        Me.MainMenu1.Size = New System.Drawing.Size(962, 24)
        Me.MainMenu1.TabIndex = 2
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuShinki, Me.menuOpen, Me.menuSave, Me.menuSaveAs, Me.menuSaveAuto, Me.menuBar7, Me.menuInsatuS, Me.menuTEXTS, Me.menuPICS, Me.menuhtmlS, Me.menuImportExport, Me.ToolStripSeparator1, Me.MRecent, Me.menuEnd})
        Me.menuFile.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(67, 22)
        Me.menuFile.Text = "ファイル(&F)"
        '
        'menuShinki
        '
        Me.menuShinki.Name = "menuShinki"
        Me.menuShinki.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.menuShinki.Size = New System.Drawing.Size(279, 22)
        Me.menuShinki.Text = "新規(&N)"
        '
        'menuOpen
        '
        Me.menuOpen.Name = "menuOpen"
        Me.menuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.menuOpen.Size = New System.Drawing.Size(279, 22)
        Me.menuOpen.Text = "開く(&O)"
        '
        'menuSave
        '
        Me.menuSave.Name = "menuSave"
        Me.menuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.menuSave.Size = New System.Drawing.Size(279, 22)
        Me.menuSave.Text = "上書き保存(&S)"
        '
        'menuSaveAs
        '
        Me.menuSaveAs.Name = "menuSaveAs"
        Me.menuSaveAs.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.menuSaveAs.Size = New System.Drawing.Size(279, 22)
        Me.menuSaveAs.Text = "名前を付けて保存(&A)"
        '
        'menuSaveAuto
        '
        Me.menuSaveAuto.Name = "menuSaveAuto"
        Me.menuSaveAuto.Size = New System.Drawing.Size(279, 22)
        Me.menuSaveAuto.Text = "自動バックアップの設定"
        '
        'menuBar7
        '
        Me.menuBar7.Name = "menuBar7"
        Me.menuBar7.Size = New System.Drawing.Size(276, 6)
        '
        'menuInsatuS
        '
        Me.menuInsatuS.Name = "menuInsatuS"
        Me.menuInsatuS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.menuInsatuS.Size = New System.Drawing.Size(279, 22)
        Me.menuInsatuS.Text = "印刷設定 ＆ プレビュー ＆ 印刷(&P)"
        '
        'menuTEXTS
        '
        Me.menuTEXTS.Name = "menuTEXTS"
        Me.menuTEXTS.Size = New System.Drawing.Size(279, 22)
        Me.menuTEXTS.Text = "テキストファイル(CSV)出力設定　＆　出力"
        '
        'menuPICS
        '
        Me.menuPICS.Name = "menuPICS"
        Me.menuPICS.Size = New System.Drawing.Size(279, 22)
        Me.menuPICS.Text = "画像出力(ＡＩ一覧)"
        '
        'menuhtmlS
        '
        Me.menuhtmlS.Name = "menuhtmlS"
        Me.menuhtmlS.Size = New System.Drawing.Size(279, 22)
        Me.menuhtmlS.Text = "HTMLファイル出力設定　＆　出力"
        '
        'menuImportExport
        '
        Me.menuImportExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuPrnTextImport, Me.menuPrnTextExport})
        Me.menuImportExport.Name = "menuImportExport"
        Me.menuImportExport.Size = New System.Drawing.Size(279, 22)
        Me.menuImportExport.Text = "インポートとエクスポート"
        '
        'menuPrnTextImport
        '
        Me.menuPrnTextImport.Name = "menuPrnTextImport"
        Me.menuPrnTextImport.Size = New System.Drawing.Size(215, 22)
        Me.menuPrnTextImport.Text = "印刷・出力設定のインポート"
        '
        'menuPrnTextExport
        '
        Me.menuPrnTextExport.Name = "menuPrnTextExport"
        Me.menuPrnTextExport.Size = New System.Drawing.Size(215, 22)
        Me.menuPrnTextExport.Text = "印刷・出力設定のエクスポート"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(276, 6)
        '
        'MRecent
        '
        Me.MRecent.Name = "MRecent"
        Me.MRecent.Size = New System.Drawing.Size(279, 22)
        Me.MRecent.Visible = False
        '
        'menuEnd
        '
        Me.menuEnd.Name = "menuEnd"
        Me.menuEnd.Size = New System.Drawing.Size(279, 22)
        Me.menuEnd.Text = "終了(&X)"
        '
        'menuSettei
        '
        Me.menuSettei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuKantanNM, Me.menuKantanJ, Me.menuKantanG, Me.menuKantanK, Me.MenuHanZen, Me.menuKantanT, Me.menuJNames, Me.menuBar6, Me.ToolsCtrlFH, Me.ToolStripSeparator6, Me.menuClass, Me.menuRoom, Me.menuLesson, Me.menuTeach, Me.menuBar3, Me.menuSyousaiSettei, Me.menuBar4, Me.menuJyugyo, Me.menuSjyugyoA, Me.menuSjyugyo, Me.menuSJyuAdd, Me.menuBar8, Me.menuCRLTJyugyo, Me.menuBar5, Me.menuJugyoDelete, Me.menuJugyoJisu, Me.menuJugyoTTDel, Me.menuJSJs, Me.menuBar, Me.menuOption, Me.menuColor, Me.menuBar2, Me.menuView, Me.menuMKHelp})
        Me.menuSettei.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menuSettei.Name = "menuSettei"
        Me.menuSettei.Size = New System.Drawing.Size(90, 22)
        Me.menuSettei.Text = "設定と表示(&E)"
        '
        'menuKantanNM
        '
        Me.menuKantanNM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuKantan, Me.menuKantanE, Me.menuKantanJK, Me.menuKantanDE})
        Me.menuKantanNM.Name = "menuKantanNM"
        Me.menuKantanNM.Size = New System.Drawing.Size(282, 22)
        Me.menuKantanNM.Text = "名称の簡単設定"
        '
        'menuKantan
        '
        Me.menuKantan.Name = "menuKantan"
        Me.menuKantan.Size = New System.Drawing.Size(255, 22)
        Me.menuKantan.Text = "詳細な簡単設定"
        '
        'menuKantanE
        '
        Me.menuKantanE.Name = "menuKantanE"
        Me.menuKantanE.Size = New System.Drawing.Size(255, 22)
        Me.menuKantanE.Text = "エクセル出力ファイルからの簡単設定"
        '
        'menuKantanJK
        '
        Me.menuKantanJK.Name = "menuKantanJK"
        Me.menuKantanJK.Size = New System.Drawing.Size(255, 22)
        Me.menuKantanJK.Text = "既存の時間割ファイルからの簡単設定"
        '
        'menuKantanDE
        '
        Me.menuKantanDE.Name = "menuKantanDE"
        Me.menuKantanDE.Size = New System.Drawing.Size(255, 22)
        Me.menuKantanDE.Text = "直接入力して設定"
        '
        'menuKantanJ
        '
        Me.menuKantanJ.Name = "menuKantanJ"
        Me.menuKantanJ.Size = New System.Drawing.Size(282, 22)
        Me.menuKantanJ.Text = "授業の簡単設定"
        '
        'menuKantanG
        '
        Me.menuKantanG.Name = "menuKantanG"
        Me.menuKantanG.Size = New System.Drawing.Size(282, 22)
        Me.menuKantanG.Text = "行事の簡単設定"
        '
        'menuKantanK
        '
        Me.menuKantanK.Name = "menuKantanK"
        Me.menuKantanK.Size = New System.Drawing.Size(282, 22)
        Me.menuKantanK.Text = "会議の簡単設定"
        '
        'MenuHanZen
        '
        Me.MenuHanZen.Name = "MenuHanZen"
        Me.MenuHanZen.Size = New System.Drawing.Size(282, 22)
        Me.MenuHanZen.Text = "半休全休の簡単設定"
        '
        'menuKantanT
        '
        Me.menuKantanT.Name = "menuKantanT"
        Me.menuKantanT.Size = New System.Drawing.Size(282, 22)
        Me.menuKantanT.Text = "試験時間割の作成"
        '
        'menuJNames
        '
        Me.menuJNames.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuKantanN, Me.menuJName, Me.menuJName2})
        Me.menuJNames.Name = "menuJNames"
        Me.menuJNames.Size = New System.Drawing.Size(282, 22)
        Me.menuJNames.Text = "基本設定の変更"
        '
        'menuKantanN
        '
        Me.menuKantanN.Name = "menuKantanN"
        Me.menuKantanN.Size = New System.Drawing.Size(189, 22)
        Me.menuKantanN.Text = "年度変更(持ち上がり）"
        '
        'menuJName
        '
        Me.menuJName.Name = "menuJName"
        Me.menuJName.Size = New System.Drawing.Size(189, 22)
        Me.menuJName.Text = "基本設定変更"
        '
        'menuJName2
        '
        Me.menuJName2.Name = "menuJName2"
        Me.menuJName2.Size = New System.Drawing.Size(189, 22)
        Me.menuJName2.Text = "時間割名変更"
        '
        'menuBar6
        '
        Me.menuBar6.Name = "menuBar6"
        Me.menuBar6.Size = New System.Drawing.Size(279, 6)
        '
        'ToolsCtrlFH
        '
        Me.ToolsCtrlFH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuCtrlFH_Find, Me.MenuCtrlFH_Replace, Me.MenuItemFindNext})
        Me.ToolsCtrlFH.Name = "ToolsCtrlFH"
        Me.ToolsCtrlFH.Size = New System.Drawing.Size(282, 22)
        Me.ToolsCtrlFH.Text = "検索と置換"
        '
        'MenuCtrlFH_Find
        '
        Me.MenuCtrlFH_Find.Name = "MenuCtrlFH_Find"
        Me.MenuCtrlFH_Find.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.MenuCtrlFH_Find.Size = New System.Drawing.Size(157, 22)
        Me.MenuCtrlFH_Find.Text = "検索(&F)"
        '
        'MenuCtrlFH_Replace
        '
        Me.MenuCtrlFH_Replace.Name = "MenuCtrlFH_Replace"
        Me.MenuCtrlFH_Replace.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.MenuCtrlFH_Replace.Size = New System.Drawing.Size(157, 22)
        Me.MenuCtrlFH_Replace.Text = "置換(&H)"
        '
        'MenuItemFindNext
        '
        Me.MenuItemFindNext.Name = "MenuItemFindNext"
        Me.MenuItemFindNext.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.MenuItemFindNext.Size = New System.Drawing.Size(157, 22)
        Me.MenuItemFindNext.Text = "FindNext"
        Me.MenuItemFindNext.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(279, 6)
        '
        'menuClass
        '
        Me.menuClass.Name = "menuClass"
        Me.menuClass.Size = New System.Drawing.Size(282, 22)
        Me.menuClass.Text = "クラス"
        '
        'menuRoom
        '
        Me.menuRoom.Name = "menuRoom"
        Me.menuRoom.Size = New System.Drawing.Size(282, 22)
        Me.menuRoom.Text = "教室"
        '
        'menuLesson
        '
        Me.menuLesson.Name = "menuLesson"
        Me.menuLesson.Size = New System.Drawing.Size(282, 22)
        Me.menuLesson.Text = "科目"
        '
        'menuTeach
        '
        Me.menuTeach.Name = "menuTeach"
        Me.menuTeach.Size = New System.Drawing.Size(282, 22)
        Me.menuTeach.Text = "先生"
        '
        'menuBar3
        '
        Me.menuBar3.Name = "menuBar3"
        Me.menuBar3.Size = New System.Drawing.Size(279, 6)
        '
        'menuSyousaiSettei
        '
        Me.menuSyousaiSettei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuLock2, Me.menuUnlock2, Me.menuZen12, Me.menuZen22})
        Me.menuSyousaiSettei.Name = "menuSyousaiSettei"
        Me.menuSyousaiSettei.Size = New System.Drawing.Size(282, 22)
        Me.menuSyousaiSettei.Text = "詳細表示の設定"
        '
        'menuLock2
        '
        Me.menuLock2.Name = "menuLock2"
        Me.menuLock2.Size = New System.Drawing.Size(209, 22)
        Me.menuLock2.Text = "全て上部を隠した表示にする"
        '
        'menuUnlock2
        '
        Me.menuUnlock2.Name = "menuUnlock2"
        Me.menuUnlock2.Size = New System.Drawing.Size(209, 22)
        Me.menuUnlock2.Text = "全て隠さず表示する"
        '
        'menuZen12
        '
        Me.menuZen12.Name = "menuZen12"
        Me.menuZen12.Size = New System.Drawing.Size(209, 22)
        Me.menuZen12.Text = "全て設定モードにする"
        '
        'menuZen22
        '
        Me.menuZen22.Name = "menuZen22"
        Me.menuZen22.Size = New System.Drawing.Size(209, 22)
        Me.menuZen22.Text = "全て手直しモードにする"
        '
        'menuBar4
        '
        Me.menuBar4.Name = "menuBar4"
        Me.menuBar4.Size = New System.Drawing.Size(279, 6)
        '
        'menuJyugyo
        '
        Me.menuJyugyo.Name = "menuJyugyo"
        Me.menuJyugyo.Size = New System.Drawing.Size(282, 22)
        Me.menuJyugyo.Text = "授業"
        '
        'menuSjyugyoA
        '
        Me.menuSjyugyoA.Name = "menuSjyugyoA"
        Me.menuSjyugyoA.Size = New System.Drawing.Size(282, 22)
        Me.menuSjyugyoA.Text = "選択・合同・展開･TT授業一覧"
        Me.menuSjyugyoA.Visible = False
        '
        'menuSjyugyo
        '
        Me.menuSjyugyo.Name = "menuSjyugyo"
        Me.menuSjyugyo.Size = New System.Drawing.Size(282, 22)
        Me.menuSjyugyo.Text = "選択・合同・展開･TT授業"
        '
        'menuSJyuAdd
        '
        Me.menuSJyuAdd.Name = "menuSJyuAdd"
        Me.menuSJyuAdd.Size = New System.Drawing.Size(282, 22)
        Me.menuSJyuAdd.Text = "選択・合同・展開・TT授業の表入力設定"
        '
        'menuBar8
        '
        Me.menuBar8.Name = "menuBar8"
        Me.menuBar8.Size = New System.Drawing.Size(279, 6)
        '
        'menuCRLTJyugyo
        '
        Me.menuCRLTJyugyo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuCJyugyoA, Me.menuBar9, Me.menuCJyugyo, Me.menuRJyugyo, Me.menuLJyugyo, Me.menuTJyugyo})
        Me.menuCRLTJyugyo.Name = "menuCRLTJyugyo"
        Me.menuCRLTJyugyo.Size = New System.Drawing.Size(282, 22)
        Me.menuCRLTJyugyo.Text = "授業の確認"
        '
        'menuCJyugyoA
        '
        Me.menuCJyugyoA.Name = "menuCJyugyoA"
        Me.menuCJyugyoA.Size = New System.Drawing.Size(196, 22)
        Me.menuCJyugyoA.Text = "全クラス授業時数一覧表"
        '
        'menuBar9
        '
        Me.menuBar9.Name = "menuBar9"
        Me.menuBar9.Size = New System.Drawing.Size(193, 6)
        '
        'menuCJyugyo
        '
        Me.menuCJyugyo.Name = "menuCJyugyo"
        Me.menuCJyugyo.Size = New System.Drawing.Size(196, 22)
        Me.menuCJyugyo.Text = "クラス別授業確認"
        '
        'menuRJyugyo
        '
        Me.menuRJyugyo.Name = "menuRJyugyo"
        Me.menuRJyugyo.Size = New System.Drawing.Size(196, 22)
        Me.menuRJyugyo.Text = "教室別授業確認"
        '
        'menuLJyugyo
        '
        Me.menuLJyugyo.Name = "menuLJyugyo"
        Me.menuLJyugyo.Size = New System.Drawing.Size(196, 22)
        Me.menuLJyugyo.Text = "科目別授業確認"
        '
        'menuTJyugyo
        '
        Me.menuTJyugyo.Name = "menuTJyugyo"
        Me.menuTJyugyo.Size = New System.Drawing.Size(196, 22)
        Me.menuTJyugyo.Text = "先生別授業確認"
        '
        'menuBar5
        '
        Me.menuBar5.Name = "menuBar5"
        Me.menuBar5.Size = New System.Drawing.Size(279, 6)
        '
        'menuJugyoDelete
        '
        Me.menuJugyoDelete.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuJugyoDelNokori, Me.menuJugyoDel, Me.menuJugyoDel2, Me.menuJugyoDel3, Me.menuJugyoDelS, Me.menuJugyoDelJ})
        Me.menuJugyoDelete.Name = "menuJugyoDelete"
        Me.menuJugyoDelete.Size = New System.Drawing.Size(282, 22)
        Me.menuJugyoDelete.Text = "登録済み授業の削除"
        '
        'menuJugyoDelNokori
        '
        Me.menuJugyoDelNokori.Name = "menuJugyoDelNokori"
        Me.menuJugyoDelNokori.Size = New System.Drawing.Size(324, 22)
        Me.menuJugyoDelNokori.Text = "現在の残り駒を全て削除"
        '
        'menuJugyoDel
        '
        Me.menuJugyoDel.Name = "menuJugyoDel"
        Me.menuJugyoDel.Size = New System.Drawing.Size(324, 22)
        Me.menuJugyoDel.Text = "全授業の削除"
        '
        'menuJugyoDel2
        '
        Me.menuJugyoDel2.Name = "menuJugyoDel2"
        Me.menuJugyoDel2.Size = New System.Drawing.Size(324, 22)
        Me.menuJugyoDel2.Text = "指定学年の全授業を削除"
        '
        'menuJugyoDel3
        '
        Me.menuJugyoDel3.Name = "menuJugyoDel3"
        Me.menuJugyoDel3.Size = New System.Drawing.Size(324, 22)
        Me.menuJugyoDel3.Text = "指定時限・曜日の全授業を削除"
        '
        'menuJugyoDelS
        '
        Me.menuJugyoDelS.Name = "menuJugyoDelS"
        Me.menuJugyoDelS.Size = New System.Drawing.Size(324, 22)
        Me.menuJugyoDelS.Text = "選択・合同・展開・ＴＴ授業を全て削除"
        '
        'menuJugyoDelJ
        '
        Me.menuJugyoDelJ.Name = "menuJugyoDelJ"
        Me.menuJugyoDelJ.Size = New System.Drawing.Size(324, 22)
        Me.menuJugyoDelJ.Text = "選択・合同・展開・ＴＴ授業以外の授業を全て削除"
        '
        'menuJugyoJisu
        '
        Me.menuJugyoJisu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuJugyoJisuJ, Me.menuJugyoJisuS})
        Me.menuJugyoJisu.Name = "menuJugyoJisu"
        Me.menuJugyoJisu.Size = New System.Drawing.Size(282, 22)
        Me.menuJugyoJisu.Text = "登録済み授業の単位数の変更"
        '
        'menuJugyoJisuJ
        '
        Me.menuJugyoJisuJ.Name = "menuJugyoJisuJ"
        Me.menuJugyoJisuJ.Size = New System.Drawing.Size(249, 22)
        Me.menuJugyoJisuJ.Text = "指定授業（単駒）の単位数を変更"
        '
        'menuJugyoJisuS
        '
        Me.menuJugyoJisuS.Name = "menuJugyoJisuS"
        Me.menuJugyoJisuS.Size = New System.Drawing.Size(249, 22)
        Me.menuJugyoJisuS.Text = "指定選択授業の単位数を変更"
        '
        'menuJugyoTTDel
        '
        Me.menuJugyoTTDel.Name = "menuJugyoTTDel"
        Me.menuJugyoTTDel.Size = New System.Drawing.Size(282, 22)
        Me.menuJugyoTTDel.Text = "全授業の先生欄を未設定に"
        '
        'menuJSJs
        '
        Me.menuJSJs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuJSJconvertJtoS, Me.MenuJSJconvertStoJ, Me.menuJSJaddSJ, Me.MenuJSJmergeSS, Me.MenuJSJclassInherit})
        Me.menuJSJs.Name = "menuJSJs"
        Me.menuJSJs.Size = New System.Drawing.Size(282, 22)
        Me.menuJSJs.Text = "授業・選択合同展開TT授業　の特殊操作"
        '
        'MenuJSJconvertJtoS
        '
        Me.MenuJSJconvertJtoS.Name = "MenuJSJconvertJtoS"
        Me.MenuJSJconvertJtoS.Size = New System.Drawing.Size(340, 22)
        Me.MenuJSJconvertJtoS.Text = "通常授業を選択授業へ変換"
        '
        'MenuJSJconvertStoJ
        '
        Me.MenuJSJconvertStoJ.Name = "MenuJSJconvertStoJ"
        Me.MenuJSJconvertStoJ.Size = New System.Drawing.Size(340, 22)
        Me.MenuJSJconvertStoJ.Text = "選択授業を通常授業へ変換"
        '
        'menuJSJaddSJ
        '
        Me.menuJSJaddSJ.Name = "menuJSJaddSJ"
        Me.menuJSJaddSJ.Size = New System.Drawing.Size(340, 22)
        Me.menuJSJaddSJ.Text = "選択合同展開TT授業の末尾に空白の選択授業を追加"
        '
        'MenuJSJmergeSS
        '
        Me.MenuJSJmergeSS.Name = "MenuJSJmergeSS"
        Me.MenuJSJmergeSS.Size = New System.Drawing.Size(340, 22)
        Me.MenuJSJmergeSS.Text = "選択授業をマージ"
        '
        'MenuJSJclassInherit
        '
        Me.MenuJSJclassInherit.Name = "MenuJSJclassInherit"
        Me.MenuJSJclassInherit.Size = New System.Drawing.Size(340, 22)
        Me.MenuJSJclassInherit.Text = "指定クラスを他のクラスと同時展開させる"
        '
        'menuBar
        '
        Me.menuBar.Name = "menuBar"
        Me.menuBar.Size = New System.Drawing.Size(279, 6)
        '
        'menuOption
        '
        Me.menuOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuOption1, Me.menuOptionV, Me.menuOptionSP})
        Me.menuOption.Name = "menuOption"
        Me.menuOption.Size = New System.Drawing.Size(282, 22)
        Me.menuOption.Text = "全体オプション"
        '
        'menuOption1
        '
        Me.menuOption1.Name = "menuOption1"
        Me.menuOption1.Size = New System.Drawing.Size(194, 22)
        Me.menuOption1.Text = "駒入れ ＆ 提案オプション"
        '
        'menuOptionV
        '
        Me.menuOptionV.Name = "menuOptionV"
        Me.menuOptionV.Size = New System.Drawing.Size(194, 22)
        Me.menuOptionV.Text = "表示 ＆ その他オプション"
        '
        'menuOptionSP
        '
        Me.menuOptionSP.Name = "menuOptionSP"
        Me.menuOptionSP.Size = New System.Drawing.Size(194, 22)
        Me.menuOptionSP.Text = "スクールパックオプション"
        Me.menuOptionSP.Visible = False
        '
        'menuColor
        '
        Me.menuColor.Name = "menuColor"
        Me.menuColor.Size = New System.Drawing.Size(282, 22)
        Me.menuColor.Text = "カラー自動設定"
        '
        'menuBar2
        '
        Me.menuBar2.Name = "menuBar2"
        Me.menuBar2.Size = New System.Drawing.Size(279, 6)
        '
        'menuView
        '
        Me.menuView.Name = "menuView"
        Me.menuView.Size = New System.Drawing.Size(282, 22)
        Me.menuView.Text = "情報表示"
        '
        'menuMKHelp
        '
        Me.menuMKHelp.Name = "menuMKHelp"
        Me.menuMKHelp.Size = New System.Drawing.Size(282, 22)
        Me.menuMKHelp.Text = "マークヘルプ"
        '
        'menuItte
        '
        Me.menuItte.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItteModosi, Me.MenuIttebar, Me.MenuitteLine, Me.menuItteModosiUndo, Me.MenuIttebarU, Me.menuItteLineU, Me.MenuItteAlls, Me.ToolStripSeparator5, Me.menuIttecls, Me.menuIttebar2, Me.menuItteLittle, Me.menuItteNot, Me.menuIttebar3, Me.menuItteViewAll, Me.menuItteView})
        Me.menuItte.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menuItte.Name = "menuItte"
        Me.menuItte.Size = New System.Drawing.Size(74, 22)
        Me.menuItte.Text = "一手戻し(&I)"
        '
        'menuItteModosi
        '
        Me.menuItteModosi.Name = "menuItteModosi"
        Me.menuItteModosi.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.menuItteModosi.Size = New System.Drawing.Size(249, 22)
        Me.menuItteModosi.Text = "一手戻す"
        '
        'MenuIttebar
        '
        Me.MenuIttebar.Name = "MenuIttebar"
        Me.MenuIttebar.Size = New System.Drawing.Size(249, 22)
        Me.MenuIttebar.Text = "-"
        Me.MenuIttebar.Visible = False
        '
        'MenuitteLine
        '
        Me.MenuitteLine.Name = "MenuitteLine"
        Me.MenuitteLine.Size = New System.Drawing.Size(246, 6)
        '
        'menuItteModosiUndo
        '
        Me.menuItteModosiUndo.Name = "menuItteModosiUndo"
        Me.menuItteModosiUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.menuItteModosiUndo.Size = New System.Drawing.Size(249, 22)
        Me.menuItteModosiUndo.Text = "一手戻しUndo"
        '
        'MenuIttebarU
        '
        Me.MenuIttebarU.Name = "MenuIttebarU"
        Me.MenuIttebarU.Size = New System.Drawing.Size(249, 22)
        Me.MenuIttebarU.Text = "-"
        Me.MenuIttebarU.Visible = False
        '
        'menuItteLineU
        '
        Me.menuItteLineU.Name = "menuItteLineU"
        Me.menuItteLineU.Size = New System.Drawing.Size(246, 6)
        '
        'MenuItteAlls
        '
        Me.MenuItteAlls.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItteModoshiFirst, Me.MenuItteModoshiUndoEnd})
        Me.MenuItteAlls.Name = "MenuItteAlls"
        Me.MenuItteAlls.Size = New System.Drawing.Size(249, 22)
        Me.MenuItteAlls.Text = "一手戻しその他操作"
        '
        'MenuItteModoshiFirst
        '
        Me.MenuItteModoshiFirst.Name = "MenuItteModoshiFirst"
        Me.MenuItteModoshiFirst.Size = New System.Drawing.Size(199, 22)
        Me.MenuItteModoshiFirst.Text = "一手戻しを最初まで"
        '
        'MenuItteModoshiUndoEnd
        '
        Me.MenuItteModoshiUndoEnd.Name = "MenuItteModoshiUndoEnd"
        Me.MenuItteModoshiUndoEnd.Size = New System.Drawing.Size(199, 22)
        Me.MenuItteModoshiUndoEnd.Text = "一手戻しUndoを最後まで"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(246, 6)
        '
        'menuIttecls
        '
        Me.menuIttecls.Name = "menuIttecls"
        Me.menuIttecls.Size = New System.Drawing.Size(249, 22)
        Me.menuIttecls.Text = "記憶のクリア"
        '
        'menuIttebar2
        '
        Me.menuIttebar2.Name = "menuIttebar2"
        Me.menuIttebar2.Size = New System.Drawing.Size(246, 6)
        '
        'menuItteLittle
        '
        Me.menuItteLittle.Name = "menuItteLittle"
        Me.menuItteLittle.Size = New System.Drawing.Size(249, 22)
        Me.menuItteLittle.Text = "処理優先の控えめ記憶"
        '
        'menuItteNot
        '
        Me.menuItteNot.Name = "menuItteNot"
        Me.menuItteNot.Size = New System.Drawing.Size(249, 22)
        Me.menuItteNot.Text = "記憶しない"
        '
        'menuIttebar3
        '
        Me.menuIttebar3.Name = "menuIttebar3"
        Me.menuIttebar3.Size = New System.Drawing.Size(246, 6)
        '
        'menuItteViewAll
        '
        Me.menuItteViewAll.Name = "menuItteViewAll"
        Me.menuItteViewAll.Size = New System.Drawing.Size(249, 22)
        Me.menuItteViewAll.Text = "記憶している変更を青枠で示す"
        '
        'menuItteView
        '
        Me.menuItteView.Name = "menuItteView"
        Me.menuItteView.Size = New System.Drawing.Size(249, 22)
        Me.menuItteView.Text = "直前の一手の変更だけを青枠で示す"
        '
        'menuITIRAN0
        '
        Me.menuITIRAN0.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menuITIRAN0.Name = "menuITIRAN0"
        Me.menuITIRAN0.Size = New System.Drawing.Size(106, 22)
        Me.menuITIRAN0.Text = "ＡＩ一覧表示(&V)"
        '
        'menuMake
        '
        Me.menuMake.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuMakes, Me.menuAKAKOMAs, Me.ToolStripSeparator2, Me.menuchekSJ, Me.menuKoma2, Me.menuKomaHazushi, Me.menuKoma, Me.menuSHITEIsousa, Me.menuKOMA3, Me.menuSHITEIssousa, Me.menuKOMA1, Me.menuITIRAN, Me.menuShiteiITIRAN, Me.menuNOKORIKOMA, Me.menuTAIRUT, Me.menuTAIRUC, Me.menuTAIRUR, Me.menuTAIRUL, Me.menuMakebar, Me.menuTile})
        Me.menuMake.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menuMake.Name = "menuMake"
        Me.menuMake.Size = New System.Drawing.Size(103, 22)
        Me.menuMake.Text = "作成と手直し(&M)"
        '
        'menuMakes
        '
        Me.menuMakes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSMake, Me.menuDMake2, Me._menuSMake2_1, Me._menuSMake2_2, Me._menuSMake2_3, Me.menuSaku1, Me.menuDMake, Me.menuSMake3, Me.menuSMake4, Me.menuSHITEI6, Me.menuSHITEIs6, Me.menuSaku2, Me.MenuLearn})
        Me.menuMakes.Name = "menuMakes"
        Me.menuMakes.Size = New System.Drawing.Size(203, 22)
        Me.menuMakes.Text = "時間割の作成（駒入れ）"
        '
        'menuSMake
        '
        Me.menuSMake.Name = "menuSMake"
        Me.menuSMake.Size = New System.Drawing.Size(259, 22)
        Me.menuSMake.Text = "作成（最初から）"
        '
        'menuDMake2
        '
        Me.menuDMake2.Name = "menuDMake2"
        Me.menuDMake2.Size = New System.Drawing.Size(259, 22)
        Me.menuDMake2.Tag = 1
        Me.menuDMake2.Text = "作成（指定科目のみ）"
        '
        '_menuSMake2_1
        '
        Me._menuSMake2_1.Name = "_menuSMake2_1"
        Me._menuSMake2_1.Size = New System.Drawing.Size(259, 22)
        Me._menuSMake2_1.Tag = 1
        Me._menuSMake2_1.Text = "作成（確定のみ）"
        '
        '_menuSMake2_2
        '
        Me._menuSMake2_2.Name = "_menuSMake2_2"
        Me._menuSMake2_2.Size = New System.Drawing.Size(259, 22)
        Me._menuSMake2_2.Tag = 2
        Me._menuSMake2_2.Text = "作成（確定＋選択授業のみ）"
        '
        '_menuSMake2_3
        '
        Me._menuSMake2_3.Name = "_menuSMake2_3"
        Me._menuSMake2_3.Size = New System.Drawing.Size(259, 22)
        Me._menuSMake2_3.Tag = 3
        Me._menuSMake2_3.Text = "作成（確定＋選択+連続授業のみ）"
        '
        'menuSaku1
        '
        Me.menuSaku1.Name = "menuSaku1"
        Me.menuSaku1.Size = New System.Drawing.Size(256, 6)
        '
        'menuDMake
        '
        Me.menuDMake.Name = "menuDMake"
        Me.menuDMake.Size = New System.Drawing.Size(259, 22)
        Me.menuDMake.Tag = 0
        Me.menuDMake.Text = "作成（続き）"
        '
        'menuSMake3
        '
        Me.menuSMake3.Name = "menuSMake3"
        Me.menuSMake3.Size = New System.Drawing.Size(259, 22)
        Me.menuSMake3.Tag = 4
        Me.menuSMake3.Text = "作成（続き＋選択+連続授業のみ）"
        '
        'menuSMake4
        '
        Me.menuSMake4.Name = "menuSMake4"
        Me.menuSMake4.Size = New System.Drawing.Size(259, 22)
        Me.menuSMake4.Text = "作成（続き　赤駒の自動振替）"
        '
        'menuSHITEI6
        '
        Me.menuSHITEI6.Name = "menuSHITEI6"
        Me.menuSHITEI6.Size = New System.Drawing.Size(259, 22)
        Me.menuSHITEI6.Text = "指定授業を駒入れ"
        '
        'menuSHITEIs6
        '
        Me.menuSHITEIs6.Name = "menuSHITEIs6"
        Me.menuSHITEIs6.Size = New System.Drawing.Size(259, 22)
        Me.menuSHITEIs6.Text = "指定選択授業を駒入れ"
        '
        'menuSaku2
        '
        Me.menuSaku2.Name = "menuSaku2"
        Me.menuSaku2.Size = New System.Drawing.Size(256, 6)
        '
        'MenuLearn
        '
        Me.MenuLearn.Name = "MenuLearn"
        Me.MenuLearn.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.MenuLearn.Size = New System.Drawing.Size(259, 22)
        Me.MenuLearn.Text = "学習駒入れ"
        '
        'menuAKAKOMAs
        '
        Me.menuAKAKOMAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSMakeAKA})
        Me.menuAKAKOMAs.Name = "menuAKAKOMAs"
        Me.menuAKAKOMAs.Size = New System.Drawing.Size(203, 22)
        Me.menuAKAKOMAs.Text = "時間割調整"
        '
        'menuSMakeAKA
        '
        Me.menuSMakeAKA.Name = "menuSMakeAKA"
        Me.menuSMakeAKA.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.menuSMakeAKA.Size = New System.Drawing.Size(210, 22)
        Me.menuSMakeAKA.Text = "赤駒自動振替"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(200, 6)
        '
        'menuchekSJ
        '
        Me.menuchekSJ.Name = "menuchekSJ"
        Me.menuchekSJ.Size = New System.Drawing.Size(203, 22)
        Me.menuchekSJ.Text = "授業設定のチェック"
        '
        'menuKoma2
        '
        Me.menuKoma2.Name = "menuKoma2"
        Me.menuKoma2.Size = New System.Drawing.Size(200, 6)
        '
        'menuKomaHazushi
        '
        Me.menuKomaHazushi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuHAZUSHIZ, Me.menuHAZUSHIT, Me.menuSHITEI5, Me.menuSHITEIs5, Me.menuHAZUSHIDH})
        Me.menuKomaHazushi.Name = "menuKomaHazushi"
        Me.menuKomaHazushi.Size = New System.Drawing.Size(203, 22)
        Me.menuKomaHazushi.Text = "駒はずし"
        '
        'menuHAZUSHIZ
        '
        Me.menuHAZUSHIZ.Name = "menuHAZUSHIZ"
        Me.menuHAZUSHIZ.Size = New System.Drawing.Size(234, 22)
        Me.menuHAZUSHIZ.Text = "全駒はずし"
        '
        'menuHAZUSHIT
        '
        Me.menuHAZUSHIT.Name = "menuHAZUSHIT"
        Me.menuHAZUSHIT.Size = New System.Drawing.Size(234, 22)
        Me.menuHAZUSHIT.Text = "単駒すべて駒はずし"
        '
        'menuSHITEI5
        '
        Me.menuSHITEI5.Name = "menuSHITEI5"
        Me.menuSHITEI5.Size = New System.Drawing.Size(234, 22)
        Me.menuSHITEI5.Text = "指定授業を駒はずし"
        '
        'menuSHITEIs5
        '
        Me.menuSHITEIs5.Name = "menuSHITEIs5"
        Me.menuSHITEIs5.Size = New System.Drawing.Size(234, 22)
        Me.menuSHITEIs5.Text = "指定選択授業を駒はずし"
        '
        'menuHAZUSHIDH
        '
        Me.menuHAZUSHIDH.Name = "menuHAZUSHIDH"
        Me.menuHAZUSHIDH.Size = New System.Drawing.Size(234, 22)
        Me.menuHAZUSHIDH.Text = "指定時限・曜日の授業を駒はずし"
        Me.menuHAZUSHIDH.Visible = False
        '
        'menuKoma
        '
        Me.menuKoma.Name = "menuKoma"
        Me.menuKoma.Size = New System.Drawing.Size(200, 6)
        '
        'menuSHITEIsousa
        '
        Me.menuSHITEIsousa.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSHITEIA, Me.menuSHITEI3, Me.menuSHITEIs3})
        Me.menuSHITEIsousa.Name = "menuSHITEIsousa"
        Me.menuSHITEIsousa.Size = New System.Drawing.Size(203, 22)
        Me.menuSHITEIsousa.Text = "確定授業へ"
        '
        'menuSHITEIA
        '
        Me.menuSHITEIA.Name = "menuSHITEIA"
        Me.menuSHITEIA.Size = New System.Drawing.Size(212, 22)
        Me.menuSHITEIA.Text = "全授業を確定授業に"
        '
        'menuSHITEI3
        '
        Me.menuSHITEI3.Name = "menuSHITEI3"
        Me.menuSHITEI3.Size = New System.Drawing.Size(212, 22)
        Me.menuSHITEI3.Text = "指定授業を確定授業に"
        '
        'menuSHITEIs3
        '
        Me.menuSHITEIs3.Name = "menuSHITEIs3"
        Me.menuSHITEIs3.Size = New System.Drawing.Size(212, 22)
        Me.menuSHITEIs3.Text = "指定選択授業を確定授業に"
        '
        'menuKOMA3
        '
        Me.menuKOMA3.Name = "menuKOMA3"
        Me.menuKOMA3.Size = New System.Drawing.Size(200, 6)
        '
        'menuSHITEIssousa
        '
        Me.menuSHITEIssousa.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSHITEIB, Me.menuSHITEIC, Me.menuSHITEI4, Me.menuSHITEIs4})
        Me.menuSHITEIssousa.Name = "menuSHITEIssousa"
        Me.menuSHITEIssousa.Size = New System.Drawing.Size(203, 22)
        Me.menuSHITEIssousa.Text = "確定授業を解除"
        '
        'menuSHITEIB
        '
        Me.menuSHITEIB.Name = "menuSHITEIB"
        Me.menuSHITEIB.Size = New System.Drawing.Size(203, 22)
        Me.menuSHITEIB.Text = "全授業を確定解除"
        '
        'menuSHITEIC
        '
        Me.menuSHITEIC.Name = "menuSHITEIC"
        Me.menuSHITEIC.Size = New System.Drawing.Size(203, 22)
        Me.menuSHITEIC.Text = "単駒すべて確定解除"
        '
        'menuSHITEI4
        '
        Me.menuSHITEI4.Name = "menuSHITEI4"
        Me.menuSHITEI4.Size = New System.Drawing.Size(203, 22)
        Me.menuSHITEI4.Text = "指定授業を確定解除"
        '
        'menuSHITEIs4
        '
        Me.menuSHITEIs4.Name = "menuSHITEIs4"
        Me.menuSHITEIs4.Size = New System.Drawing.Size(203, 22)
        Me.menuSHITEIs4.Text = "指定選択授業を確定解除"
        '
        'menuKOMA1
        '
        Me.menuKOMA1.Name = "menuKOMA1"
        Me.menuKOMA1.Size = New System.Drawing.Size(200, 6)
        '
        'menuITIRAN
        '
        Me.menuITIRAN.Name = "menuITIRAN"
        Me.menuITIRAN.Size = New System.Drawing.Size(203, 22)
        Me.menuITIRAN.Text = "ＡＩ一覧表示"
        '
        'menuShiteiITIRAN
        '
        Me.menuShiteiITIRAN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuShiteiNo1, Me.menuShiteiNo2, Me.menuShiteiNo3, Me.menuShiteiNo4})
        Me.menuShiteiITIRAN.Name = "menuShiteiITIRAN"
        Me.menuShiteiITIRAN.Size = New System.Drawing.Size(203, 22)
        Me.menuShiteiITIRAN.Text = "指定情報一覧表示"
        '
        'menuShiteiNo1
        '
        Me.menuShiteiNo1.Name = "menuShiteiNo1"
        Me.menuShiteiNo1.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.menuShiteiNo1.Size = New System.Drawing.Size(244, 22)
        Me.menuShiteiNo1.Tag = "1"
        Me.menuShiteiNo1.Text = "指定情報一覧設定１"
        '
        'menuShiteiNo2
        '
        Me.menuShiteiNo2.Name = "menuShiteiNo2"
        Me.menuShiteiNo2.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.menuShiteiNo2.Size = New System.Drawing.Size(244, 22)
        Me.menuShiteiNo2.Tag = "2"
        Me.menuShiteiNo2.Text = "指定情報一覧設定２"
        '
        'menuShiteiNo3
        '
        Me.menuShiteiNo3.Name = "menuShiteiNo3"
        Me.menuShiteiNo3.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.menuShiteiNo3.Size = New System.Drawing.Size(244, 22)
        Me.menuShiteiNo3.Tag = "3"
        Me.menuShiteiNo3.Text = "指定情報一覧設定３"
        '
        'menuShiteiNo4
        '
        Me.menuShiteiNo4.Name = "menuShiteiNo4"
        Me.menuShiteiNo4.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.menuShiteiNo4.Size = New System.Drawing.Size(244, 22)
        Me.menuShiteiNo4.Tag = "4"
        Me.menuShiteiNo4.Text = "指定情報一覧設定４"
        '
        'menuNOKORIKOMA
        '
        Me.menuNOKORIKOMA.Name = "menuNOKORIKOMA"
        Me.menuNOKORIKOMA.Size = New System.Drawing.Size(203, 22)
        Me.menuNOKORIKOMA.Text = "残り駒表示"
        '
        'menuTAIRUT
        '
        Me.menuTAIRUT.Name = "menuTAIRUT"
        Me.menuTAIRUT.Size = New System.Drawing.Size(203, 22)
        Me.menuTAIRUT.Text = "先生のタイル表示"
        '
        'menuTAIRUC
        '
        Me.menuTAIRUC.Name = "menuTAIRUC"
        Me.menuTAIRUC.Size = New System.Drawing.Size(203, 22)
        Me.menuTAIRUC.Text = "クラスのタイル表示"
        '
        'menuTAIRUR
        '
        Me.menuTAIRUR.Name = "menuTAIRUR"
        Me.menuTAIRUR.Size = New System.Drawing.Size(203, 22)
        Me.menuTAIRUR.Text = "教室のタイル表示"
        '
        'menuTAIRUL
        '
        Me.menuTAIRUL.Name = "menuTAIRUL"
        Me.menuTAIRUL.Size = New System.Drawing.Size(203, 22)
        Me.menuTAIRUL.Text = "科目のタイル表示"
        '
        'menuMakebar
        '
        Me.menuMakebar.Name = "menuMakebar"
        Me.menuMakebar.Size = New System.Drawing.Size(200, 6)
        '
        'menuTile
        '
        Me.menuTile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuLock, Me.menuUnlock, Me.menuZen1, Me.menuZen2})
        Me.menuTile.Name = "menuTile"
        Me.menuTile.Size = New System.Drawing.Size(203, 22)
        Me.menuTile.Text = "タイル表示の設定"
        '
        'menuLock
        '
        Me.menuLock.Name = "menuLock"
        Me.menuLock.Size = New System.Drawing.Size(209, 22)
        Me.menuLock.Text = "全て上部を隠した表示にする"
        '
        'menuUnlock
        '
        Me.menuUnlock.Name = "menuUnlock"
        Me.menuUnlock.Size = New System.Drawing.Size(209, 22)
        Me.menuUnlock.Text = "全て隠さず表示する"
        '
        'menuZen1
        '
        Me.menuZen1.Name = "menuZen1"
        Me.menuZen1.Size = New System.Drawing.Size(209, 22)
        Me.menuZen1.Text = "全て設定モードにする"
        '
        'menuZen2
        '
        Me.menuZen2.Name = "menuZen2"
        Me.menuZen2.Size = New System.Drawing.Size(209, 22)
        Me.menuZen2.Text = "全て手直しモードにする"
        '
        'window
        '
        Me.window.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._windowitem_0, Me._windowitem_1, Me._windowitem_2})
        Me.window.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.window.Name = "window"
        Me.window.Size = New System.Drawing.Size(80, 22)
        Me.window.Text = "ウィンドウ(&W)"
        '
        '_windowitem_0
        '
        Me._windowitem_0.Name = "_windowitem_0"
        Me._windowitem_0.Size = New System.Drawing.Size(143, 22)
        Me._windowitem_0.Text = "重ねて表示"
        '
        '_windowitem_1
        '
        Me._windowitem_1.Name = "_windowitem_1"
        Me._windowitem_1.Size = New System.Drawing.Size(143, 22)
        Me._windowitem_1.Text = "並べて表示"
        '
        '_windowitem_2
        '
        Me._windowitem_2.Name = "_windowitem_2"
        Me._windowitem_2.Size = New System.Drawing.Size(143, 22)
        Me._windowitem_2.Text = "アイコンの整列"
        '
        'menuTools
        '
        Me.menuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsObi, Me.ToolsTohgoh})
        Me.menuTools.Name = "menuTools"
        Me.menuTools.Size = New System.Drawing.Size(60, 22)
        Me.menuTools.Text = "ツール(&T)"
        '
        'ToolsObi
        '
        Me.ToolsObi.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuObiO, Me.menuObiSASIKAE})
        Me.ToolsObi.Name = "ToolsObi"
        Me.ToolsObi.Size = New System.Drawing.Size(149, 22)
        Me.ToolsObi.Text = "帯ツール"
        '
        'menuObiO
        '
        Me.menuObiO.Name = "menuObiO"
        Me.menuObiO.Size = New System.Drawing.Size(154, 22)
        Me.menuObiO.Text = "帯スライドの設定"
        '
        'menuObiSASIKAE
        '
        Me.menuObiSASIKAE.Name = "menuObiSASIKAE"
        Me.menuObiSASIKAE.Size = New System.Drawing.Size(154, 22)
        Me.menuObiSASIKAE.Text = "帯スライドの実行"
        '
        'ToolsTohgoh
        '
        Me.ToolsTohgoh.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuketugoOP, Me.menuketuM, Me.ToolStripSeparator3, Me.menuketuJ, Me.menuBUN, Me.ToolStripSeparator4, Me.menuketuSASIKAE})
        Me.ToolsTohgoh.Name = "ToolsTohgoh"
        Me.ToolsTohgoh.Size = New System.Drawing.Size(149, 22)
        Me.ToolsTohgoh.Text = "結合入替ツール"
        '
        'menuketugoOP
        '
        Me.menuketugoOP.Name = "menuketugoOP"
        Me.menuketugoOP.Size = New System.Drawing.Size(246, 22)
        Me.menuketugoOP.Text = "オプション"
        '
        'menuketuM
        '
        Me.menuketuM.Name = "menuketuM"
        Me.menuketuM.Size = New System.Drawing.Size(246, 22)
        Me.menuketuM.Text = "結合処理（データのマージ）"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(243, 6)
        '
        'menuketuJ
        '
        Me.menuketuJ.Name = "menuketuJ"
        Me.menuketuJ.Size = New System.Drawing.Size(246, 22)
        Me.menuketuJ.Text = "連結処理（時間割の連結）"
        '
        'menuBUN
        '
        Me.menuBUN.Name = "menuBUN"
        Me.menuBUN.Size = New System.Drawing.Size(246, 22)
        Me.menuBUN.Text = "分割処理（時間割の分割）"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(243, 6)
        '
        'menuketuSASIKAE
        '
        Me.menuketuSASIKAE.Name = "menuketuSASIKAE"
        Me.menuketuSASIKAE.Size = New System.Drawing.Size(246, 22)
        Me.menuketuSASIKAE.Text = "一括入替え（曜日と時限の交換）"
        '
        'menuHelpA
        '
        Me.menuHelpA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuHelp, Me.menuVER, Me.menuTryUpdate, Me.menuSupport, Me.menuSupportWeb})
        Me.menuHelpA.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menuHelpA.Name = "menuHelpA"
        Me.menuHelpA.Size = New System.Drawing.Size(65, 22)
        Me.menuHelpA.Text = "ヘルプ(&H)"
        '
        'menuHelp
        '
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Size = New System.Drawing.Size(211, 22)
        Me.menuHelp.Text = "ヘルプの表示"
        '
        'menuVER
        '
        Me.menuVER.Name = "menuVER"
        Me.menuVER.Size = New System.Drawing.Size(211, 22)
        Me.menuVER.Text = "バージョン"
        '
        'menuTryUpdate
        '
        Me.menuTryUpdate.Name = "menuTryUpdate"
        Me.menuTryUpdate.Size = New System.Drawing.Size(211, 22)
        Me.menuTryUpdate.Text = "オンラインでアップデートを確認"
        Me.menuTryUpdate.ToolTipText = "アップデートをオンラインで確認します。本体は終了します。"
        '
        'menuSupport
        '
        Me.menuSupport.Name = "menuSupport"
        Me.menuSupport.Size = New System.Drawing.Size(211, 22)
        Me.menuSupport.Text = "サポートとライセンスについて"
        '
        'menuSupportWeb
        '
        Me.menuSupportWeb.Name = "menuSupportWeb"
        Me.menuSupportWeb.Size = New System.Drawing.Size(211, 22)
        Me.menuSupportWeb.Text = "サポートページを開く"
        Me.menuSupportWeb.ToolTipText = "Webブラウザーを起動し、サポートページを開きます。"
        '
        'ActivemdiChildCloseToolStripMenuItem
        '
        Me.ActivemdiChildCloseToolStripMenuItem.Name = "ActivemdiChildCloseToolStripMenuItem"
        Me.ActivemdiChildCloseToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.ActivemdiChildCloseToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.ActivemdiChildCloseToolStripMenuItem.Text = "ActivemdiChildClose"
        Me.ActivemdiChildCloseToolStripMenuItem.Visible = False
        '
        'PopupClass
        '
        Me.PopupClass.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupClass.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popCINS, Me.popCCUT, Me.popCCOPY, Me.popCPASTE, Me.popCDEL, Me.popCbar, Me.popCOPEN})
        Me.PopupClass.Name = "popupClass"
        Me.PopupClass.Size = New System.Drawing.Size(151, 142)
        Me.PopupClass.Text = "popup1"
        '
        'popCINS
        '
        Me.popCINS.Name = "popCINS"
        Me.popCINS.Size = New System.Drawing.Size(150, 22)
        Me.popCINS.Text = "新規挿入"
        '
        'popCCUT
        '
        Me.popCCUT.Name = "popCCUT"
        Me.popCCUT.Size = New System.Drawing.Size(150, 22)
        Me.popCCUT.Text = "切り取り　(&T)"
        '
        'popCCOPY
        '
        Me.popCCOPY.Name = "popCCOPY"
        Me.popCCOPY.Size = New System.Drawing.Size(150, 22)
        Me.popCCOPY.Text = "コピー　　(&C)"
        '
        'popCPASTE
        '
        Me.popCPASTE.Enabled = False
        Me.popCPASTE.Name = "popCPASTE"
        Me.popCPASTE.Size = New System.Drawing.Size(150, 22)
        Me.popCPASTE.Text = "貼り付け　(&P)"
        '
        'popCDEL
        '
        Me.popCDEL.Name = "popCDEL"
        Me.popCDEL.Size = New System.Drawing.Size(150, 22)
        Me.popCDEL.Text = "削除　　　(&D)"
        '
        'popCbar
        '
        Me.popCbar.Name = "popCbar"
        Me.popCbar.Size = New System.Drawing.Size(147, 6)
        '
        'popCOPEN
        '
        Me.popCOPEN.Name = "popCOPEN"
        Me.popCOPEN.Size = New System.Drawing.Size(150, 22)
        Me.popCOPEN.Text = "詳細"
        '
        'PopupRoom
        '
        Me.PopupRoom.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupRoom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popRINS, Me.popRCUT, Me.popRCOPY, Me.popRPASTE, Me.popRDEL, Me.popRbar, Me.popROPEN})
        Me.PopupRoom.Name = "popupRoom"
        Me.PopupRoom.Size = New System.Drawing.Size(151, 142)
        Me.PopupRoom.Text = "popup2"
        '
        'popRINS
        '
        Me.popRINS.Name = "popRINS"
        Me.popRINS.Size = New System.Drawing.Size(150, 22)
        Me.popRINS.Text = "新規挿入"
        '
        'popRCUT
        '
        Me.popRCUT.Name = "popRCUT"
        Me.popRCUT.Size = New System.Drawing.Size(150, 22)
        Me.popRCUT.Text = "切り取り　(&T)"
        '
        'popRCOPY
        '
        Me.popRCOPY.Name = "popRCOPY"
        Me.popRCOPY.Size = New System.Drawing.Size(150, 22)
        Me.popRCOPY.Text = "コピー　　(&C)"
        '
        'popRPASTE
        '
        Me.popRPASTE.Enabled = False
        Me.popRPASTE.Name = "popRPASTE"
        Me.popRPASTE.Size = New System.Drawing.Size(150, 22)
        Me.popRPASTE.Text = "貼り付け　(&P)"
        '
        'popRDEL
        '
        Me.popRDEL.Name = "popRDEL"
        Me.popRDEL.Size = New System.Drawing.Size(150, 22)
        Me.popRDEL.Text = "削除　　　(&D)"
        '
        'popRbar
        '
        Me.popRbar.Name = "popRbar"
        Me.popRbar.Size = New System.Drawing.Size(147, 6)
        '
        'popROPEN
        '
        Me.popROPEN.Name = "popROPEN"
        Me.popROPEN.Size = New System.Drawing.Size(150, 22)
        Me.popROPEN.Text = "詳細"
        '
        'PopupLesson
        '
        Me.PopupLesson.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupLesson.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popLINS, Me.popLCUT, Me.popLCOPY, Me.popLPASTE, Me.popLDEL, Me.popLbar, Me.popLOPEN})
        Me.PopupLesson.Name = "popupLesson"
        Me.PopupLesson.Size = New System.Drawing.Size(151, 142)
        Me.PopupLesson.Text = "popup3"
        '
        'popLINS
        '
        Me.popLINS.Name = "popLINS"
        Me.popLINS.Size = New System.Drawing.Size(150, 22)
        Me.popLINS.Text = "新規挿入"
        '
        'popLCUT
        '
        Me.popLCUT.Name = "popLCUT"
        Me.popLCUT.Size = New System.Drawing.Size(150, 22)
        Me.popLCUT.Text = "切り取り　(&T)"
        '
        'popLCOPY
        '
        Me.popLCOPY.Name = "popLCOPY"
        Me.popLCOPY.Size = New System.Drawing.Size(150, 22)
        Me.popLCOPY.Text = "コピー　　(&C)"
        '
        'popLPASTE
        '
        Me.popLPASTE.Enabled = False
        Me.popLPASTE.Name = "popLPASTE"
        Me.popLPASTE.Size = New System.Drawing.Size(150, 22)
        Me.popLPASTE.Text = "貼り付け　(&P)"
        '
        'popLDEL
        '
        Me.popLDEL.Name = "popLDEL"
        Me.popLDEL.Size = New System.Drawing.Size(150, 22)
        Me.popLDEL.Text = "削除　　　(&D)"
        '
        'popLbar
        '
        Me.popLbar.Name = "popLbar"
        Me.popLbar.Size = New System.Drawing.Size(147, 6)
        '
        'popLOPEN
        '
        Me.popLOPEN.Name = "popLOPEN"
        Me.popLOPEN.Size = New System.Drawing.Size(150, 22)
        Me.popLOPEN.Text = "詳細"
        '
        'PopupTeach
        '
        Me.PopupTeach.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupTeach.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popTINS, Me.popTCUT, Me.popTCOPY, Me.popTPASTE, Me.popTDEL, Me.popTbar, Me.popTOPEN})
        Me.PopupTeach.Name = "popupTeach"
        Me.PopupTeach.Size = New System.Drawing.Size(151, 142)
        Me.PopupTeach.Text = "popup4"
        '
        'popTINS
        '
        Me.popTINS.Name = "popTINS"
        Me.popTINS.Size = New System.Drawing.Size(150, 22)
        Me.popTINS.Text = "新規挿入"
        '
        'popTCUT
        '
        Me.popTCUT.Name = "popTCUT"
        Me.popTCUT.Size = New System.Drawing.Size(150, 22)
        Me.popTCUT.Text = "切り取り　(&T)"
        '
        'popTCOPY
        '
        Me.popTCOPY.Name = "popTCOPY"
        Me.popTCOPY.Size = New System.Drawing.Size(150, 22)
        Me.popTCOPY.Text = "コピー　　(&C)"
        '
        'popTPASTE
        '
        Me.popTPASTE.Enabled = False
        Me.popTPASTE.Name = "popTPASTE"
        Me.popTPASTE.Size = New System.Drawing.Size(150, 22)
        Me.popTPASTE.Text = "貼り付け　(&P)"
        '
        'popTDEL
        '
        Me.popTDEL.Name = "popTDEL"
        Me.popTDEL.Size = New System.Drawing.Size(150, 22)
        Me.popTDEL.Text = "削除　　　(&D)"
        '
        'popTbar
        '
        Me.popTbar.Name = "popTbar"
        Me.popTbar.Size = New System.Drawing.Size(147, 6)
        '
        'popTOPEN
        '
        Me.popTOPEN.Name = "popTOPEN"
        Me.popTOPEN.Size = New System.Drawing.Size(150, 22)
        Me.popTOPEN.Text = "詳細"
        '
        'PopupSJyugyo
        '
        Me.PopupSJyugyo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupSJyugyo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popSJNINS, Me.popSJCINS, Me.popSJCUT, Me.popSJCOPY, Me.popSJPASTE, Me.popSJDEL, Me.popSJEDIT, Me.POPSJCelCOPY, Me.POPSJCelPASTE, Me.POPSJ_Show_SFrms})
        Me.PopupSJyugyo.Name = "popupSJyugyo"
        Me.PopupSJyugyo.Size = New System.Drawing.Size(202, 224)
        Me.PopupSJyugyo.Text = "popup6"
        '
        'popSJNINS
        '
        Me.popSJNINS.Name = "popSJNINS"
        Me.popSJNINS.Size = New System.Drawing.Size(201, 22)
        Me.popSJNINS.Text = "新規行挿入"
        '
        'popSJCINS
        '
        Me.popSJCINS.Name = "popSJCINS"
        Me.popSJCINS.Size = New System.Drawing.Size(201, 22)
        Me.popSJCINS.Text = "複写行挿入"
        '
        'popSJCUT
        '
        Me.popSJCUT.Name = "popSJCUT"
        Me.popSJCUT.Size = New System.Drawing.Size(201, 22)
        Me.popSJCUT.Text = "選択行切り取り　(&T)"
        '
        'popSJCOPY
        '
        Me.popSJCOPY.Name = "popSJCOPY"
        Me.popSJCOPY.Size = New System.Drawing.Size(201, 22)
        Me.popSJCOPY.Text = "選択行コピー　　(&C)"
        '
        'popSJPASTE
        '
        Me.popSJPASTE.Name = "popSJPASTE"
        Me.popSJPASTE.Size = New System.Drawing.Size(201, 22)
        Me.popSJPASTE.Text = "選択行貼り付け　(&P)"
        '
        'popSJDEL
        '
        Me.popSJDEL.Name = "popSJDEL"
        Me.popSJDEL.Size = New System.Drawing.Size(201, 22)
        Me.popSJDEL.Text = "選択行削除    　  (&D)"
        '
        'popSJEDIT
        '
        Me.popSJEDIT.Name = "popSJEDIT"
        Me.popSJEDIT.Size = New System.Drawing.Size(201, 22)
        Me.popSJEDIT.Text = "単一行編集    　  (&E)"
        '
        'POPSJCelCOPY
        '
        Me.POPSJCelCOPY.Name = "POPSJCelCOPY"
        Me.POPSJCelCOPY.Size = New System.Drawing.Size(201, 22)
        Me.POPSJCelCOPY.Text = "選択したセルのコピー"
        '
        'POPSJCelPASTE
        '
        Me.POPSJCelPASTE.Name = "POPSJCelPASTE"
        Me.POPSJCelPASTE.Size = New System.Drawing.Size(201, 22)
        Me.POPSJCelPASTE.Text = "選択したセルの貼り付け"
        '
        'POPSJ_Show_SFrms
        '
        Me.POPSJ_Show_SFrms.Name = "POPSJ_Show_SFrms"
        Me.POPSJ_Show_SFrms.Size = New System.Drawing.Size(201, 22)
        Me.POPSJ_Show_SFrms.Text = "詳細設定画面を開く　(&R)"
        '
        'PopupClassJ
        '
        Me.PopupClassJ.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupClassJ.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menuClassJM_1, Me._menuClassJM_2, Me._menuClassJM_3, Me._menuClassJM_4, Me._menuClassJM_5, Me._menuClassJM_6, Me._menuClassJM_7, Me._menuClassJM_8, Me._menuClassJM_9, Me._menuClassJM_10})
        Me.PopupClassJ.Name = "popupClassJ"
        Me.PopupClassJ.Size = New System.Drawing.Size(123, 224)
        Me.PopupClassJ.Text = "popup7"
        '
        '_menuClassJM_1
        '
        Me._menuClassJM_1.Name = "_menuClassJM_1"
        Me._menuClassJM_1.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_1.Tag = 1
        Me._menuClassJM_1.Text = "クラス"
        '
        '_menuClassJM_2
        '
        Me._menuClassJM_2.Name = "_menuClassJM_2"
        Me._menuClassJM_2.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_2.Tag = 2
        Me._menuClassJM_2.Text = "教室"
        '
        '_menuClassJM_3
        '
        Me._menuClassJM_3.Name = "_menuClassJM_3"
        Me._menuClassJM_3.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_3.Tag = 3
        Me._menuClassJM_3.Text = "科目"
        '
        '_menuClassJM_4
        '
        Me._menuClassJM_4.Name = "_menuClassJM_4"
        Me._menuClassJM_4.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_4.Tag = 4
        Me._menuClassJM_4.Text = "先生"
        '
        '_menuClassJM_5
        '
        Me._menuClassJM_5.Name = "_menuClassJM_5"
        Me._menuClassJM_5.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_5.Tag = 5
        Me._menuClassJM_5.Text = "授業"
        '
        '_menuClassJM_6
        '
        Me._menuClassJM_6.Name = "_menuClassJM_6"
        Me._menuClassJM_6.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_6.Tag = 6
        Me._menuClassJM_6.Text = "選択授業"
        '
        '_menuClassJM_7
        '
        Me._menuClassJM_7.Name = "_menuClassJM_7"
        Me._menuClassJM_7.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_7.Tag = 7
        Me._menuClassJM_7.Text = "詳細"
        '
        '_menuClassJM_8
        '
        Me._menuClassJM_8.Name = "_menuClassJM_8"
        Me._menuClassJM_8.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_8.Tag = 8
        Me._menuClassJM_8.Text = "詳細"
        '
        '_menuClassJM_9
        '
        Me._menuClassJM_9.Name = "_menuClassJM_9"
        Me._menuClassJM_9.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_9.Tag = 9
        Me._menuClassJM_9.Text = "詳細"
        '
        '_menuClassJM_10
        '
        Me._menuClassJM_10.Name = "_menuClassJM_10"
        Me._menuClassJM_10.Size = New System.Drawing.Size(122, 22)
        Me._menuClassJM_10.Tag = 10
        Me._menuClassJM_10.Text = "詳細"
        '
        'PopupKmenu
        '
        Me.PopupKmenu.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupKmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popKNINS, Me.popKCINS, Me.popKCUT, Me.popKCOPY, Me.popKPASTE, Me.popKDEL, Me.popkbun})
        Me.PopupKmenu.Name = "popupKmenu"
        Me.PopupKmenu.Size = New System.Drawing.Size(145, 158)
        Me.PopupKmenu.Text = "popup8"
        '
        'popKNINS
        '
        Me.popKNINS.Name = "popKNINS"
        Me.popKNINS.Size = New System.Drawing.Size(144, 22)
        Me.popKNINS.Text = "新規行挿入"
        '
        'popKCINS
        '
        Me.popKCINS.Enabled = False
        Me.popKCINS.Name = "popKCINS"
        Me.popKCINS.Size = New System.Drawing.Size(144, 22)
        Me.popKCINS.Text = "複写行挿入"
        '
        'popKCUT
        '
        Me.popKCUT.Name = "popKCUT"
        Me.popKCUT.Size = New System.Drawing.Size(144, 22)
        Me.popKCUT.Text = "切り取り　(&T)"
        '
        'popKCOPY
        '
        Me.popKCOPY.Name = "popKCOPY"
        Me.popKCOPY.Size = New System.Drawing.Size(144, 22)
        Me.popKCOPY.Text = "コピー　　(&C)"
        '
        'popKPASTE
        '
        Me.popKPASTE.Enabled = False
        Me.popKPASTE.Name = "popKPASTE"
        Me.popKPASTE.Size = New System.Drawing.Size(144, 22)
        Me.popKPASTE.Text = "貼り付け　(&P)"
        '
        'popKDEL
        '
        Me.popKDEL.Name = "popKDEL"
        Me.popKDEL.Size = New System.Drawing.Size(144, 22)
        Me.popKDEL.Text = "行削除      (&D)"
        '
        'popkbun
        '
        Me.popkbun.Name = "popkbun"
        Me.popkbun.Size = New System.Drawing.Size(144, 22)
        Me.popkbun.Text = "分割"
        '
        'PopITIRAN
        '
        Me.PopITIRAN.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopITIRAN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pop1Kanren, Me.pop1Huri, Me.pop1HuriSeigen, Me.pop1ido, Me.pop1Hazusi, Me.pop1Kinsei, Me.pop1TuKaku, Me.pop1Jyugyou, Me.pop1Jisyu, Me.Pop1komaDel, Me.Pop1komaAdd, Me.pop1Kakikae})
        Me.PopITIRAN.Name = "popITIRAN"
        Me.PopITIRAN.Size = New System.Drawing.Size(185, 268)
        Me.PopITIRAN.Text = "popup9"
        '
        'pop1Kanren
        '
        Me.pop1Kanren.Name = "pop1Kanren"
        Me.pop1Kanren.Size = New System.Drawing.Size(184, 22)
        Me.pop1Kanren.Text = "関連情報表示 (&D)"
        '
        'pop1Huri
        '
        Me.pop1Huri.Name = "pop1Huri"
        Me.pop1Huri.Size = New System.Drawing.Size(184, 22)
        Me.pop1Huri.Text = "振替提案  (&F)"
        '
        'pop1HuriSeigen
        '
        Me.pop1HuriSeigen.Name = "pop1HuriSeigen"
        Me.pop1HuriSeigen.Size = New System.Drawing.Size(184, 22)
        Me.pop1HuriSeigen.Text = "追い出し振替提案 (&O)"
        '
        'pop1ido
        '
        Me.pop1ido.Name = "pop1ido"
        Me.pop1ido.Size = New System.Drawing.Size(184, 22)
        Me.pop1ido.Text = "移動提案  (&G)"
        '
        'pop1Hazusi
        '
        Me.pop1Hazusi.Name = "pop1Hazusi"
        Me.pop1Hazusi.Size = New System.Drawing.Size(184, 22)
        Me.pop1Hazusi.Text = "駒はずし  (&H)"
        '
        'pop1Kinsei
        '
        Me.pop1Kinsei.Name = "pop1Kinsei"
        Me.pop1Kinsei.Size = New System.Drawing.Size(184, 22)
        Me.pop1Kinsei.Text = "先生禁制  (&T)"
        '
        'pop1TuKaku
        '
        Me.pop1TuKaku.Name = "pop1TuKaku"
        Me.pop1TuKaku.Size = New System.Drawing.Size(184, 22)
        Me.pop1TuKaku.Text = "確定-通常 (&K)"
        '
        'pop1Jyugyou
        '
        Me.pop1Jyugyou.Name = "pop1Jyugyou"
        Me.pop1Jyugyou.Size = New System.Drawing.Size(184, 22)
        Me.pop1Jyugyou.Text = "授業設定を開く (&R)"
        '
        'pop1Jisyu
        '
        Me.pop1Jisyu.Name = "pop1Jisyu"
        Me.pop1Jisyu.Size = New System.Drawing.Size(184, 22)
        Me.pop1Jisyu.Text = "自習監督を設定 (&J)"
        '
        'Pop1komaDel
        '
        Me.Pop1komaDel.Name = "Pop1komaDel"
        Me.Pop1komaDel.Size = New System.Drawing.Size(184, 22)
        Me.Pop1komaDel.Text = "この駒を削除"
        '
        'Pop1komaAdd
        '
        Me.Pop1komaAdd.Name = "Pop1komaAdd"
        Me.Pop1komaAdd.Size = New System.Drawing.Size(184, 22)
        Me.Pop1komaAdd.Text = "この駒を追加"
        '
        'pop1Kakikae
        '
        Me.pop1Kakikae.Name = "pop1Kakikae"
        Me.pop1Kakikae.Size = New System.Drawing.Size(184, 22)
        Me.pop1Kakikae.Text = "駒書き換え  (&W)"
        Me.pop1Kakikae.Visible = False
        '
        'PopITIRANK
        '
        Me.PopITIRANK.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopITIRANK.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pop1HuriK, Me.pop1HuriSeigenK, Me.pop1idoK, Me.pop1HazusiK, Me.pop1KinseiK, Me.pop1TuKakuK, Me.pop1JyugyouK})
        Me.PopITIRANK.Name = "popITIRANK"
        Me.PopITIRANK.Size = New System.Drawing.Size(185, 158)
        Me.PopITIRANK.Text = "popuo9a"
        '
        'pop1HuriK
        '
        Me.pop1HuriK.Name = "pop1HuriK"
        Me.pop1HuriK.Size = New System.Drawing.Size(184, 22)
        Me.pop1HuriK.Text = "振替提案  (&F)"
        '
        'pop1HuriSeigenK
        '
        Me.pop1HuriSeigenK.Name = "pop1HuriSeigenK"
        Me.pop1HuriSeigenK.Size = New System.Drawing.Size(184, 22)
        Me.pop1HuriSeigenK.Text = "追い出し振替提案 (&O)"
        '
        'pop1idoK
        '
        Me.pop1idoK.Name = "pop1idoK"
        Me.pop1idoK.Size = New System.Drawing.Size(184, 22)
        Me.pop1idoK.Text = "移動提案  (&G)"
        '
        'pop1HazusiK
        '
        Me.pop1HazusiK.Name = "pop1HazusiK"
        Me.pop1HazusiK.Size = New System.Drawing.Size(184, 22)
        Me.pop1HazusiK.Text = "駒はずし   (&H)"
        '
        'pop1KinseiK
        '
        Me.pop1KinseiK.Name = "pop1KinseiK"
        Me.pop1KinseiK.Size = New System.Drawing.Size(184, 22)
        Me.pop1KinseiK.Text = "先生禁制  (&T)"
        '
        'pop1TuKakuK
        '
        Me.pop1TuKakuK.Name = "pop1TuKakuK"
        Me.pop1TuKakuK.Size = New System.Drawing.Size(184, 22)
        Me.pop1TuKakuK.Text = "確定-通常 (&K)"
        '
        'pop1JyugyouK
        '
        Me.pop1JyugyouK.Name = "pop1JyugyouK"
        Me.pop1JyugyouK.Size = New System.Drawing.Size(184, 22)
        Me.pop1JyugyouK.Text = "授業設定を開く (&R)"
        '
        'PopITIRANN
        '
        Me.PopITIRANN.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopITIRANN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pop2Kanren, Me.pop2Koma, Me.pop2Jyugyou, Me.pop2komaDel, Me.Pop2komaAdd, Me.pop2Kakikae})
        Me.PopITIRANN.Name = "popITIRANN"
        Me.PopITIRANN.Size = New System.Drawing.Size(169, 136)
        Me.PopITIRANN.Text = "popup10"
        '
        'pop2Kanren
        '
        Me.pop2Kanren.Name = "pop2Kanren"
        Me.pop2Kanren.Size = New System.Drawing.Size(168, 22)
        Me.pop2Kanren.Text = "関連情報表示 (&D)"
        '
        'pop2Koma
        '
        Me.pop2Koma.Name = "pop2Koma"
        Me.pop2Koma.Size = New System.Drawing.Size(168, 22)
        Me.pop2Koma.Text = "駒入れ提案    (&F)"
        '
        'pop2Jyugyou
        '
        Me.pop2Jyugyou.Name = "pop2Jyugyou"
        Me.pop2Jyugyou.Size = New System.Drawing.Size(168, 22)
        Me.pop2Jyugyou.Text = "授業設定を開く (&R)"
        '
        'pop2komaDel
        '
        Me.pop2komaDel.Name = "pop2komaDel"
        Me.pop2komaDel.Size = New System.Drawing.Size(168, 22)
        Me.pop2komaDel.Text = "この駒を削除"
        '
        'Pop2komaAdd
        '
        Me.Pop2komaAdd.Name = "Pop2komaAdd"
        Me.Pop2komaAdd.Size = New System.Drawing.Size(168, 22)
        Me.Pop2komaAdd.Text = "この駒を追加"
        '
        'pop2Kakikae
        '
        Me.pop2Kakikae.Name = "pop2Kakikae"
        Me.pop2Kakikae.Size = New System.Drawing.Size(168, 22)
        Me.pop2Kakikae.Text = "駒書き換え   (&W)"
        '
        'PopupSentakuA
        '
        Me.PopupSentakuA.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupSentakuA.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popSAINS, Me.popSACUT, Me.popSACOPY, Me.popSAPASTE, Me.popSADEL, Me.popSABAR, Me.popSAOPEN})
        Me.PopupSentakuA.Name = "popupSentakuA"
        Me.PopupSentakuA.Size = New System.Drawing.Size(151, 142)
        Me.PopupSentakuA.Text = "popup11"
        '
        'popSAINS
        '
        Me.popSAINS.Name = "popSAINS"
        Me.popSAINS.Size = New System.Drawing.Size(150, 22)
        Me.popSAINS.Text = "新規挿入"
        '
        'popSACUT
        '
        Me.popSACUT.Name = "popSACUT"
        Me.popSACUT.Size = New System.Drawing.Size(150, 22)
        Me.popSACUT.Text = "切り取り　(&T)"
        '
        'popSACOPY
        '
        Me.popSACOPY.Name = "popSACOPY"
        Me.popSACOPY.Size = New System.Drawing.Size(150, 22)
        Me.popSACOPY.Text = "コピー　　(&C)"
        '
        'popSAPASTE
        '
        Me.popSAPASTE.Name = "popSAPASTE"
        Me.popSAPASTE.Size = New System.Drawing.Size(150, 22)
        Me.popSAPASTE.Text = "貼り付け　(&P)"
        '
        'popSADEL
        '
        Me.popSADEL.Name = "popSADEL"
        Me.popSADEL.Size = New System.Drawing.Size(150, 22)
        Me.popSADEL.Text = "削除　　　(&D)"
        '
        'popSABAR
        '
        Me.popSABAR.Name = "popSABAR"
        Me.popSABAR.Size = New System.Drawing.Size(147, 6)
        '
        'popSAOPEN
        '
        Me.popSAOPEN.Name = "popSAOPEN"
        Me.popSAOPEN.Size = New System.Drawing.Size(150, 22)
        Me.popSAOPEN.Text = "詳細"
        '
        'PopupJyugyo
        '
        Me.PopupJyugyo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopupJyugyo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.popJNINS, Me.popJCINS, Me.popJCUT, Me.popJCOPY, Me.popJPASTE, Me.popJDEL, Me.popJEDIT, Me.POPJCelCOPY, Me.POPJCelPASTE, Me.POPJYU_Show_SFrms})
        Me.PopupJyugyo.Name = "popupJyugyo"
        Me.PopupJyugyo.Size = New System.Drawing.Size(202, 224)
        Me.PopupJyugyo.Text = "popup5"
        '
        'popJNINS
        '
        Me.popJNINS.Name = "popJNINS"
        Me.popJNINS.Size = New System.Drawing.Size(201, 22)
        Me.popJNINS.Text = "新規行挿入"
        '
        'popJCINS
        '
        Me.popJCINS.Enabled = False
        Me.popJCINS.Name = "popJCINS"
        Me.popJCINS.Size = New System.Drawing.Size(201, 22)
        Me.popJCINS.Text = "複写行挿入"
        '
        'popJCUT
        '
        Me.popJCUT.Name = "popJCUT"
        Me.popJCUT.Size = New System.Drawing.Size(201, 22)
        Me.popJCUT.Text = "選択行切り取り　(&T)"
        '
        'popJCOPY
        '
        Me.popJCOPY.Name = "popJCOPY"
        Me.popJCOPY.Size = New System.Drawing.Size(201, 22)
        Me.popJCOPY.Text = "選択行コピー　　(&C)"
        '
        'popJPASTE
        '
        Me.popJPASTE.Name = "popJPASTE"
        Me.popJPASTE.Size = New System.Drawing.Size(201, 22)
        Me.popJPASTE.Text = "選択行貼り付け　(&P)"
        '
        'popJDEL
        '
        Me.popJDEL.Name = "popJDEL"
        Me.popJDEL.Size = New System.Drawing.Size(201, 22)
        Me.popJDEL.Text = "選択行削除      　(&D)"
        '
        'popJEDIT
        '
        Me.popJEDIT.Name = "popJEDIT"
        Me.popJEDIT.Size = New System.Drawing.Size(201, 22)
        Me.popJEDIT.Text = "単一行編集 　     (&E)"
        '
        'POPJCelCOPY
        '
        Me.POPJCelCOPY.Name = "POPJCelCOPY"
        Me.POPJCelCOPY.Size = New System.Drawing.Size(201, 22)
        Me.POPJCelCOPY.Text = "選択したセルのコピー"
        '
        'POPJCelPASTE
        '
        Me.POPJCelPASTE.Name = "POPJCelPASTE"
        Me.POPJCelPASTE.Size = New System.Drawing.Size(201, 22)
        Me.POPJCelPASTE.Text = "選択したセルに貼り付け"
        '
        'POPJYU_Show_SFrms
        '
        Me.POPJYU_Show_SFrms.Name = "POPJYU_Show_SFrms"
        Me.POPJYU_Show_SFrms.Size = New System.Drawing.Size(201, 22)
        Me.POPJYU_Show_SFrms.Text = "詳細設定画面を開く　(&R)"
        '
        'PopDGV
        '
        Me.PopDGV.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.PopDGV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToClipB, Me.PasteFromClipB})
        Me.PopDGV.Name = "PopDGV"
        Me.PopDGV.Size = New System.Drawing.Size(217, 48)
        '
        'CopyToClipB
        '
        Me.CopyToClipB.Name = "CopyToClipB"
        Me.CopyToClipB.Size = New System.Drawing.Size(216, 22)
        Me.CopyToClipB.Text = "選択した範囲をコピー　　(&C)"
        '
        'PasteFromClipB
        '
        Me.PasteFromClipB.Name = "PasteFromClipB"
        Me.PasteFromClipB.Size = New System.Drawing.Size(216, 22)
        Me.PasteFromClipB.Text = "選択した範囲に貼り付け　(&P)"
        '
        'Timer1
        '
        Me.Timer1.Interval = 6000
        '
        'CmnDialogPrint
        '
        Me.CmnDialogPrint.AllowSomePages = True
        Me.CmnDialogPrint.Document = Me.pdPrinter
        '
        'NIconMDI
        '
        Me.NIconMDI.Icon = CType(resources.GetObject("NIconMDI.Icon"), System.Drawing.Icon)
        Me.NIconMDI.Text = "ヒントがここに表示されます"
        '
        'Timer2
        '
        Me.Timer2.Interval = 5000
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 21500000
        '
        'mdi2020
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(962, 479)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(9, 43)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "mdi2020"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "サンプル社のＡＩ時間割 2026 Pro "
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.PopupClass.ResumeLayout(False)
        Me.PopupRoom.ResumeLayout(False)
        Me.PopupLesson.ResumeLayout(False)
        Me.PopupTeach.ResumeLayout(False)
        Me.PopupSJyugyo.ResumeLayout(False)
        Me.PopupClassJ.ResumeLayout(False)
        Me.PopupKmenu.ResumeLayout(False)
        Me.PopITIRAN.ResumeLayout(False)
        Me.PopITIRANK.ResumeLayout(False)
        Me.PopITIRANN.ResumeLayout(False)
        Me.PopupSentakuA.ResumeLayout(False)
        Me.PopupJyugyo.ResumeLayout(False)
        Me.PopDGV.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
