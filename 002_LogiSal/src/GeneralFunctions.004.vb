Partial Public Module GeneralFunctions
    ''' <summary>Het antwoord op de laatste MsgBox (004, 011, 015, 016, 018).</summary>
    Public Resp As MsgBoxResult
End Module
