' Declares two toolbar buttons, Protected so derived forms can reach them, and WithEvents so
' Handles clauses can bind their events.
Partial Public Class ClsITOPJP011
    Inherits Form

    Protected WithEvents tbbHome As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
End Class
