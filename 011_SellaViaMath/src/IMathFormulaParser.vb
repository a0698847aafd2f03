''' <summary>
''' 代表簡易數學運算式的解析程式。
''' </summary>
Public Interface IMathFormulaParser

    ''' <summary>
    ''' 取得數學運算式的執行結果。
    ''' </summary>
    ReadOnly Property Result As Double
    ''' <summary>
    ''' 取得或設定數學運算式。若在設定數學運算式時發生錯誤，必須以Exception throw方式傳出。
    ''' </summary>
    Property Formula As String
    ''' <summary>
    ''' 取得數學運算式是否有錯誤。
    ''' </summary>
    ReadOnly Property IsError As Boolean

End Interface
