''' <summary>
''' 発送予定データ一覧の起動モード (0: 製品, 1: 出荷先発行, 2: R-PS/支店連携)
''' </summary>
Public Enum StartMode
    TOUROKU_IRAISHO = 0
    CHUMON_RENKEI = 1
    MEMBER_RENKEI = 2
End Enum

''' <summary>画面共通の定義</summary>
Public Class ComDefine

    ''' <summary>起動モード (依頼先変更を使うのは支店連携で起動したとき)</summary>
    Public Enum STARTMODE
        ShukaMode = 2
    End Enum

End Class
