Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form
#Region "Purpose : 概要フレーム"
    '''<summary>普通伝票情報入力</summary>
    ''' <remarks>
    ''' ・Purpose   : 
    '''   【A】第３部分　　(All)
    ''' </remarks>

#End Region
End Class
