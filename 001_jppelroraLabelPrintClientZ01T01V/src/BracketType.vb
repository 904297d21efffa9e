''' <summary>
''' 囲み文字の種類を表したEnum
''' </summary>
''' <remarks></remarks>
Friend Enum BracketType
  ''' <summary>
  ''' なし
  ''' </summary>
  ''' <remarks></remarks>
  None

  ''' <summary>
  ''' ダブルクオート
  ''' </summary>
  ''' <remarks></remarks>
  DoubleQuote

  ''' <summary>
  ''' シングルクオート
  ''' </summary>
  ''' <remarks></remarks>
  SingleQuote
End Enum
