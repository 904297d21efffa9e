Imports System.IO
Imports System.Xml.Serialization
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Configuration

    ''' <summary>
    ''' データベースの種類 (0: ローカルデータベース(Access 方言), 1: SQL Server)
    ''' </summary>
    Public Enum SQLTypeInfo
        Oracle = 0
        SQLServer = 1
    End Enum

    ''' <summary>
    ''' Configuration\Settings.XML の内容 (システム情報とログイン情報)
    ''' </summary>
    <XmlRoot("Settings")>
    Public Class SystemInfo
        ''' <summary>
        ''' Each public property is read and written by XmlSerializer as a child element of the
        ''' Settings root with the same name, so renaming a property changes the file format.
        ''' </summary>
        Public Property SQLType As Integer
        Public Property ConnectionString As String
        Public Property CenterUrl As String
        Public Property NormalColor As String
        Public Property GomiColor As String
        Public Property ImportWarnningColor As String
        Public Property ImportErrorColor As String
        Public Property EntryType_Yupack As String
        Public Property EntryType_Yubian As String
        Public Property AddressExcludeFlg As Boolean
        ''' <summary>
        ''' The login values below are copied by Initialize into the shared properties of
        ''' SystemContext, with null turned into an empty string.
        ''' </summary>
        Public Property ComMemberID As String
        Public Property ComPcID As String
        Public Property LoginGroupID As String
        Public Property LoginGroupNM As String
        Public Property LoginUserID As String
        Public Property LoginUserNM As String
    End Class

    ''' <summary>
    ''' 会員台帳 (T070MemberDic) の利用フラグ
    ''' </summary>
    Public Class MemberDictionary
        ''' <summary>
        ''' The constructor fills these by matching property names to column names, so a property is
        ''' only loaded when its name equals a column name exactly.
        ''' </summary>
        Public Property env_kbn As String
        Public Property NumWthYuhMalUtlPbyFlg As String
        Public Property mlt_add_mode_kbn As String
        Public Property FixLnkageUtlPbyFlg As String
        Public Property FrzUtlPbyFlg As String
        Public Property ReservLnkageUtlPbyFlg As String

        Public Sub New(ByVal row As DataRow)
            ' Every public property of this class is a String, so each one receives either a
            ' trimmed column value or an empty string; none is left Nothing.
            For Each p In GetType(MemberDictionary).GetProperties()
                ' A null row or a missing column gives an empty string. A DBNull cell is also
                ' turned into an empty string before Trim.
                If row IsNot Nothing AndAlso row.Table.Columns.Contains(p.Name) Then
                    p.SetValue(Me, Core.ReplaceNullValueAsString(row(p.Name), String.Empty).Trim, Nothing)
                Else
                    p.SetValue(Me, String.Empty, Nothing)
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' アプリケーション全体で共有する実行環境 (設定・ログイン情報・会員台帳)
    ''' </summary>
    Public Class SystemContext

        ''' <summary>
        ''' A relative path, resolved against the program folder by FullPath for both loading and
        ''' saving.
        ''' </summary>
        Public Const SettingsFile As String = "Configuration\Settings.XML"

        ''' <summary>
        ''' Set only after every step of Initialize has succeeded. A failure leaves it false, so the
        ''' next call starts over from loading the file.
        ''' </summary>
        Private Shared m_Initialized As Boolean

        ''' <summary>
        ''' Shared state for the whole process. It is filled by Initialize and is empty until that
        ''' call succeeds.
        ''' </summary>
        Public Shared Property SysInfo As SystemInfo
        Public Shared Property MemberDic As MemberDictionary
        Public Shared Property ComMemberID As String
        Public Shared Property ComPcID As String
        Public Shared Property LoginGroupID As String
        Public Shared Property LoginGroupNM As String
        Public Shared Property LoginUserID As String
        Public Shared Property LoginUserNM As String
        Public Shared Property MachineId As String
        Public Shared Property AddressExcludeFlg As Boolean
        ''' <summary>顧客・商品・記事マスタのグループ利用区分 (0: 全グループ共通)</summary>
        Public Shared Property CommonCust As Integer
        ''' <summary>
        ''' Same meaning as CommonCust, for master type "2" (CommonPdt) and type "3" (CommonKiji),
        ''' as set in Initialize.
        ''' </summary>
        Public Shared Property CommonPdt As Integer
        Public Shared Property CommonKiji As Integer

        ''' <summary>
        ''' 設定ファイルを読み込み、データベースに接続して会員台帳とグループのマスタ区分を取得する。
        ''' 二度目以降の呼び出しは読み込み済みの内容をそのまま使う。
        ''' </summary>
        Public Shared Function Initialize() As Boolean
            ' After one success, later calls neither reread the file nor query again, so a file
            ' changed by SaveSettings is not picked up until the process restarts.
            If m_Initialized Then Return True
            Try
                ' A missing file or invalid XML throws here and ends in the Catch, which makes the
                ' result false.
                SysInfo = LoadSettings(SettingsFile)
                ' Must be set before the lookups below, which read member and group data from the
                ' database.
                DataAccess.ConnectionString = SysInfo.ConnectionString
                ' GroupUseKbn reads these shared IDs, so they must be assigned before the
                ' CommonCust, CommonPdt and CommonKiji lines.
                ComMemberID = Core.ReplaceNullValueAsString(SysInfo.ComMemberID, String.Empty)
                ComPcID = Core.ReplaceNullValueAsString(SysInfo.ComPcID, String.Empty)
                LoginGroupID = Core.ReplaceNullValueAsString(SysInfo.LoginGroupID, String.Empty)
                LoginGroupNM = Core.ReplaceNullValueAsString(SysInfo.LoginGroupNM, String.Empty)
                LoginUserID = Core.ReplaceNullValueAsString(SysInfo.LoginUserID, String.Empty)
                LoginUserNM = Core.ReplaceNullValueAsString(SysInfo.LoginUserNM, String.Empty)
                AddressExcludeFlg = SysInfo.AddressExcludeFlg
                ' Taken from the machine name, not from the settings file.
                MachineId = Environment.MachineName

                ' If the lookup yields Nothing, MemberDictionary sets every flag to an empty
                ' string instead of failing.
                MemberDic = New MemberDictionary(T070MemberDic.GetCurrentComMemberInfo())
                ' Master types "1", "2" and "3" correspond to the customer, product and article
                ' masters described on CommonCust.
                CommonCust = GroupUseKbn("1")
                CommonPdt = GroupUseKbn("2")
                CommonKiji = GroupUseKbn("3")
                m_Initialized = True
            Catch ex As Exception
                ' The exception is logged and swallowed, and false is returned. Shared properties
                ' assigned before the failure keep their values.
                WriteErrLog.WriteErrLog(ex, False)
            End Try
            Return m_Initialized
        End Function

        ''' <summary>ログイングループのマスタ利用区分 (設定がなければ 0: 全グループ共通)</summary>
        Private Shared Function GroupUseKbn(ByVal masterType As String) As Integer
            ' The key is member, PC, login group and master type, all taken from the shared
            ' properties.
            Dim row As DataRow = T070GrpMstStg.FindByPrimaryKey(ComMemberID, ComPcID, LoginGroupID, masterType)
            ' No row, or a null use_kbn, gives 0, meaning shared by all groups. For example, a row
            ' with use_kbn 1 gives 1.
            Return If(row Is Nothing, 0, Core.ReplaceNullValueAsInteger(row("use_kbn"), 0))
        End Function

        ''' <summary>設定ファイルのパス (相対パスはプログラムのフォルダから)</summary>
        Private Shared Function FullPath(ByVal path As String) As String
            ' Backslashes become the platform separator before combining. For example,
            ' "Configuration\Settings.XML" resolves to the program folder plus
            ' Configuration\Settings.XML. An absolute path is returned by Path.Combine unchanged.
            Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, path.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Function

        Private Shared Function LoadSettings(ByVal path As String) As SystemInfo
            ' The reader is closed even when deserialization throws, and the exception passes on
            ' to Initialize.
            Using reader As New StreamReader(FullPath(path))
                Return CType(New XmlSerializer(GetType(SystemInfo)).Deserialize(reader), SystemInfo)
            End Using
        End Function

        ''' <summary>
        ''' システム情報を設定ファイルに書き込む
        ''' </summary>
        Public Shared Sub SaveSettings(ByVal info As SystemInfo, ByVal path As String)
            ' False overwrites any existing file, and the content is written as UTF-8. Passing
            ' SettingsFile writes the same file that Initialize reads.
            Using writer As New StreamWriter(FullPath(path), False, Text.Encoding.UTF8)
                Call New XmlSerializer(GetType(SystemInfo)).Serialize(writer, info)
            End Using
        End Sub

    End Class

End Namespace
