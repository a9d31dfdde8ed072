Namespace Data

    ''' <summary>
    ''' Framework constants. Where the callers name one value in more than one way, every name
    ''' they use is declared and the names of one meaning share one value.
    ''' </summary>
    Public NotInheritable Class FwkConst

        Private Sub New()
        End Sub

        ''' <summary>Install kind of this machine, registry SystemInfo\LocalType.</summary>
        Public Enum LocalType
            None = 0
            ClientGeneral = 4
            Server = 1
            ServerType = 1
            Manager = 1
            アドオンサーバー = 1
            Standard = 2
            StartLocal = 2
            LOCAL = 2
            シングルモード = 2
            Mobile = 3
            Number3 = 3
        End Enum

        ''' <summary>
        ''' Finance/accounting system kind of the office. 1-5 are the client accounting editions
        ''' of the user settings (the four e_PAP names are the display names of 2-5).
        ''' </summary>
        Public Enum ZaiSystemKbn
            [Nothing] = 0
            ZaiSystemKbnNone = 0
            Zaimu = 1
            Pro = 2
            Sp = 3
            Std = 4
            Lt = 5
            e_PAP顧問先経理公会計システムV = 2
            e_PAP顧問先経理標準システムBF = 3
            e_PAP顧問先経理内蔵システム_振込用 = 4
            e_PAP顧問先経理内蔵システム_不動産用 = 5
            ' The three systems for which every menu keeps e-filing enabled (three names each).
            Zaimu_PROFESSIONAL = 6
            SherpaIII = 6
            KobetsuTokurei = 6
            Zaimu_BIGHOUSE = 7
            SherpaIV = 7
            Kcs = 7
            Zaimu_BIGHOUSEasp = 8
            Shain = 8
            CsCom = 8
            System = 9
            ClientZaimu = 10
            ZaimuDss = 11
            ZaimuDssCPack = 12
            ZaimuDssORG = 13
        End Enum

        ''' <summary>Payroll link setting of the client (0: not linked).</summary>
        Public Enum NkyuyoSetKbn
            ' Linked payroll: e-filing stays as it is and year-end data is converted.
            NkyuyoSet = 1
            Nkyuyo_Set1 = 1
            KyuyoPAP8 = 1
            Encrypted = 1
            IsJikuMenu = 1
            Nkyuyouse = 1
            Chuuken = 2
        End Enum

        ''' <summary>Office link kind with the online service, as stored (KomonsakiRenkeiKbn).</summary>
        Public Enum JimushoRenkeiKbn
            NoRenkei = 0
            Renkei = 1
            AutoRenkei = 2
        End Enum

        Public Enum DorveraMember
            NotMember = 0
            Member = 1
        End Enum

        Public Enum HirobaMember
            NotMember = 0
            Member = 1
        End Enum

        Public Enum KomonsakiRenkeiStatus
            RenkeNasi = 0
            Renrakutyu = 1
        End Enum

        ''' <summary>Update kinds of a client link as stored (T_FwkKomonsakiRenkei.UpdateKbn 0, 2, 3, 9; the screen's list codes 1, 3, 4, 5).</summary>
        Public Enum KomonsakiRenkeiUpdateKbn
            RenkeiOka = 0
            KakiKae = 2
            Tuika = 3
            ErrorErase = 9
        End Enum

        ''' <summary>The My Number function licence and permission of a user.</summary>
        Public Enum LicenceFuncPermissionKbn
            NONE = 0
            NoFunc = 0
            Use_Not = 1
            Validity = 1
            Permitted = 2
        End Enum

        ''' <summary>State of an option licence (usable, not usable, licence error).</summary>
        Public Enum OptionLicenceKbn
            Not_Used = 0
            Valid_Licence = 1
            ON_KEY_HAVE = 1
            Misalemnt_Licence = 2
        End Enum

        Public Enum PersonalInfoLogKbn
            Backup = 1
            Restore = 2
            BackupAndRegist = 3
            DataExport = 4
            DataImport = 5
        End Enum

        ''' <summary>Lock state of the My Number data (0: not locked).</summary>
        Public Enum MyNumberLockStatus
            LOCKED = 1
            HasLockStatus = 1
        End Enum

        Public Enum DataBaseType
            CSV = 1
            SUPPLYGATE_LOGIN = 2
        End Enum

        ''' <summary>Help kind of a sheet (which key or place shows the help).</summary>
        Public Enum SheetHelpKind
            Cell = 0
            Code = 1
            Down = 2
            F9 = 3
            Revision = 4
        End Enum

        Public Enum MultiRowSheetHelpKind
            Add = 0
            CmmDorveraSelectForm = 1
            ExecuteBtm = 2
        End Enum

    End Class

End Namespace
