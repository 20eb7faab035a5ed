Namespace PDM
    ' The fields of PDM1.doc under the short names that frmConfig's default-template code uses.
    Public Enum D
        PC = PDM1.APP_LABEL
        XT = PDM1.DOC_EXT1
        DN = PDM1.DOC_NEW
    End Enum
End Namespace
