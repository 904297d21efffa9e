''' <summary>
''' データ様式を表したEnum
''' </summary>
''' <remarks></remarks>
Friend Enum EnumDataForm
  ''' <summary>
  ''' 不明
  ''' </summary>
  ''' <remarks></remarks>
  Unknown

  ''' <summary>
  ''' CSV
  ''' </summary>
  ''' <remarks></remarks>
  Csv

  ''' <summary>
  ''' Excel
  ''' </summary>
  ''' <remarks></remarks>
  Excel

  ''' <summary>
  ''' 固定長
  ''' </summary>
  ''' <remarks></remarks>
  FixLength
End Enum
