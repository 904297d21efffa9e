''' <summary>
''' 帳票がプレビュー/印刷ができなかった原因を表したEnum
''' </summary>
''' <remarks></remarks>
<Flags()> _
Public Enum ReportErrorType
  ''' <summary>問題なし</summary>
  ''' <remarks></remarks>
  NoProblem = 0

  ''' <summary>対象データがない</summary>
  ''' <remarks></remarks>
  NoData = 1

  ''' <summary>帳票タイプが存在しない</summary>
  ''' <remarks></remarks>
  NoReportType = 2

  ''' <summary>致命的なエラー</summary>
  ''' <remarks></remarks>
  FatalError = 32768
End Enum
