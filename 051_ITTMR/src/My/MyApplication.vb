' 起動フォームの設定 (元のプロジェクトはアプリケーション フレームワークで ClsITTMR000 を起動フォームにしていた)
Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ITTMR.ClsITTMR000
        End Sub

    End Class

End Namespace
