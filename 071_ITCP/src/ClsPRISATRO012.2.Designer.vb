Partial Class ClsPRISATRO012
	Inherits System.Windows.Forms.Form

    Friend WithEvents lblJoukyo3 As System.Windows.Forms.Label
    Friend WithEvents lblJoukyo4 As System.Windows.Forms.Label
    Friend WithEvents lblJoukyo5 As System.Windows.Forms.Label
    Friend WithEvents lblJoukyo6 As System.Windows.Forms.Label
    Friend WithEvents lblJoukyo7 As System.Windows.Forms.Label
    Friend WithEvents lblJoukyo8 As System.Windows.Forms.Label
    Friend WithEvents lblWarningFLG1 As System.Windows.Forms.Label
    Friend WithEvents lblWarningFLG4 As System.Windows.Forms.Label
    Friend WithEvents lblWarningFLG3 As System.Windows.Forms.Label
    Friend WithEvents lblWarningFLG2 As System.Windows.Forms.Label
    Friend WithEvents lblWarningFLG5 As System.Windows.Forms.Label
    Friend WithEvents lblWarningFLG6 As System.Windows.Forms.Label
    Friend WithEvents lblWarningFLG7 As System.Windows.Forms.Label
    Friend WithEvents lblWarningFLG8 As System.Windows.Forms.Label
    Friend WithEvents lblNounyu As System.Windows.Forms.Label
End Class
