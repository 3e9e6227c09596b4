' Defines value structures for company, attendance, user and lookup settings. Several of them fill
' themselves from the database through the shared G_objDbClient and G_fncGetSystemConfig.
' CompanyMaster reads one BMT011 row by company code. UserInfo.Clear builds default display
' colors, overrides some of them from a SAT001 row, and then constructs a CompanyMaster with key
' "*" to take the company name, so it depends on both tables. MasterInfo and NoStructure only hold
' values and reset them in Clear, and every database or configuration error is rethrown to the
' caller unchanged.
Option Explicit On

Imports TORVAVIK.Common.Utility

Public Module modBaseStructure
    ''' <summary>
    ''' 会社マスター
    ''' </summary>
    Public Structure CompanyMaster
        Dim strCompanyCd As String          '会社コード
        Dim strCompanyNm As String          '会社名
        Dim strPresidentNm As String        '代表者
        Dim strEnterprise As String         '法人番号
        Dim strZipCd As String              '郵便番号
        Dim strAddress1 As String           '住所１
        Dim strAddress2 As String           '住所２
        Dim strAddress3 As String           '住所３
        Dim strTel As String                'TEL
        Dim strFax As String                'FAX
        ''' <summary>
        ''' Reset to TAX_ROUND.ROUND by Clear and filled from the TAX_ROUND column through
        ''' UtilNumber.ToByte.
        ''' </summary>
        Dim bytTaxRound As TAX_ROUND        '端数処理区分（タイトルのみ）
        Dim strSettleM As String            '決算月
        Dim strSettleD As String            '決算日
        Dim strLogoFilePath As String       'ロゴファイルパス

        ''' <summary>
        ''' クリア
        ''' </summary>
        Public Sub Clear()
            ' Empties every field so that a lookup that finds no row leaves nothing from a
            ' previously loaded company; the rounding field falls back to TAX_ROUND.ROUND rather
            ' than zero.
            strCompanyCd = ""
            strCompanyNm = ""
            strPresidentNm = ""
            strEnterprise = ""
            strZipCd = ""
            strAddress1 = ""
            strAddress2 = ""
            strAddress3 = ""
            strTel = ""
            strFax = ""
            bytTaxRound = TAX_ROUND.ROUND
            strSettleM = ""
            strSettleD = ""
            strLogoFilePath = ""
        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New(ByRef strInCompanyCd As String)
            ' Builds a filled instance in one step by delegating to GetMaster; UserInfo.Clear uses
            ' this with the key "*".
            Try
                GetMaster(strInCompanyCd)
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 会社情報を取得する
        ''' </summary>
        Public Sub GetMaster(Optional ByRef strInCompanyCd As String = "")

            Dim strKeyCd As String          'MASTER 検索キー
            Dim objReader As System.Data.Common.DbDataReader    'DataReaderオブジェクト
            Try
                ' Picks the key in priority order: the argument, then the code already held, then
                ' "*". For example, an instance holding "A01" and called as GetMaster() searches
                ' for "A01", while GetMaster("B02") searches for "B02".
                If strInCompanyCd <> "" Then
                    strKeyCd = strInCompanyCd
                ElseIf strCompanyCd <> "" Then
                    strKeyCd = strCompanyCd
                Else
                    strKeyCd = "*"
                End If

                ' Must run after the key is chosen, because Clear empties strCompanyCd, which the
                ' second branch above reads.
                Call Clear()

                If strKeyCd <> "" Then

                    ' The key is passed through UtilString.ToSql before being joined into the
                    ' WHERE clause.
                    objReader = G_objDbClient.ExecuteReader(" SELECT * FROM BMT011 WHERE COMPANY_CD = " & UtilString.ToSql(strKeyCd))
                    Try
                        ' Only the first row is read. When no row matches, the structure stays
                        ' cleared, including strCompanyCd, so a later GetMaster() with no argument
                        ' falls back to "*".
                        If objReader.Read = True Then
                            strCompanyCd = objReader.Item("COMPANY_CD").ToString() '会社コード
                            strCompanyNm = objReader.Item("COMPANY_NM").ToString() '会社名
                            strPresidentNm = objReader.Item("PRESIDENT_NM").ToString() '代表者
                            strEnterprise = objReader.Item("ENTERPRISE").ToString() '法人番号
                            strZipCd = objReader.Item("ZIP_CD").ToString() '郵便番号
                            strAddress1 = objReader.Item("ADDRESS1").ToString() '住所１
                            strAddress2 = objReader.Item("ADDRESS2").ToString() '住所２
                            strAddress3 = objReader.Item("ADDRESS3").ToString() '住所３
                            strTel = objReader.Item("TEL").ToString() 'TEL
                            strFax = objReader.Item("FAX").ToString() 'FAX
                            ' The numeric column is converted with UtilNumber.ToByte and stored in
                            ' the TAX_ROUND field.
                            bytTaxRound = UtilNumber.ToByte(objReader.Item("TAX_ROUND")) '端数処理区分（タイトル用）
                            strSettleM = objReader.Item("SETTLE_M").ToString() '決算月
                            strSettleD = objReader.Item("SETTLE_D").ToString() '決算日
                            strLogoFilePath = objReader.Item("LOGO_FILE_PATH").ToString() 'ロゴファイルパス
                        End If
                    Finally
                        ' Runs in Finally so the reader is released even when Read or a column
                        ' conversion throws.
                        If objReader Is Nothing = False Then
                            objReader.Dispose()
                        End If
                    End Try
                End If

            Catch ex As Exception
                Throw
            End Try
        End Sub
    End Structure

    ''' <summary>
    ''' 勤怠情報
    ''' </summary>
    Public Structure AttendanceInfo
        Dim blnReturn As Boolean     '勤怠確定ボタンの有効切替
        ''' <summary>
        ''' Held as a String. Clear sets it to Nothing rather than "", and Init fills it from
        ''' G_objDbClient.Sysdate().
        ''' </summary>
        Dim datDate As String        '対象日
        Dim strUserCd As String      '社員コード(ログインユーザ）
        Dim bytTimeRound As TAX_ROUND '時間端数処理
        ''' <summary>
        ''' クリア
        ''' </summary>
        Public Sub Clear()
            blnReturn = False           '戻り用
            datDate = Nothing           '対象日
            strUserCd = String.Empty    '社員コード(ログインユーザ）
            bytTimeRound = TAX_ROUND.ROUND '時間端数処理
        End Sub

        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Init(ByRef strUserCd_ As String)
            Try
                ' Clearing first resets blnReturn to False, because Init itself never sets it.
                Call Clear()

                datDate = G_objDbClient.Sysdate()
                strUserCd = strUserCd_
                ' Reads the TIME_ROUND system setting with arguments "*" and 1 and stores it in
                ' the same TAX_ROUND type used for tax rounding.
                bytTimeRound = UtilNumber.ToByte(G_fncGetSystemConfig("TIME_ROUND", "*", 1))

            Catch ex As Exception
                Throw
            End Try
        End Sub
    End Structure

    ''' <summary>
    ''' ユーザー情報
    ''' </summary>
    Public Structure UserInfo
        Dim strUserCd As String                 'ユーザーコード
        Dim strUserNm As String                 'ユーザー名称
        Dim strSectionCd As String              '課コード
        Dim strSectionNm As String              '課名称
        Dim strCompanyNm As String              '会社名
        Dim objFuncColor As System.Drawing.Color       '機能色
        Dim objFuncFColor As System.Drawing.Color      '機能色(前景色)
        Dim objGroupColor As System.Drawing.Color      'グループ色
        Dim objGroupFColor As System.Drawing.Color     'グループ色 (前景色)
        Dim objReverceColor As System.Drawing.Color    '文字反転色
        Dim objNeedColor As System.Drawing.Color       '必須項目色
        Dim objSheetNeedColor As System.Drawing.Color       '必須項目色
        Dim objSheetHighlightColor As System.Drawing.Color  'グリッドハイライト色
        Dim objSheetDisabledForeColor As System.Drawing.Color '無効時文字色
        Dim objSheetDisabledBackColor As System.Drawing.Color    '無効時背景色
        Dim objSheetLineColor As System.Drawing.Color           'ライン
        Dim objSheetDelRowColor As System.Drawing.Color         '削除行色
        Dim bytTaxRound As TAX_ROUND  '税端数処理
        Dim bytISJcalType As ISJCAL_TYPE        'ユーザ区分

        ''' <summary>
        ''' クリア
        ''' </summary>
        Public Sub Clear()
            ' Despite its name, this routine does more than reset fields: it sets default colors,
            ' queries SAT001 and BMT011, and reads a system setting. Any database failure
            ' therefore surfaces from Clear.
            Try

                strUserCd = ""
                strUserNm = ""
                strSectionCd = ""
                strSectionNm = ""
                strCompanyNm = ""

                ' Fixed fallback colors, kept when SAT001 has no matching row. The four-argument
                ' forms pass alpha 255, so they are fully opaque.
                objFuncColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(112, Byte), CType(112, Byte))
                objFuncFColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte))
                objGroupColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(137, Byte), CType(204, Byte), CType(187, Byte))
                objGroupFColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))
                objReverceColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(139, Byte), CType(170, Byte), CType(112, Byte))
                objNeedColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(235, Byte), CType(205, Byte))

                objSheetNeedColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(235, Byte), CType(205, Byte))
                ' The three-argument FromArgb also gives an opaque color. The sheet colors set
                ' here are never read from the database.
                objSheetHighlightColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
                objSheetDisabledForeColor = System.Drawing.Color.Black
                objSheetDisabledBackColor = System.Drawing.Color.FromArgb(CType(240, Byte), CType(240, Byte), CType(240, Byte))
                objSheetLineColor = System.Drawing.Color.LightGray
                objSheetDelRowColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))

                bytTaxRound = TAX_ROUND.ROUND
                ' Unlike the other fields, the user type comes from the ISJCAL_TYPE system setting
                ' rather than a constant.
                bytISJcalType = UtilNumber.ToByte(G_fncGetSystemConfig("ISJCAL_TYPE", "*", 1))

                Dim objReader As System.Data.Common.DbDataReader    'DataReaderオブジェクト
                Dim strSQL As New System.Text.StringBuilder

                strSQL.Append(" SELECT * ")
                strSQL.Append(" FROM   SAT001 ")
                ' Looks up the color row whose KIND_CD is G_SYSTEM_COLOR and whose CODE is "*".
                strSQL.Append(" WHERE  KIND_CD = ").Append(UtilString.ToSql(G_SYSTEM_COLOR))
                strSQL.Append(" AND    CODE    = ").Append(UtilString.ToSql("*"))

                objReader = G_objDbClient.ExecuteReader(strSQL.ToString())
                Try

                    If objReader.Read = True Then

                        ' Appending "" turns a null column into a string before UtilNumber.ToLong
                        ' converts it. FromWin32 reads the number as a Win32 color with red in the
                        ' low byte, so 65280 gives green 255 with red and blue 0. A value outside
                        ' the Integer range makes CType throw.
                        objFuncColor = System.Drawing.ColorTranslator.FromWin32(CType(UtilNumber.ToLong(objReader("VALUE1") & ""), Integer))
                        objFuncFColor = System.Drawing.ColorTranslator.FromWin32(CType(UtilNumber.ToLong(objReader("VALUE2") & ""), Integer))
                        objGroupColor = System.Drawing.ColorTranslator.FromWin32(CType(UtilNumber.ToLong(objReader("VALUE3") & ""), Integer))
                        objGroupFColor = System.Drawing.ColorTranslator.FromWin32(CType(UtilNumber.ToLong(objReader("VALUE4") & ""), Integer))
                        objReverceColor = System.Drawing.ColorTranslator.FromWin32(CType(UtilNumber.ToLong(objReader("VALUE5") & ""), Integer))
                        objNeedColor = System.Drawing.ColorTranslator.FromWin32(CType(UtilNumber.ToLong(objReader("VALUE6") & ""), Integer))

                        ' Keeps the grid required-field color equal to the stored required-field
                        ' color, so only VALUE6 controls both.
                        objSheetNeedColor = objNeedColor

                    End If

                Finally
                    If objReader Is Nothing = False Then
                        objReader.Dispose()
                    End If
                End Try

                ' Loads the BMT011 row keyed "*" and copies its company name. If that row is
                ' missing, the name stays "".
                Dim objCompany As New modBaseStructure.CompanyMaster("*")
                strCompanyNm = objCompany.strCompanyNm

            Catch ex As Exception
                Throw
            End Try
        End Sub
    End Structure

    ''' <summary>
    ''' マスター検索情報
    ''' </summary>
    Public Structure MasterInfo
        Dim strMasterName As String        'マスター名
        Dim strCodeNm As String            'コード項目名
        Dim strNameNm As String            '名称項目名
        Dim strSubCodeNm As String         'サブ項目名（コード）
        Dim strSubNameNm As String         'サブ項目名（名称）
        Dim strClassCodeNm As String         '区分項目名（コード）
        Dim strClassNameNm As String         '区分項目名（名称）
        Dim strTableNm As String           'テーブル名
        Dim strSubTableNm As String        'サブテーブル名（コード）
        Dim strCodeColNm As String         'コードカラム名
        Dim strNameColNm As String         '名称カラム名
        Dim strSubCodeColNm As String      'サブカラム名（コード）
        Dim strSubNameColNm As String      'サブカラム名（名称）
        Dim strClassCodeColNm As String      '区分カラム名（コード）
        Dim strClassNameColNm As String      '区分カラム名（名称）
        ''' <summary>
        ''' Clear sets this to True, unlike the other Boolean fields in this module, which default
        ''' to False.
        ''' </summary>
        Dim blnDelFlg As Boolean           '削除対象とするか
        Dim strDefWhere As String          '初期条件
        Dim strView As String              'View
        Dim strHiddenCodeNm As String      'ヘッダー項目非表示項目名（コード）
        Dim strHiddenCodeColNm As String   'ヘッダー項目非表示カラム名（コード）

        ''' <summary>
        ''' クリア
        ''' </summary>
        Public Sub Clear()
            strMasterName = ""
            strCodeNm = ""
            strNameNm = ""
            strSubCodeNm = ""
            strSubNameNm = ""
            strClassCodeNm = ""
            strClassNameNm = ""
            strTableNm = ""
            strSubTableNm = ""
            strCodeColNm = ""
            strNameColNm = ""
            strSubCodeColNm = ""
            strSubNameColNm = ""
            strClassCodeColNm = ""
            strClassNameColNm = ""
            blnDelFlg = True
            strDefWhere = ""
            strView = ""
            strHiddenCodeNm = ""
            strHiddenCodeColNm = ""
        End Sub

    End Structure

    ''' <summary>
    ''' 汎用番号類情報
    ''' </summary>
    Public Structure NoStructure
        Dim strNo1 As String      '最終番号
        Dim strNo2 As String      '現在番号
        Dim bytMode1 As Byte      'メイン処理区分
        Dim bytMode2 As Byte      'サブ処理区分１
        Dim bytMode3 As Byte      'サブ処理区分２
        Dim blnReturn As Boolean  '戻り用

        ''' <summary>
        ''' クリア
        ''' </summary>
        Public Sub Clear()
            ' Resets both numbers to "" and the three mode bytes to 0, so a caller can tell a
            ' cleared instance from one that has been filled.
            strNo1 = ""      '最終番号
            strNo2 = ""      '現在番号
            bytMode1 = 0     'メイン処理区分
            bytMode2 = 0     'サブ処理区分１
            bytMode3 = 0     'サブ処理区分２
            blnReturn = False '戻り用
        End Sub

    End Structure

End Module
