''' <summary>
''' Groups the side-menu enums for the hiroba user kind and for which context menu launches, each
''' ending in a None member.
''' </summary>
Public Class CmmSideMenuEnum
    Public Enum hirobaUserShubetsu
        Jimusho
        Kigyo
        None
    End Enum

    ''' <summary>
    ''' ひろばゼイムルームDBへの遷移方法設定
    ''' </summary>
    Public Enum ContextMenuShurui
        HirobaZeimuRoumuDB   'ひろばゼイムルームDB起動
        TsudoiFreeTools      'つどい＆フリーツール起動
        None
    End Enum
End Class
