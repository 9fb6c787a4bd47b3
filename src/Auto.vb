''' <summary>Defaults of the automatic run's settings.</summary>
Module Auto

    ''' <summary>AutoMode when none is saved: 1 = テストモード（単日）.</summary>
    Public Const REG_INI_AUTOMODE As String = "1"

End Module
