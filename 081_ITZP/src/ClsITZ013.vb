' Declares a Windows Forms form class that adds no members of its own; Crystal Reports namespaces
' are imported, and Option Strict Off allows implicit narrowing conversions.
Option Strict Off
Option Explicit On
	Imports ITZP.My
	Imports CrystalDecisions
	Imports CrystalDecisions.Shared
	Imports CrystalDecisions.CrystalReports
	Imports CrystalDecisions.ReportSource
	Imports CrystalDecisions.CrystalReports.Engine
	Imports CrystalDecisions.Windows.Forms

Public Class ClsITZ013
	Inherits System.Windows.Forms.Form
#Region "イベント定義"
#End Region

End Class
