' Shared constants and enumerations for the program: database connection settings, Japanese
' user-message texts, special codes, search and display limits, settings-file key names, master
' and mode numbering, rounding kinds and template-file paths. The module holds no state and no
' methods; every member is a compile-time constant or an enum, so other code reads each one
' directly by name.
Option Explicit On

Public Module modBaseConstant

#Region " 外部定数(特異文字は使わないで下さい) "

    ''DBパスワード
    Public Const F_DB_PASSWORD As String = "YOUR_DB_PASSWORD"
    ''' <summary>
    ''' A bare file name with no folder, so it is resolved against whatever directory the connecting
    ''' code joins it with, or else the current directory.
    ''' </summary>
    Public Const F_DB_DATASOURCE As String = "SolveRix.dat"

    ''' <summary>
    ''' Starts with the particle "で" and ends with "内容：", so it reads correctly only with a process
    ''' name placed before it and error details after it, as in the trailing example.
    ''' </summary>
    Public Const G_MSG_CD_E0001 As String = "でエラーが発生しました。" & vbCrLf & "内容："   '社員マスタ「Loadでエラーが発生しました。」
    Public Const G_MSG_CD_I0001 As String = "登録しました。"                                  '社員マスタ「登録しました。」
    Public Const G_MSG_CD_I0002 As String = "該当データが存在しません。"                      '読込　－　データ０件時
    Public Const G_MSG_CD_I0003 As String = "修正しました。"                                  '修正しました。
    Public Const G_MSG_CD_I0004 As String = "削除しました。"                                  '削除しました。
    Public Const G_MSG_CD_I0007 As String = "実行しました。"                                  'e-文書配送メーラーを実行しました。
    Public Const G_MSG_CD_Q0001 As String = "登録します。よろしいですか？"                    '社員マスタ　次へ
    Public Const G_MSG_CD_Q0002 As String = "修正します。よろしいですか？"                    '社員マスタ　次へ
    Public Const G_MSG_CD_Q0003 As String = "削除します。よろしいですか？"                    '社員マスタ　削除押下時
    Public Const G_MSG_CD_Q0007 As String = "保存されていません。よろしいですか？"            '保存していません。よろしいですか？
    Public Const G_MSG_CD_Q0009 As String = "クリアします。よろしいですか？"                  'クリアします。よろしいですか？
    Public Const G_MSG_CD_Q1001 As String = "すべてのウィンドウを終了し、再度ログインが必要です。よろしいですか？"
    Public Const G_MSG_CD_Q1002 As String = "現在使用中のデータベースは上書きされ、元に戻すことはできません。よろしいですか？"
    Public Const G_MSG_CD_Q1501 As String = "よろしいですか？"                                 'e-文書配送メーラーを実行しますか？

    ''' <summary>
    ''' The W-series texts mostly start with a particle such as "を" or "が", so each is a sentence
    ''' tail that needs the item name in front, e.g. "社員コード" + this gives "社員コードを入力してください。".
    ''' </summary>
    Public Const G_MSG_CD_W0001 As String = "を入力してください。"                            '社員マスタ「社員コードを入力してください。」 １つのコンポーネントに対し必須エラーは、１つのコンポーネントにつき１メッセージ表示します。
    Public Const G_MSG_CD_W0002 As String = "が誤っています。"                                '社員マスタ「生年月日の書式が誤っています。」 入力された値に対するフォーマットエラーの際は１コンポーネントにつき１メッセージを表示します"
    Public Const G_MSG_CD_W0003 As String = "既に登録されています。"                          '社員マスタ「すでに登録されています。」
    Public Const G_MSG_CD_W0004 As String = "を選択してください。"                            '社員マスタ　リスト選択
    Public Const G_MSG_CD_W0005 As String = "入力してください。"                              '半角英数字入力項目 必須入力エラー
    Public Const G_MSG_CD_W0006 As String = "日付が正しくありません。"                        '入力された日付が妥当でない場合のメッセージ

    Public Const G_MSG_CD_W0008 As String = "存在しません。"                                  'マスタ存在チェック
    ''' <summary>
    ''' Starts with "件", so a count goes before it; with G_SEARCH_MAX_CNT this reads
    ''' "5000件を超えています。再度絞込み条件を追加してください。".
    ''' </summary>
    Public Const G_MSG_CD_W0009 As String = "件を超えています。再度絞込み条件を追加してください。"   'データの検索件数が５０００件を超えた場合のメッセージ
    Public Const G_MSG_CD_W0010 As String = "登録できません。"                                'インサートチェック
    Public Const G_MSG_CD_W0011 As String = "修正できません。"                                '更新チェック
    Public Const G_MSG_CD_W0012 As String = "削除できません。"                                '削除チェック
    Public Const G_MSG_CD_W0016 As String = "表示できません。"                                '各処理でのSubmit、Reference時のチェック

    Public Const G_MSG_CD_W1001 As String = "パスワードを登録してください。"                  'パスワードなし時のメッセージ
    Public Const G_MSG_CD_W1002 As String = "ファイルが正しくありません。確認後、再度実行してください。"

    '--------------- 特定のユーザコード・プロジェクトコードは、追加してください ---------------
    '追加する場合⇒"010"など　外部で使用の際⇒modBaseConstant.OTHER_USER_CD
    Public Const G_ADMIN_USER_CD As String = "999"

    '検索処理なし
    Public Const G_PKEY_NODATA As String = "*"
    Public Const G_SEARCH_MAX_CNT As Integer = 5000

    '設定ファイルキー
    Public Const G_ISJCAL_TYPE As String = "ISJCAL_TYPE"
    ''' <summary>
    ''' Each key string equals its constant's name, so renaming a constant must leave its string
    ''' unchanged to keep reading the same key.
    ''' </summary>
    Public Const G_SYSTEM_PROPERTY As String = "SYSTEM_PROPERTY"
    Public Const G_SYSTEM_COLOR As String = "SYSTEM_COLOR"
    Public Const G_SYSTEM_FILE_OUT_PATH As String = "SYSTEM_FILE_OUT_PATH"


    ''デフォルト表示行数
    Public Const G_DEF_MAX_ROW As Integer = 50

#End Region

#Region " 外部Enum定数 "

    'マスタ番号定義
    Public Enum MASTER_NO
        USER = 1
        SECTION = 2
        COMPANY = 11
        CODE = 15
    End Enum

    ''' <summary>
    ''' Members are digit counts, not identifiers; SECTION_CD and USER_CD share the value 3, so
    ''' converting 3 back to a name cannot tell them apart. The three-character G_ADMIN_USER_CD
    ''' "999" fits the USER_CD width.
    ''' </summary>
    Public Enum CODE_DIGIT
        COMPANY_CD = 10
        KIND_CD = 20
        SECTION_CD = 3
        USER_CD = 3
    End Enum

    'マスタモード定義
    Public Enum MASTER_MODE As Byte
        ''' <summary>
        ''' Stored as Byte, so values must stay within 0 to 255; the numbers are explicit, so
        ''' reordering members does not change them.
        ''' </summary>
        INSERT = 1      '入力        '4 -> 1
        UPDATE = 2      '更新
        DELETE = 3      '削除
        REFERENCE = 4   '照会       '1 -> 4
        KILL = 5        '完全削除画面
    End Enum

    'TORVAVIKCalモード定義
    Public Enum ISJCAL_TYPE As Byte
        Trial = 0
        Normal = 1
    End Enum

#Region " 表示桁数用 "

    ''計算区分
    Public Enum TAX_ROUND As Byte

        ''切りあげ
        CEIL = 1

        ''切り捨て
        FLOOR = 3

        ''四捨五入
        ROUND = 5

    End Enum

#End Region

#End Region

#Region " 設定ファイル定数(サイズは40Byte) "
#End Region

#Region " メンバー変数 "
#End Region

#Region " リリース時不要なDAOテスト用 "
#End Region

' 2015.02.20 ----------------------- Start
    Public Const G_ATTENDANCE_SHEET As String = "\TemplateFile\AttendanceSheet.xls"
    ''' <summary>
    ''' Both paths begin with a backslash and carry no drive or folder, so they form a full path
    ''' only when appended to a base directory with no trailing separator.
    ''' </summary>
    Public Const G_WORK_SHEET As String = "\TemplateFile\WorkSheet.xls"

End Module
' 2015.02.20 ----------------------- End
