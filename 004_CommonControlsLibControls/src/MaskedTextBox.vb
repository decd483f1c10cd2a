''' <summary>
''' Declares the Clear contract that the custom controls implement, and the rounding-kind enum whose
''' FLOOR and 無し aliases share Drop's value 0.
''' </summary>
Public Interface ICleard
    Sub Clear()
End Interface

Public Interface IFractionProcessingKind
    ''' <summary>
    ''' 端数処理の処理種別クラス
    ''' </summary>
    ''' <remarks></remarks>
    Enum FractionProcessingKind
        ''' <summary>切り捨て。デフォルト</summary>
        Drop = 0

        ''' <summary>四捨五入</summary>
        Round = 1

        ''' <summary>切り捨て。Dropと同じ扱い</summary>
        FLOOR = 0

        ''' <summary>端数処理無し。Dropと同じ扱い(小数点以下有効桁数までの切り捨て)</summary>
        無し = 0
    End Enum
End Interface
