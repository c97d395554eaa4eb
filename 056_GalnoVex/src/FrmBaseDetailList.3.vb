' Declares the text boxes that form a grid of cells on this form. Every letter from D through L is
' paired with each digit from 1 to 8, which gives 72 cells, and two more cells, T8 and N7, sit
' outside that block. Each field is Public and declared WithEvents. Other code can therefore read
' or replace any cell, and any method bound with a Handles clause follows whichever instance the
' field holds at the time.
Imports WeldeVio

Partial Public Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The fields are declared in no row or column order, so a cell is identified only by the
    ''' letter and digit in its name. Assigning a new text box to a field detaches Handles-bound
    ''' handlers from the old instance and attaches them to the new one. A field that still holds
    ''' Nothing throws NullReferenceException on member access.
    ''' </summary>
    Public WithEvents txtColD8 As IT2EXCtextBox
    Public WithEvents txtColE8 As IT2EXCtextBox
    Public WithEvents txtColD5 As IT2EXCtextBox
    Public WithEvents txtColD6 As IT2EXCtextBox
    Public WithEvents txtColD4 As IT2EXCtextBox
    Public WithEvents txtColD3 As IT2EXCtextBox
    Public WithEvents txtColE2 As IT2EXCtextBox
    Public WithEvents txtColE1 As IT2EXCtextBox
    Public WithEvents txtColD1 As IT2EXCtextBox
    Public WithEvents txtColD2 As IT2EXCtextBox
    Public WithEvents txtColE3 As IT2EXCtextBox
    Public WithEvents txtColE4 As IT2EXCtextBox
    Public WithEvents txtColE6 As IT2EXCtextBox
    Public WithEvents txtColE7 As IT2EXCtextBox
    Public WithEvents txtColD7 As IT2EXCtextBox
    Public WithEvents txtColE5 As IT2EXCtextBox
    Public WithEvents txtColJ8 As IT2EXCtextBox
    Public WithEvents txtColL8 As IT2EXCtextBox
    Public WithEvents txtColH7 As IT2EXCtextBox
    Public WithEvents txtColF7 As IT2EXCtextBox
    Public WithEvents txtColH5 As IT2EXCtextBox
    Public WithEvents txtColF5 As IT2EXCtextBox
    Public WithEvents txtColJ6 As IT2EXCtextBox
    Public WithEvents txtColL6 As IT2EXCtextBox
    Public WithEvents txtColH6 As IT2EXCtextBox
    Public WithEvents txtColJ4 As IT2EXCtextBox
    Public WithEvents txtColL4 As IT2EXCtextBox
    Public WithEvents txtColH3 As IT2EXCtextBox
    Public WithEvents txtColF3 As IT2EXCtextBox
    Public WithEvents txtColJ2 As IT2EXCtextBox
    Public WithEvents txtColL2 As IT2EXCtextBox
    Public WithEvents txtColJ1 As IT2EXCtextBox
    Public WithEvents txtColH1 As IT2EXCtextBox
    Public WithEvents txtColF1 As IT2EXCtextBox
    Public WithEvents txtColG1 As IT2EXCtextBox
    Public WithEvents txtColI1 As IT2EXCtextBox
    Public WithEvents txtColL1 As IT2EXCtextBox
    Public WithEvents txtColK1 As IT2EXCtextBox
    Public WithEvents txtColK2 As IT2EXCtextBox
    Public WithEvents txtColF2 As IT2EXCtextBox
    Public WithEvents txtColH2 As IT2EXCtextBox
    Public WithEvents txtColG2 As IT2EXCtextBox
    Public WithEvents txtColI2 As IT2EXCtextBox
    Public WithEvents txtColL3 As IT2EXCtextBox
    Public WithEvents txtColJ3 As IT2EXCtextBox
    Public WithEvents txtColI3 As IT2EXCtextBox
    Public WithEvents txtColG3 As IT2EXCtextBox
    Public WithEvents txtColK3 As IT2EXCtextBox
    Public WithEvents txtColH4 As IT2EXCtextBox
    Public WithEvents txtColK4 As IT2EXCtextBox
    Public WithEvents txtColF4 As IT2EXCtextBox
    Public WithEvents txtColG4 As IT2EXCtextBox
    Public WithEvents txtColI4 As IT2EXCtextBox
    Public WithEvents txtColK6 As IT2EXCtextBox
    Public WithEvents txtColL7 As IT2EXCtextBox
    Public WithEvents txtColF6 As IT2EXCtextBox
    Public WithEvents txtColG6 As IT2EXCtextBox
    Public WithEvents txtColI6 As IT2EXCtextBox
    Public WithEvents txtColJ7 As IT2EXCtextBox
    Public WithEvents txtColI7 As IT2EXCtextBox
    Public WithEvents txtColG7 As IT2EXCtextBox
    Public WithEvents txtColK7 As IT2EXCtextBox
    Public WithEvents txtColL5 As IT2EXCtextBox
    Public WithEvents txtColJ5 As IT2EXCtextBox
    Public WithEvents txtColI5 As IT2EXCtextBox
    Public WithEvents txtColG5 As IT2EXCtextBox
    Public WithEvents txtColK5 As IT2EXCtextBox
    Public WithEvents txtColF8 As IT2EXCtextBox
    Public WithEvents txtColH8 As IT2EXCtextBox
    Public WithEvents txtColK8 As IT2EXCtextBox
    Public WithEvents txtColG8 As IT2EXCtextBox
    Public WithEvents txtColI8 As IT2EXCtextBox
    ''' <summary>
    ''' T8 and N7 fall outside the D-to-L, 1-to-8 block. A loop over those letters and digits would
    ''' skip both, so any such loop has to deal with them by name.
    ''' </summary>
    Public WithEvents txtColT8 As IT2EXCtextBox
    Public WithEvents txtColN7 As IT2EXCtextBox
End Class
