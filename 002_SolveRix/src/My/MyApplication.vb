' Opens the shared database client and prepares user info and the calendar when the application
' starts, then closes that client and compacts the database file at shutdown. Errors in either
' handler are shown in a critical message box; only a missing or unconnected client at startup
' ends the process.
Imports TORVAVIK.Common
Imports TORVAVIK.OleDb
Imports TORVAVIK.Win.Forms

Namespace My

Partial Class MyApplication

    ''' <summary>
    ''' システム終了時のイベント処理を行う
    ''' </summary>
    '''<remarks></remarks>
    Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown

        Try
            'データﾍﾞｰｽ接続の解除処理
            G_objDbClient.Close()
            G_objDbClient.Dispose()

            '使用後、データベース最適化処理を行う。
            Utility.CompactDatabase(F_DB_DATASOURCE, "<DB_PASSWORD>")

        Catch objException As Exception

            ' Close, Dispose and compaction share one Try, so a failure in Close or Dispose skips
            ' the compaction.
            G_fncMsgBox(objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' システム起動時のイベント処理を行う
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        Try

            'データベース接続処理を行う。
            G_objDbClient = New OleDbClient(F_DB_DATASOURCE, "<DB_PASSWORD>")

            'ユーザー情報の初期化
            G_stcUserInfo.Clear()

            G_fncCreateCalendar()

        Catch objException As Exception

            'エラーメッセージ表示
            G_fncMsgBox(objException.Message, MsgBoxStyle.Critical, My.Application.Info.Title)

            'データベース接続失敗のメッセージを表示
            If G_objDbClient Is Nothing OrElse G_objDbClient.IsConnect = False Then
                ' A constructor that threw leaves the client Nothing, so the process ends; a
                ' calendar failure with a live connection only shows the message and startup
                ' continues.
                G_fncMsgBox("データベース接続に失敗しました。", MsgBoxStyle.Critical, My.Application.Info.Title)
                'データベース未接続の場合はアプリケーションは終了させる
                End
            End If
        End Try

    End Sub

End Class

End Namespace
