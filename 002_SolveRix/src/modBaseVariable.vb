Option Strict On
Option Explicit On 

''' <summary>
''' 変数モジュールクラス
''' </summary>
''' <remarks></remarks>
Public Module modBaseVariable

#Region "グローバル変数"

'''<summary>データベースアクセスオブジェクト</summary>
Public G_objDbClient As TORVAVIK.OleDb.OleDbClient

'''<summary>ログインユーザー情報構造体</summary>
Public G_stcUserInfo As modBaseStructure.UserInfo

'''<summary>勤怠データ</summary>
Public G_stcAtInfo As modBaseStructure.AttendanceInfo

#End Region

End Module
