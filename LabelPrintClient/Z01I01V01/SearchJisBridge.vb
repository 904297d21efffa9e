Imports YPRFileConvert.SHRJIS_DLL

Namespace Z01I01V01

    ''' <summary>
    ''' 住所検索エンジン (SHRJIS_DLL) の呼び出し。辞書と作業フォルダはプログラムのフォルダ。
    ''' 戻り値は 0 = 正常、1 = 該当なし、-1 = 辞書が読めないか開始前
    ''' </summary>
    Public Module SearchJisBridge

        ''' <summary>
        ''' Every public wrapper goes through here. kind selects the dictionary (ZIP or JIS) and
        ''' mode selects the operation (INIT, FIN, END, SHR). Only ShrJIS_GetJis passes address
        ''' fields. jisCd is ByRef, so a code the engine writes reaches the caller.
        ''' </summary>
        Private Function Engine(ByVal kind As String, ByVal mode As String, Optional ByVal tel As String = "", Optional ByVal adr1 As String = "",
                                Optional ByVal adr2 As String = "", Optional ByVal adr3 As String = "", Optional ByRef jisCd As String = "") As Long
            ' The program folder is passed twice, as both the dictionary folder and the work
            ' folder.
            Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
            ' Slots this module does not use are passed String.Empty, and the fixed "1" is passed
            ' as is. The engine's return code is returned unchanged.
            Return SUB_SHRJIS.SUB_SHRJIS_SHR(folder, kind, mode, folder, "1", tel, adr1, adr2, adr3, String.Empty, String.Empty, jisCd, String.Empty)
        End Function

        Public Function ShrJIS_InitZip() As Long
            Return Engine("ZIP", "INIT")
        End Function

        ''' <summary>
        ''' Call this before ShrJIS_GetJis; a search before start returns -1.
        ''' </summary>
        Public Function ShrJIS_InitJis() As Long
            Return Engine("JIS", "INIT")
        End Function

        Public Function ShrJIS_FinZip() As Long
            Return Engine("ZIP", "FIN")
        End Function

        Public Function ShrJIS_FinJis() As Long
            Return Engine("JIS", "FIN")
        End Function

        Public Function ShrJIS_EndZip() As Long
            Return Engine("ZIP", "END")
        End Function

        ''' <summary>住所 1～3 の JIS 住所コード (11 桁) を jisCd に返す (電話番号は使わない)</summary>
        Public Function ShrJIS_GetJis(ByVal tel As String, ByVal adr1 As String, ByVal adr2 As String, ByVal adr3 As String, ByRef jisCd As String) As Long
            ' Read jisCd only when the return is 0; on 1 or -1 it carries no found code.
            Return Engine("JIS", "SHR", tel, adr1, adr2, adr3, jisCd)
        End Function

    End Module

End Namespace
