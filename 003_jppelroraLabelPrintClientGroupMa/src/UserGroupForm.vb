' Declares part of the user-data edit form built on BaseSubForm: its Dispose override releases
' designer components before base disposal, and the class holds the form's ID and name, two mode
' values, a data service, a function object, an office entity and two flags.
Option Strict Off

''' <summary>
''' 420107M27P01V01 ユーザーデータ編集画面クラス
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UserGroupForm
    Inherits Z01I01V01.Forms.BaseSubForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure base disposal still runs even if releasing the components
        ' throws.
        Try
            ' Components are released only on explicit disposal, since a finalizer call passes
            ' False, and the Nothing check covers a form whose designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label19 As System.Windows.Forms.Label

#Region " 定数定義 "

    ''' <summary>
    ''' As Public constants, the form ID and name can be read through the class itself without
    ''' creating a form instance.
    ''' </summary>
    Public Const FORM_ID As String = "420107M27P01V01"          '' フォームID
    Public Const FORM_NM As String = "ユーザーデータ編集"       '' フォーム名

    Private Const MODE_NORMAL As Integer = 0                    '' 動作モード（通常）
    Private Const MODE_INSTALL As Integer = 1                   '' 動作モード（導入）

#End Region '定数定義

#Region "変数定義"
    ''導入画面か通常画面かの切り替えフラグ

    ''グループ新規登録の際の処理で出てくる表示中のグループ名を保存

    ''初期表示のためのフラグ

#End Region

#Region " 処理概要 "

    Private service As UserDataService  '' データ取得サービス
    Private fnc As OfficeFunctions   '' この画面の機能クラス

    Private office As Z01I01V01.Entity.T021Office

    ''' <summary>
    ''' 物理削除フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private IsDeleteUser As Boolean

    ''' <summary>
    ''' 指定枠情報取得フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private ShiteiWaku_Flg As Boolean


#End Region

End Class
