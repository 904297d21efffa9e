Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>顧客マスタ (T070CliMst の別名)</summary>
    Public Class CustomerMaster
        Inherits T070CliMst
    End Class

End Namespace
