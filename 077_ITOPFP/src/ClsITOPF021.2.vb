Option Strict Off
Option Explicit On

Imports System.Runtime.Interopservices
Imports System.Globalization.CultureInfo
Imports ITZP
Imports ITOP

Partial Public Class ClsITOPF021
	Inherits System.Windows.Forms.Form
	
	'============================================================================
	' Module Name:      請求書発行（課税自動作成用）
	' Program ID:       ITOPF
	' Function:         請求書発行（課税自動作成用）
	' Date of Creation: 2003/08/12
	' Date of Update:   YYYY/MM/DD:
	' Comment:
	'============================================================================
	
	'============================================================================
	' Overview of procedure
	'----------------------------------------------------------------------------
	'  - Initialize compornents
	'  - Initialize message processing
	'----------------------------------------------------------------------------
	' Arguments     : Nothing
	' Return values : Nothing
	'============================================================================
	
	'----------------------------------------------
	'The code below is necessary for the Windows Form Designer.
	'Keep this code procedure with the Windows Form Designer.
	'----------------------------------------------
	Public Sub New()
		' Events raised during InitializeComponent run before ITZ99Z is assigned, so they see
		' it unset.
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		'Initialize message processing
		Dim blnFlg As Boolean
		' blnFlg is never assigned here, so the message handler is always constructed with
		' False.
		ITZ99Z = New ITZP.ClsITZ99Z(blnFlg)
		
	End Sub
	
	'============================================================================
	' Initialize components overload
	'============================================================================
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
		' Shares the caller's message handler instead of creating a new one. ITO99Z is not
		' assigned by this overload.
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		'Initialize message processing
		ITZ99Z = paraITZ99Z
		
	End Sub
	
	'============================================================================
	' Initialize components overload
	'============================================================================
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		' Both handler objects are the caller's instances. Changes made through them are seen
		' by the caller too.
		ITZ99Z = paraITZ99Z
		ITO99Z = paraITO99Z
		'----END----
	End Sub
	
	
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Only managed components are released when disposing is True. A finalizer call passes
		' False and must not touch other managed objects.
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs on both paths so the base form always releases its window resources.
		MyBase.Dispose(disposing)
	End Sub
	
	'Required by the Windows Form Designer
	Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
End Class
