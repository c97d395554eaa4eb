' A MultiRow template type that the forms designer can list in its toolbox, set up by
' InitializeComponent on construction.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports GrapeCity.Win.MultiRow
Imports System.ComponentModel
Imports GrapeCity.Win.MultiRow.Serialization

<ToolboxItem(True)> _
Public Class mrTmpl_DataTypeList
    Inherits Template

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
