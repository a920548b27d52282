Option Strict Off
Option Explicit On

Partial Module TENAOSINEXT
    ''' <summary>振替の制限を使わない（すべて移せる）。FrmRemoveFromThisDH と subInitTBL の設定読込が書く。</summary>
    Friend F_Bol_LimitAll As Boolean
    ''' <summary>1 = 同じコマには戻さない、2 = 同じ日にも置かない。</summary>
    Friend F_Int_LimitDHType As Integer
    ''' <summary>1 なら振替のたびに制限の設定画面を出す。</summary>
    Friend F_Int_LimitAlwaysViewUI As Integer
End Module
