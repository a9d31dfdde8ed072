''' <summary>Results of the custody module and of the backup workers (0 done, 1 cancelled, 2 error).</summary>
Public NotInheritable Class CmmDorveraModuleConst
    Public Const ConstOK As Integer = 0
    Public Const ConstCancel As Integer = 1
    Public Const ConstErr As Integer = 2
End Class

''' <summary>Result of the client choice of a per-client job (the same cancel value as frmCmmDataListSelect's).</summary>
Public NotInheritable Class CmmKomonsakiSelectConst
    Public Const ConstCancel As Integer = 1
End Class

''' <summary>Kinds of a per-client job (DataBackupDataHolder.ExecKbn): 0 backup/restore/delete, 1 data exchange.</summary>
Public NotInheritable Class ComConstDataBackupKbn
    Public Const ExportImport As Integer = 1
End Class
