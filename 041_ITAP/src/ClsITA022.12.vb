' ClsITA022 の続き: InitializeComponent (.3) が作る lblTorratia の宣言。
Partial Class ClsITA022
    Friend WithEvents lblTorratia As System.Windows.Forms.Label
End Class
